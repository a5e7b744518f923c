/*
 * Runs three report workflows (Form 10 DB, Notional P/L and Transaction) and the PDF-completion
 * step of the initial-margin workflow. Each workflow fetches rows from a report service, loads
 * them into its duplex panel, and starts PDF generation on the report-progress service. It then
 * subscribes the shared PdfGeneratedCountReceived handler and the panel's PDFCompleted event. When
 * a panel signals PDFCompleted, the code calls getRptBody with a report code and call tag in Email
 * mode, or SendFTP otherwise. The Mail*Method routines later queue one SendEmailAsync per
 * successful row. The client, report and status lists are not stored in fields: they are read from
 * and written to grid ItemsSource properties at call time.
 */
using AppControls;
using FenraTo.CustomControl;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo.ReportProgressDuplexProxy;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Markup;
using System.Windows.Media.Animation;

namespace FenraTo.SystemSupport
{
	public partial class SendEmailMain : BaseControl, IBaseControl, IComponentConnector
	{
		/// <summary>
		/// Detaches itself on the first call, so each subscription gives at most one body fetch or
		/// FTP send. Email mode asks getRptBody for RPT-000014, and any other OptionType sends over
		/// FTP.
		/// </summary>
		private void DuplexInitialMrgin_PDFCompleted(object sender, EventArgs e)
		{
			this.DuplexInitialMrgin.PDFCompleted -= new EventHandler(this.DuplexInitialMrgin_PDFCompleted);
			if (this.OptionType == "Email")
			{
				this.getRptBody("RPT-000014", "InitMrgnRptCall");
				return;
			}
			this.SendFTP("FTPInitMrgn");
		}
		/// <summary>
		/// Only clears the loading flag and passes any error to ErrorHandle. The reply itself is
		/// not used, because rows reach the panel through the PdfGeneratedCountReceived path.
		/// </summary>
		private void _InitialloReportProgressServiceClient_getWinInitialmarginCompleted(object sender, getWinInitialmarginCompletedEventArgs e)
		{
			base.IsLoading = false;
			DeCompressor.ErrorHandle(e.Error, "", null, "");
		}
		/// <summary>
		/// Collects the rows of both Form 10 DB replies ("B" and "N"). Form10DB resets it to an
		/// empty list before the calls go out.
		/// </summary>
		private List<EmailLogGrid> mlistForm10DB
		{
			get;
			set;
		}
		/// <summary>
		/// Issues two getSTTClientListAsync calls: the first with "B" (i == 0) and the second with
		/// "N". Each iteration creates a new proxy and overwrites _ReportProxy, so every proxy
		/// keeps its own subscription. Form10DBCount is reset so the completion handler can tell
		/// when both replies are in.
		/// </summary>
		private void Form10DB()
		{
			this.Form10DBCount = 0;
			this.mlistForm10DB = new List<EmailLogGrid>();
			int i = 0;
			while (i <= 1)
			{
				base.IsLoading = true;
				this._ReportProxy = ServiceFactory.CreateMyReportsClient();
				this._ReportProxy.getSTTClientListCompleted += new EventHandler<getSTTClientListCompletedEventArgs>(this._ReportProxy_getSTTClientListCompleted);
				// Joins the codes of active clients (cStatus "Y") with commas. Null codes become
				// empty and single quotes are doubled for a SQL literal, so A1 and O'B give
				// "A1,O''B".
				this.FormdbClientCode = string.Join(",", from x in this.listClients
				where x.cStatus == "Y"
				select (x.cClientCode ?? "").Replace("'", "''"));
				// Turns the list into an IN filter, for example "and Ldfibs.Oowncode in
				// ('A1','O''B')". An empty or blank list gives "", which leaves the query without
				// a client filter.
				this.FormdbClientCode = ((this.FormdbClientCode.Trim() != string.Empty) ? ("and Ldfibs.Oowncode in ('" + this.FormdbClientCode.Trim().Replace(",", "','") + "')") : "");
				// Pairs each active client with its branch, for example "A1,BR1;C2,BR2". Quotes
				// are not escaped here.
				this.FormdbClientCode2 = string.Join(";", from x in this.listClients
				where x.cStatus == "Y"
				select x.cClientCode + "," + x.cBranchCode);
				// The final argument is the userState, which is "B" or "N", and the completion
				// handler reads it back. The same flag also goes in as an earlier parameter of the
				// request.
				this._ReportProxy.getSTTClientListAsync(this.lnAngleSelection, this.lnClientAngleSelection, 0, this.FormdbClientCode, this.FormdbClientCode2, 1, "", 1, "", 1, 9999999, this.ldStDate, this.ldEdDate, "", "", "", "", (i == 0) ? "B" : "N", 0, this.ldStDate, this.ldEdDate, (i == 0) ? "B" : "N");
				i++;
			}
		}
		/// <summary>
		/// Counts every reply, failed or not, so the loading flag clears after the second reply.
		/// Rows are tagged and added only for successful replies. Panel set-up happens inside the
		/// success branch, when the count reaches 2.
		/// </summary>
		private void _ReportProxy_getSTTClientListCompleted(object sender, getSTTClientListCompletedEventArgs e)
		{
			List<EmailLogGrid> resresult = null;
			this.Form10DBCount++;
			if (this.Form10DBCount == 2)
			{
				base.IsLoading = false;
			}
			if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<EmailLogGrid>>(e.Result, out resresult, false, "", ""))
			{
				string cxmlFileName = e.tcXMLFileName.ToString();
				// Every row of a reply gets that reply's userState as its OperationType, so "B"
				// and "N" rows stay apart once merged.
				if (e.UserState.ToString() == "B")
				{
					resresult.ForEach(delegate(EmailLogGrid x)
					{
						x.OperationType = "B";
					});
				}
				else
				{
					resresult.ForEach(delegate(EmailLogGrid x)
					{
						x.OperationType = "N";
					});
				}
				// For each returned row, sets SendStatus entries with the same client code and
				// branch to "W". A client present in both replies is marked twice.
				using (List<EmailLogGrid>.Enumerator enumerator = resresult.GetEnumerator())
				{
					while (enumerator.MoveNext())
					{
						EmailLogGrid item = enumerator.Current;
						this.SendStatus.Where((SendReadStatus x) => x.cClientCode == item.COWNCODE && x.cBranchCode == item.BRCATEGORYCD).ToList<SendReadStatus>().ForEach(delegate(SendReadStatus Y)
						{
							Y.cStatus = "W";
						});
					}
				}
				// Rows are appended in arrival order, so "N" rows can come before "B" rows.
				this.mlistForm10DB.AddRange(resresult);
				// In Email mode the tab is added once (ContainsTab guards against duplicates) and
				// the flipper timer starts. Grid and value set-up run in both modes.
				if (this.Form10DBCount == 2)
				{
					if (this.OptionType == "Email")
					{
						if (!base.ContainsTab("Form 10 DB"))
						{
							base.AddTabItem(this.DuplexForm10DB, "Form 10 DB");
						}
						this.DuplexForm10DB.myFlipper.StartTimer();
					}
					this.DuplexForm10DB.IntializeGrid(this.mlistForm10DB);
					this.DuplexForm10DB.IntializeValue();
					this.DuplexForm10DB.PDFCompleted += new EventHandler(this.DuplexForm10DB_PDFCompleted);
				}
				// PDF generation starts once per successful reply, passing that reply's flag and
				// XML file name. The second reply overwrites the client field.
				this._ReportProgressduplexformdb = ServiceFactory.CreateReportProgressServiceClient();
				this._ReportProgressduplexformdb.getSttcalculationPDFCompleted += new EventHandler<AsyncCompletedEventArgs>(this._ReportProgressduplexformdb_getSttcalculationPDFCompleted);
				this._ReportProgressduplexformdb.getSttcalculationPDFAsync("ConsentNot1261", "Cash", this.lnAngleSelection, this.lnClientAngleSelection, 0, this.FormdbClientCode, "", 1, "", 1, "", 1, 9999999, this.ldStDate, this.ldEdDate, "", "", "", "", e.UserState.ToString(), cxmlFileName);
				// Removing and then adding keeps a single subscription of this handler on the
				// static event, although several workflows reach this point.
				ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(this.proxy_PdfGeneratedCountReceived);
				ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(this.proxy_PdfGeneratedCountReceived);
			}
		}
		/// <summary>
		/// Sends one email per row whose CSENDSTATUS is "Success" and whose COWNCODE matches a
		/// listed client. Each send uses a new proxy and all sends run concurrently. The lambdas
		/// capture i, but Any and FirstOrDefault run at once, so each one sees the current index.
		/// </summary>
		private void MailFormDbMethod(string message)
		{
			for (int i = 0; i < this.mlistForm10DB.Count; i++)
			{
				if (this.listClients.Any((SendEmailClientDetails x) => x.cClientCode == this.mlistForm10DB[i].COWNCODE) && this.mlistForm10DB[i].CSENDSTATUS == "Success")
				{
					// The Any check guarantees a match, so the index is never -1. If client codes
					// repeat, the first matching client supplies the addresses.
					int Clntindex = this.listClients.IndexOf(this.listClients.FirstOrDefault((SendEmailClientDetails x) => x.cClientCode == this.mlistForm10DB[i].COWNCODE));
					EmailParameter emailParameter = new EmailParameter();
					// Blank or whitespace addresses are sent as null instead of empty strings.
					emailParameter.ToAddress = (string.IsNullOrWhiteSpace(this.listClients[Clntindex].Email) ? null : this.listClients[Clntindex].Email);
					emailParameter.CcAddress = (string.IsNullOrWhiteSpace(this.listClients[Clntindex].EmailCC) ? null : this.listClients[Clntindex].EmailCC);
					emailParameter.BccAddress = (string.IsNullOrWhiteSpace(this.listClients[Clntindex].EmailBCC) ? null : this.listClients[Clntindex].EmailBCC);
					emailParameter.AttachmentPath = this.mlistForm10DB[i].FILELOCATION;
					emailParameter.Subject = string.Format("Form 10 DB for Client : {0} ", this.listClients[Clntindex].cClientCode);
					emailParameter.Message = message;
					this.FormdDBCount = 0;
					emailParameter.ClientCode = this.listClients[Clntindex].cClientCode;
					emailParameter.ReportCode = "RPT-009998";
					emailParameter.TransactionDate = this.dttrasdate.DateTime;
					base.IsLoading = true;
					this._proxyQueryData = ServiceFactory.CreateQuanevoDataClient();
					this._proxyQueryData.SendEmailCompleted += new EventHandler<AsyncCompletedEventArgs>(this._proxyQueryData_SendEmailCompleted);
					// The userState "FormDBCall~A1" lets the shared SendEmailCompleted handler
					// tell which workflow and client a reply belongs to.
					this._proxyQueryData.SendEmailAsync(emailParameter, string.Format("FormDBCall~{0}", this.listClients[Clntindex].cClientCode));
				}
			}
		}
		/// <summary>
		/// Detaches on the first call. Email mode requests the body for RPT-009998, and any other
		/// OptionType sends over FTP.
		/// </summary>
		private void DuplexForm10DB_PDFCompleted(object sender, EventArgs e)
		{
			this.DuplexForm10DB.PDFCompleted -= new EventHandler(this.DuplexForm10DB_PDFCompleted);
			if (this.OptionType == "Email")
			{
				this.getRptBody("RPT-009998", "FormDbRptCall");
				return;
			}
			this.SendFTP("FTPFormDb");
		}
		private void _ReportProgressduplexformdb_getSttcalculationPDFCompleted(object sender, AsyncCompletedEventArgs e)
		{
			base.IsLoading = false;
			DeCompressor.ErrorHandle(e.Error, "", null, "");
		}
		/// <summary>
		/// Replaced by each Notional P/L reply. It can be null when the reply yields no list.
		/// </summary>
		private List<EmailLogGrid> NotionalPLexportlist
		{
			get;
			set;
		}
		/// <summary>
		/// Stops with a message when no settlement rows exist. prepareexch must run first because
		/// it sets exch, which PrepareExchangeOption reads for both the cash and F&amp;O strings.
		/// Client codes here are joined without quote escaping, and brought-forward positions are
		/// included.
		/// </summary>
		private void GetNotionalPL()
		{
			if (this.lstStlemntMstrpass.Count == 0)
			{
				MessageHelper.Show("Settelement Details does not exist for selected Exchange/BookType", "No Data Found");
				return;
			}
			this.prepareexch();
			this.Contractclientcode = string.Join(",", from x in this.listClients
			where x.cStatus == "Y"
			select x.cClientCode);
			this.NotionalPL.OOWNCODE = this.Contractclientcode;
			this.NotionalPL.CashString = this.PrepareExchangeOption("SAUDA", this.exch);
			this.NotionalPL.FoString = this.PrepareExchangeOption("FOSAUDA", this.exch);
			this.NotionalPL.FormType = 0;
			this.NotionalPL.OperatorCriteria = "";
			this.NotionalPL.tlIncludebf = true;
			this.NotionalPL.EntireAccounts = 0;
			this.NotionalPL.TransactionDate = this.param.dttransdate;
			this._OBJDataProxy = ServiceFactory.CreateMyReportsClient();
			base.IsLoading = true;
			this._OBJDataProxy.GetNotionalEmailSendCompleted += new EventHandler<GetNotionalEmailSendCompletedEventArgs>(this._OBJDataProxy_GetNotionalEmailSendCompleted);
			this._OBJDataProxy.GetNotionalEmailSendAsync(this.NotionalPL, null);
		}
		/// <summary>
		/// Detaches from this proxy at once. GetNotionalPL creates a new proxy with a fresh
		/// subscription each time.
		/// </summary>
		private void _OBJDataProxy_GetNotionalEmailSendCompleted(object sender, GetNotionalEmailSendCompletedEventArgs e)
		{
			base.IsLoading = false;
			this._OBJDataProxy.GetNotionalEmailSendCompleted -= new EventHandler<GetNotionalEmailSendCompletedEventArgs>(this._OBJDataProxy_GetNotionalEmailSendCompleted);
			List<EmailLogGrid> res = null;
			if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<EmailLogGrid>>(e.Result, out res, true, "", ""))
			{
				this.NotionalPLexportlist = res;
				// A null or empty result shows a message and returns before the panel is touched
				// or any PDF request is made.
				if (this.NotionalPLexportlist == null || this.NotionalPLexportlist.Count == 0)
				{
					MessageHelper.Show("No Data Found", "No Data");
					return;
				}
				// The request's FileName is copied from the first row's OperationType. The Count
				// check above guarantees that row exists.
				this.NotionalPL.FileName = res.FirstOrDefault<EmailLogGrid>().OperationType;
				if (this.OptionType == "Email")
				{
					if (!base.ContainsTab("Notional P/L"))
					{
						base.AddTabItem(this.DuplexNotionalPL, "Notional P/L");
					}
					this.DuplexNotionalPL.myFlipper.StartTimer();
				}
				this.DuplexNotionalPL.IntializeGrid(this.NotionalPLexportlist);
				this.DuplexNotionalPL.IntializeValue();
				this._NotionalPProgLSerClient = ServiceFactory.CreateReportProgressServiceClient();
				this._NotionalPProgLSerClient.getNotinalPLEmailCompleted += new EventHandler<getNotinalPLEmailCompletedEventArgs>(this._NotionalPProgLSerClient_getNotinalPLEmailCompleted);
				this._NotionalPProgLSerClient.getNotinalPLEmailAsync(this.NotionalPL);
				ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(this.proxy_PdfGeneratedCountReceived);
				ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(this.proxy_PdfGeneratedCountReceived);
				// Only Email mode reacts to this PDFCompleted. No FTP branch follows for Notional
				// P/L.
				this.DuplexNotionalPL.PDFCompleted += new EventHandler(this.DuplexnOTINALPL_PDFCompleted);
			}
		}
		private void _NotionalPProgLSerClient_getNotinalPLEmailCompleted(object sender, getNotinalPLEmailCompletedEventArgs e)
		{
			base.IsLoading = false;
			DeCompressor.ErrorHandle(e.Error, "", null, "");
		}
		/// <summary>
		/// Same per-row mailing as Form 10 DB, with report RPT-000002, category "NOPL" and tag
		/// "NotionalPL~code".
		/// </summary>
		private void MailNotionalPLMethod(string message)
		{
			for (int i = 0; i < this.NotionalPLexportlist.Count; i++)
			{
				if (this.listClients.Any((SendEmailClientDetails x) => x.cClientCode == this.NotionalPLexportlist[i].COWNCODE) && this.NotionalPLexportlist[i].CSENDSTATUS == "Success")
				{
					int Clntindex = this.listClients.IndexOf(this.listClients.FirstOrDefault((SendEmailClientDetails x) => x.cClientCode == this.NotionalPLexportlist[i].COWNCODE));
					EmailParameter emailParameter = new EmailParameter();
					emailParameter.ToAddress = (string.IsNullOrWhiteSpace(this.listClients[Clntindex].Email) ? null : this.listClients[Clntindex].Email);
					emailParameter.CcAddress = (string.IsNullOrWhiteSpace(this.listClients[Clntindex].EmailCC) ? null : this.listClients[Clntindex].EmailCC);
					emailParameter.BccAddress = (string.IsNullOrWhiteSpace(this.listClients[Clntindex].EmailBCC) ? null : this.listClients[Clntindex].EmailBCC);
					emailParameter.AttachmentPath = this.NotionalPLexportlist[i].FILELOCATION;
					emailParameter.Subject = string.Format("NOTIONAL PROFIT LOSS FOR CLIENT : {0} ", this.listClients[Clntindex].cClientCode);
					emailParameter.Message = message;
					emailParameter.Category = "NOPL";
					emailParameter.ClientCode = this.listClients[Clntindex].cClientCode;
					emailParameter.ReportCode = "RPT-000002";
					emailParameter.TransactionDate = this.dttrasdate.DateTime;
					this.NotinalCount = 0;
					base.IsLoading = true;
					this._proxyQueryData = ServiceFactory.CreateQuanevoDataClient();
					this._proxyQueryData.SendEmailCompleted += new EventHandler<AsyncCompletedEventArgs>(this._proxyQueryData_SendEmailCompleted);
					this._proxyQueryData.SendEmailAsync(emailParameter, string.Format("NotionalPL~{0}", this.listClients[Clntindex].cClientCode));
				}
			}
		}
		/// <summary>
		/// Detaches in every mode, but only Email mode goes on to request the RPT-000002 body.
		/// </summary>
		private void DuplexnOTINALPL_PDFCompleted(object sender, EventArgs e)
		{
			this.DuplexNotionalPL.PDFCompleted -= new EventHandler(this.DuplexnOTINALPL_PDFCompleted);
			if (this.OptionType == "Email")
			{
				this.getRptBody("RPT-000002", "NotionalPLRptCall");
			}
		}
		/// <summary>
		/// Replaced by each Transaction reply. It can be null when the reply yields no list.
		/// </summary>
		private List<EmailLogGrid> Transactionexportlist
		{
			get;
			set;
		}
		/// <summary>
		/// Mirrors GetNotionalPL, but brought-forward positions are excluded (tlIncludebf false)
		/// and TransactionDate is not set on TransaCrit here.
		/// </summary>
		private void GetTxnDet()
		{
			if (this.lstStlemntMstrpass.Count == 0)
			{
				MessageHelper.Show("Settelement Details does not exist for selected Exchange/BookType", "No Data Found");
				return;
			}
			this.prepareexch();
			this.Contractclientcode = string.Join(",", from x in this.listClients
			where x.cStatus == "Y"
			select x.cClientCode);
			this.TransaCrit.OOWNCODE = this.Contractclientcode;
			this.TransaCrit.CashString = this.PrepareExchangeOption("SAUDA", this.exch);
			this.TransaCrit.FoString = this.PrepareExchangeOption("FOSAUDA", this.exch);
			this.TransaCrit.FormType = 0;
			this.TransaCrit.OperatorCriteria = "";
			this.TransaCrit.tlIncludebf = false;
			this.TransaCrit.EntireAccounts = 0;
			this._TransDataProxy = ServiceFactory.CreateMyReportsClient();
			base.IsLoading = true;
			this._TransDataProxy.GetTxnClientEmailSendCompleted += new EventHandler<GetTxnClientEmailSendCompletedEventArgs>(this._TransDataProxy_GetTxnClientEmailSendCompleted);
			this._TransDataProxy.GetTxnClientEmailSendAsync(this.TransaCrit, null);
		}
		/// <summary>
		/// Follows the same steps as the Notional P/L reply: detach, empty check, FileName from the
		/// first row, panel set-up, then the PDF request.
		/// </summary>
		private void _TransDataProxy_GetTxnClientEmailSendCompleted(object sender, GetTxnClientEmailSendCompletedEventArgs e)
		{
			base.IsLoading = false;
			this._TransDataProxy.GetTxnClientEmailSendCompleted -= new EventHandler<GetTxnClientEmailSendCompletedEventArgs>(this._TransDataProxy_GetTxnClientEmailSendCompleted);
			List<EmailLogGrid> res = null;
			if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<EmailLogGrid>>(e.Result, out res, true, "", ""))
			{
				this.Transactionexportlist = res;
				if (this.Transactionexportlist == null || this.Transactionexportlist.Count == 0)
				{
					MessageHelper.Show("No Data Found", "No Data");
					return;
				}
				this.TransaCrit.FileName = res.FirstOrDefault<EmailLogGrid>().OperationType;
				if (this.OptionType == "Email")
				{
					if (!base.ContainsTab("Transaction"))
					{
						base.AddTabItem(this.DuplexTransaction, "Transaction");
					}
					this.DuplexTransaction.myFlipper.StartTimer();
				}
				this.DuplexTransaction.IntializeGrid(this.Transactionexportlist);
				this.DuplexTransaction.IntializeValue();
				this._TransactProgLSerClient = ServiceFactory.CreateReportProgressServiceClient();
				this._TransactProgLSerClient.GetTxnClientEmailCompleted += new EventHandler<GetTxnClientEmailCompletedEventArgs>(this._TransactProgLSerClient_GetTxnClientEmailCompleted);
				this._TransactProgLSerClient.GetTxnClientEmailAsync(this.TransaCrit);
				ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(this.proxy_PdfGeneratedCountReceived);
				ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(this.proxy_PdfGeneratedCountReceived);
				this.DuplexTransaction.PDFCompleted += new EventHandler(this.DuplexTxn_PDFCompleted);
			}
		}
		private void _TransactProgLSerClient_GetTxnClientEmailCompleted(object sender, GetTxnClientEmailCompletedEventArgs e)
		{
			base.IsLoading = false;
			DeCompressor.ErrorHandle(e.Error, "", null, "");
		}
		/// <summary>
		/// Same per-row mailing, with report RPT-000001, category "Trans" and tag
		/// "Transaction~code".
		/// </summary>
		private void MailTransacMethod(string message)
		{
			for (int i = 0; i < this.Transactionexportlist.Count; i++)
			{
				if (this.listClients.Any((SendEmailClientDetails x) => x.cClientCode == this.Transactionexportlist[i].COWNCODE) && this.Transactionexportlist[i].CSENDSTATUS == "Success")
				{
					int Clntindex = this.listClients.IndexOf(this.listClients.FirstOrDefault((SendEmailClientDetails x) => x.cClientCode == this.Transactionexportlist[i].COWNCODE));
					EmailParameter emailParameter = new EmailParameter();
					emailParameter.ToAddress = (string.IsNullOrWhiteSpace(this.listClients[Clntindex].Email) ? null : this.listClients[Clntindex].Email);
					emailParameter.CcAddress = (string.IsNullOrWhiteSpace(this.listClients[Clntindex].EmailCC) ? null : this.listClients[Clntindex].EmailCC);
					emailParameter.BccAddress = (string.IsNullOrWhiteSpace(this.listClients[Clntindex].EmailBCC) ? null : this.listClients[Clntindex].EmailBCC);
					emailParameter.AttachmentPath = this.Transactionexportlist[i].FILELOCATION;
					emailParameter.Subject = string.Format("Transaction Profit Loss : {0} ", this.listClients[Clntindex].cClientCode);
					emailParameter.Message = message;
					emailParameter.ClientCode = this.listClients[Clntindex].cClientCode;
					emailParameter.ReportCode = "RPT-000001";
					emailParameter.Category = "Trans";
					emailParameter.TransactionDate = this.dttrasdate.DateTime;
					this.TransCount = 0;
					base.IsLoading = true;
					this._proxyQueryData = ServiceFactory.CreateQuanevoDataClient();
					this._proxyQueryData.SendEmailCompleted += new EventHandler<AsyncCompletedEventArgs>(this._proxyQueryData_SendEmailCompleted);
					this._proxyQueryData.SendEmailAsync(emailParameter, string.Format("Transaction~{0}", this.listClients[Clntindex].cClientCode));
				}
			}
		}
		/// <summary>
		/// Detaches in every mode, but only Email mode requests the RPT-000001 body.
		/// </summary>
		private void DuplexTxn_PDFCompleted(object sender, EventArgs e)
		{
			this.DuplexTransaction.PDFCompleted -= new EventHandler(this.DuplexTxn_PDFCompleted);
			if (this.OptionType == "Email")
			{
				this.getRptBody("RPT-000001", "TransacRptCall");
			}
		}
		/// <summary>
		/// Backed by LayoutRoot.DataContext. It returns null when the context is not a
		/// modSendEmail.
		/// </summary>
		private modSendEmail param
		{
			get
			{
				return this.LayoutRoot.DataContext as modSendEmail;
			}
			set
			{
				this.LayoutRoot.DataContext = value;
			}
		}
		/// <summary>
		/// Backed by the report grid's ItemsSource. It returns null when the source is not a
		/// List&lt;ReportDetailsEmailSend&gt;.
		/// </summary>
		private List<ReportDetailsEmailSend> listreports
		{
			get
			{
				return this.grdreportdetails.ItemsSource as List<ReportDetailsEmailSend>;
			}
			set
			{
				this.grdreportdetails.ItemsSource = value;
			}
		}
		/// <summary>
		/// Backed by the selected-client grid. Every workflow here filters this list by cStatus "Y"
		/// at call time, so edits in the grid show up in the next request.
		/// </summary>
		private List<SendEmailClientDetails> listClients
		{
			get
			{
				return this.grdClntSelcted.ItemsSource as List<SendEmailClientDetails>;
			}
			set
			{
				this.grdClntSelcted.ItemsSource = value;
			}
		}
		/// <summary>
		/// Backed by the send-status grid, and both the Form 10 DB handler and the PDF-count
		/// handler mark it. It returns null when the source is not a List&lt;SendReadStatus&gt;.
		/// </summary>
		private List<SendReadStatus> SendStatus
		{
			get
			{
				return this.grdSndStatus.ItemsSource as List<SendReadStatus>;
			}
			set
			{
				this.grdSndStatus.ItemsSource = value;
			}
		}
	}
}

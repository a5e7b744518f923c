/*
 * Handles the server callback that reports which client and option PDFs have been generated. It
 * deserializes the finished entries and marks matching rows as "Completed" in each of nine
 * per-report lists and in SendStatus. It then passes each non-empty list to its matching export
 * control through StatusUpdateDigi. The file also supplies the window title from OptionType and
 * the control that gets focus by default.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using TalteTra;
using Model;
using FenraTo.ReportProgressDuplexProxy;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using FenraTo.CustomControl;

namespace FenraTo.SystemSupport
{
    /// <summary>
    /// Interaction logic for SendEmailMain.xaml
    /// </summary>
    public partial class SendEmailMain : AppControls.BaseControl, IBaseControl
    {
        #region Events

        /// <summary>
        /// Runs once per count message from the report-progress proxy, and works only on lists the
        /// control already holds. It matches the received entries against those lists and updates
        /// them in place. Rows whose ClientID and OptionName pair is absent from the message are
        /// left as they were.
        /// </summary>
        private void proxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            try
            {
                // The busy flag is cleared before any parsing, so the loading state ends even if
                // the later steps throw and the empty catch swallows the exception.
                IsLoading = false;
                ReportStatusByre _ReportStatus = e.ReportStatusn;
                // The payload is a serialized List<ReportStatus>. If it deserializes to another
                // type, the cast throws and the catch ends the handler, so no list or status is
                // updated.
                var _Result = (List<ReportStatus>)Serialization.Server.Deserialize(_ReportStatus.ClientDetails);
                foreach (var item in _Result)
                {
                    // Appends one line per received entry to the "Mergcont" log: the client, the
                    // option and the local time. This gives a trace of every completion the server
                    // reported.
                    bllBase.FileWrite("Mergcont", item.ClientID + " - " + item.OptionName + "   -   " + DateTime.Now);
                    // Each report list is checked separately because only the lists of the report
                    // types in the current send are non-null and filled. A row matches only when
                    // both ClientID and OptionName are equal, so one client with two options needs
                    // two entries.
                    if (mlist != null && mlist.Count > 0)
                    {
                        mlist.Where(X => X.ClientID == item.ClientID && X.OptionName == item.OptionName)
                                             .Select(Y => Y).ToList().ForEach(Z => Z.Remarks = "Completed");
                        // SendStatus rows are keyed by SendOption instead of OptionName, and
                        // SendStatus itself has no null check here.
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName)
                                              .Select(Y => Y).ToList().ForEach(Z => Z.Status = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName && X.Status != "Completed" && X.Status != "Mail due without Attachment")
                                              .Select(Y => Y).ToList().ForEach(Z => { Z.Status = "No Report data found"; Z.MailStatus = "No data found"; });
                    }
                    // The same three steps repeat for client bill exports. For any non-empty list,
                    // the same SendStatus rows are set to "Completed" again, so their final state
                    // does not depend on how many lists are filled.
                    if (ClientBillexportlist != null && ClientBillexportlist.Count > 0)
                    {
                        ClientBillexportlist.Where(X => X.ClientID == item.ClientID && X.OptionName == item.OptionName)
                                             .Select(Y => Y).ToList().ForEach(Z => Z.Remarks = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName)
                                              .Select(Y => Y).ToList().ForEach(Z => Z.Status = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName && X.Status != "Completed" && X.Status != "Mail due without Attachment")
                                              .Select(Y => Y).ToList().ForEach(Z => { Z.Status = "No Report data found"; Z.MailStatus = "No data found"; });
                    }
                    // The email log status rows get the same treatment; their later refresh goes
                    // through FinStatmnt rather than a Duplex-named control.
                    if (_EmailLogStatus != null && _EmailLogStatus.Count > 0)
                    {
                        _EmailLogStatus.Where(X => X.ClientID == item.ClientID && X.OptionName == item.OptionName)
                                             .Select(Y => Y).ToList().ForEach(Z => Z.Remarks = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName)
                                              .Select(Y => Y).ToList().ForEach(Z => Z.Status = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName && X.Status != "Completed" && X.Status != "Mail due without Attachment")
                                              .Select(Y => Y).ToList().ForEach(Z => { Z.Status = "No Report data found"; Z.MailStatus = "No data found"; });
                    }
                    // The demat list uses the same ClientID and OptionName match as the other
                    // lists.
                    if (Dematlist != null && Dematlist.Count > 0)
                    {
                        Dematlist.Where(X => X.ClientID == item.ClientID && X.OptionName == item.OptionName)
                                            .Select(Y => Y).ToList().ForEach(Z => Z.Remarks = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName)
                                              .Select(Y => Y).ToList().ForEach(Z => Z.Status = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName && X.Status != "Completed" && X.Status != "Mail due without Attachment")
                                              .Select(Y => Y).ToList().ForEach(Z => { Z.Status = "No Report data found"; Z.MailStatus = "No data found"; });
                    }
                    // The demat holdings rows follow the same pattern and are later refreshed
                    // through DematHoldingsExport.
                    if (mlistDematHoldings != null && mlistDematHoldings.Count > 0)
                    {
                        mlistDematHoldings.Where(X => X.ClientID == item.ClientID && X.OptionName == item.OptionName)
                                            .Select(Y => Y).ToList().ForEach(Z => Z.Remarks = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName)
                                              .Select(Y => Y).ToList().ForEach(Z => Z.Status = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName && X.Status != "Completed" && X.Status != "Mail due without Attachment")
                                              .Select(Y => Y).ToList().ForEach(Z => { Z.Status = "No Report data found"; Z.MailStatus = "No data found"; });
                    }
                    // The initial margin export rows follow the same pattern.
                    if (InitialMrginexportlist != null && InitialMrginexportlist.Count > 0)
                    {
                        InitialMrginexportlist.Where(X => X.ClientID == item.ClientID && X.OptionName == item.OptionName)
                                            .Select(Y => Y).ToList().ForEach(Z => Z.Remarks = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName)
                                              .Select(Y => Y).ToList().ForEach(Z => Z.Status = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName && X.Status != "Completed" && X.Status != "Mail due without Attachment")
                                              .Select(Y => Y).ToList().ForEach(Z => { Z.Status = "No Report data found"; Z.MailStatus = "No data found"; });
                    }
                    // The Form10DB rows follow the same pattern.
                    if (mlistForm10DB != null && mlistForm10DB.Count > 0)
                    {
                        mlistForm10DB.Where(X => X.ClientID == item.ClientID && X.OptionName == item.OptionName)
                                            .Select(Y => Y).ToList().ForEach(Z => Z.Remarks = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName)
                                              .Select(Y => Y).ToList().ForEach(Z => Z.Status = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName && X.Status != "Completed" && X.Status != "Mail due without Attachment")
                                              .Select(Y => Y).ToList().ForEach(Z => { Z.Status = "No Report data found"; Z.MailStatus = "No data found"; });
                    }
                    // The notional P&L export rows follow the same pattern.
                    if (NotionalPLexportlist != null && NotionalPLexportlist.Count > 0)
                    {
                        NotionalPLexportlist.Where(X => X.ClientID == item.ClientID && X.OptionName == item.OptionName)
                                            .Select(Y => Y).ToList().ForEach(Z => Z.Remarks = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName)
                                              .Select(Y => Y).ToList().ForEach(Z => Z.Status = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName && X.Status != "Completed" && X.Status != "Mail due without Attachment")
                                              .Select(Y => Y).ToList().ForEach(Z => { Z.Status = "No Report data found"; Z.MailStatus = "No data found"; });
                    }
                    // The transaction export is the last list checked. After it, the loop moves to
                    // the next received entry.
                    if (Transactionexportlist != null && Transactionexportlist.Count > 0)
                    {
                        Transactionexportlist.Where(X => X.ClientID == item.ClientID && X.OptionName == item.OptionName)
                                            .Select(Y => Y).ToList().ForEach(Z => Z.Remarks = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName)
                                              .Select(Y => Y).ToList().ForEach(Z => Z.Status = "Completed");
                        SendStatus.Where(X => X.ClientID == item.ClientID && X.SendOption == item.OptionName && X.Status != "Completed" && X.Status != "Mail due without Attachment")
                                              .Select(Y => Y).ToList().ForEach(Z => { Z.Status = "No Report data found"; Z.MailStatus = "No data found"; });
                    }
                }
                // The control refresh runs once after the loop, not once per entry. Each list's
                // view therefore redraws a single time, with every matched row already changed.
                // Each call passes an empty string and true, and each list goes only to its own
                // control.
                if (mlist != null && mlist.Count > 0)
                    DuplexExpStatus.StatusUpdateDigi(mlist, "", true);


                // The client bill rows go to ClientBillExport, after the same non-empty check used
                // in the loop.
                if (ClientBillexportlist != null && ClientBillexportlist.Count > 0)
                    ClientBillExport.StatusUpdateDigi(ClientBillexportlist, "", true);


                // The email log rows are refreshed through FinStatmnt.
                if (_EmailLogStatus != null && _EmailLogStatus.Count > 0)
                    FinStatmnt.StatusUpdateDigi(_EmailLogStatus, "", true);


                // The demat rows are refreshed through DuplexDematfinancial.
                if (Dematlist != null && Dematlist.Count > 0)
                    DuplexDematfinancial.StatusUpdateDigi(Dematlist, "", true);

                // The demat holdings rows are refreshed through DematHoldingsExport.
                if (mlistDematHoldings != null && mlistDematHoldings.Count > 0)
                    DematHoldingsExport.StatusUpdateDigi(mlistDematHoldings, "", true);

                // The initial margin rows are refreshed through DuplexInitialMrgin.
                if (InitialMrginexportlist != null && InitialMrginexportlist.Count > 0)
                    DuplexInitialMrgin.StatusUpdateDigi(InitialMrginexportlist, "", true);

                // The Form10DB rows are refreshed through DuplexForm10DB.
                if (mlistForm10DB != null && mlistForm10DB.Count > 0)
                    DuplexForm10DB.StatusUpdateDigi(mlistForm10DB, "", true);

                // The notional P&L rows are refreshed through DuplexNotionalPL.
                if (NotionalPLexportlist != null && NotionalPLexportlist.Count > 0)
                    DuplexNotionalPL.StatusUpdateDigi(NotionalPLexportlist, "", true);

                // The transaction rows are refreshed through DuplexTransaction, the last of the
                // nine refresh calls.
                if (Transactionexportlist != null && Transactionexportlist.Count > 0)
                    DuplexTransaction.StatusUpdateDigi(Transactionexportlist, "", true);
            }
            catch (Exception)
            {
            }
        }
        #endregion Events
        /// <summary>
        /// Chooses the window title from OptionType. The comparison is exact and case-sensitive, so
        /// "email", null or any other value all give "FTP file Transfer".
        /// </summary>
        public string GetTitle()
        {
            // Only these two titles exist, so any mode other than "Email" is shown as a file
            // transfer.
            if (OptionType == "Email")
                return "Send Email";
            else
                return "FTP file Transfer";
        }
        #region IBaseControl Members

        /// <summary>
        /// Part of IBaseControl. It names the control that should get focus when this screen opens,
        /// and here that is always dttrasdate.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Returns the field itself, so whatever instance dttrasdate holds when the getter is
            // read is what receives focus.
            get { return dttrasdate; }
        }

        #endregion
    }
}

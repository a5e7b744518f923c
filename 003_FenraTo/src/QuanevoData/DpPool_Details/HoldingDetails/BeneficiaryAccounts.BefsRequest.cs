/*
 * Fetches a beneficiary list for one exchange from a back-office web service and turns the saved
 * response file into DataSets added to the caller's container list. lmGetBEFSRequest builds the
 * request XML and gets login authorisation. It calls the service with a token read from Login.xml
 * and writes the reply to a version-specific response file. It then re-reads that file to decide
 * between parsing real data and building a "No Records Found." placeholder table. Errors are shown
 * to the user, and IsLoading is cleared on the paths that reach the end of the method.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using DevExpress;
using Model;
using AppControls;
using System.Windows.Markup;
using System.Windows.Threading;
using System.Windows.Forms;
using System.Threading.Tasks;
using System.IO;
using Control = System.Windows.Controls.Control;
using DataTable = System.Data.DataTable;
using DataSet = System.Data.DataSet;

namespace FenraTo.QuanevoData.DpPool_Details.HoldingDetails
{
	public partial class BeneficiaryAccounts : BaseControl
	{
		/// <summary>
		/// Returns null when the service reports no records, "Error" when the response file is
		/// empty or cannot be converted, and "" otherwise; the null path returns before
		/// setContainer runs.
		/// </summary>
		public async Task<string> lmGetBEFSRequest(Model.modUser currUserobj, string tcExchangecode, List<Model.ListContainer> mContainer)
		{
			var ds = new System.Data.DataSet();
			try
			{
                var mFilePath = "";

                // The response file name depends on the control's version string: "CP1.2" uses the
                // plain name, "CP2.2" adds a CP2.2_CDSL prefix, and any other value uses
                // CP2.6_CDSL. For example, version CP2.2 and exchange code NSE give
                // Response_CP2.2_CDSL_NSE_Ben.xml.
                if (this.mVersionNo == "CP1.2")
                    mFilePath = "\\Src\\Response_" + tcExchangecode + "_Ben.xml";
                else if (this.mVersionNo == "CP2.2")
                    mFilePath = "\\Src\\Response_CP2.2_CDSL_" + tcExchangecode + "_Ben.xml";
                else
                    mFilePath = "\\Src\\Response_CP2.6_CDSL_" + tcExchangecode + "_Ben.xml";

                int mSealingCount = 0;

                // The service URL is IP1 with the "/NSEL_WEB_API/api/" segment removed and the
                // beneficiary service path appended.
                var lcBEFSUrl = currUserobj.IP1.ToString().Replace("/NSEL_WEB_API/api/", "") + "BenListDtlsApp/BENDtlsService";
				var lcUserFileName = currUserobj.FPath.Substring(0, currUserobj.FPath.LastIndexOf('\\'));
				lcUserFileName = currUserobj.FPath + "BEFSRequest_SIB1.xml";
				// The request XML is built with the fixed arguments 0 and 100 and sent as UTF-8
				// bytes.
				var dataByte = Encoding.UTF8.GetBytes(await lmCreateBackOfficeBEFSXML(currUserobj.FPath, currUserobj.UserCode, tcExchangecode, currUserobj.MA_TCD_PartNos, 0, 100));
				string loClientId = "";
				// Only the first line of ClientID.txt is used; if the file is absent, an empty
				// client id is passed on.
				if (File.Exists(currUserobj.FPath + "/bin/ClientID.txt"))
				{
					FileInfo loFileInfo = new FileInfo(currUserobj.FPath + "/bin/ClientID.txt");
					using (System.IO.StreamReader sr = new System.IO.StreamReader(loFileInfo.FullName))
					{
						loClientId = sr.ReadLine();
					}
				}
				// The request number sent is one more than the user's current RequestNo.
				var LoginAuth = await lmWriteBEFSXML((int)currUserobj.RequestNo + 1, loClientId, (byte)0, tcExchangecode, "BS2", currUserobj.FPath + @"\Src\", dataByte, "RealRequest_CMBEFS.xml", "BENLISTDTLS", currUserobj.UserCode, currUserobj.IP3 + "DirectBenLisDtls", currUserobj.FPath + "\\Bin\\");
				// A null result from lmWriteBEFSXML is treated as a failed login.
				if (LoginAuth != null)
				{
					string lcToken = GetTokenFromResponseFile(currUserobj.FPath + "/bin/Login.xml");
					System.Data.DataTable dt = new System.Data.DataTable();
					// Without a non-empty token the service is not called, and any earlier
					// response file on disk is still read below.
					if (lcToken != null && lcToken != "")
					{
						dt = await AppControls.WebServiceHelper.HitWebService(lcBEFSUrl, LoginAuth, lcToken, Key: currUserobj.Product + "|" + currUserobj.Version + "|" + currUserobj.RequestSource + "|" + "BENLISTDTLS" + "|" + tcExchangecode + "|" + currUserobj.UserCode + "|BS2");
						dt.TableName = "test2";
						dt.WriteXml(currUserobj.FPath + "\\src\\" + mFilePath);
						ds.Tables.Add(dt);
					}
					var lcFileContent = "";
					System.IO.MemoryStream loMemoryStream = new System.IO.MemoryStream();
					// The decision below rests on the file's text, so a reply containing neither
					// marker is handled as having no records.
					if (File.Exists(currUserobj.FPath + "\\Src\\" + mFilePath))
					{
						using (System.IO.StreamReader sr = new System.IO.StreamReader(currUserobj.FPath + "\\Src\\" + mFilePath, Encoding.Default))
						{
							lcFileContent = sr.ReadToEnd();
							sr.Close();
							if (lcFileContent.Contains("200 Ok") || lcFileContent.Contains("No Records Found"))
							{
								try
								{
									if (lcFileContent.Contains("200 Ok") || lcFileContent.Contains("No Records Found"))
									{
										// A "No Records Found" reply replaces the response file
										// with a placeholder table so that callers still receive a
										// DataSet in the usual shape.
										if (lcFileContent.Contains("No Records Found"))
										{
											System.IO.File.Delete(currUserobj.FPath + "\\Src\\" + mFilePath);
											List<DataTable> mListOfDt = new List<DataTable>();
											DataTable mDtCombine = new DataTable();

											ds = new DataSet("DocumentElement");
											DataTable table = new DataTable();
											table.TableName = "DocumentElement";
											// The 79 columns get default names, and the row puts
											// the message in column 0 and empty strings in
											// selected columns.
											for (int i = 0; i < 79; i++)
												table.Columns.Add();
											ds.Tables.Add(table);
											var dr = ds.Tables["DocumentElement"].NewRow();
											dr[0] = "No Records Found.";
											dr[7] = "";
											dr[8] = "";
											dr[11] = "";
											dr[28] = "";
											dr[35] = "";
											dr[36] = "";
											dr[49] = "";
											dr[50] = "";
											dr[51] = "";
											dr[52] = "";
											dr[53] = "";
											dr[54] = "";
											dr[55] = "";
											dr[56] = "";
											dr[57] = "";
											dr[59] = "";
											dr[63] = "";
											dr[65] = "";
											dr[67] = "";
											dr[68] = "";
											dr[70] = "";
											dr[71] = "";
											dr[72] = "";
											dr[73] = "";
											dr[74] = "";
											dr[75] = "";
											dr[78] = "";
											// Default column names never match these, so all three
											// columns are added after the row was created, before
											// it is inserted.
											if (!dr.Table.Columns.Contains("Status"))
												dr.Table.Columns.Add("Status");
											if (!dr.Table.Columns.Contains("Error"))
												dr.Table.Columns.Add("Error");
											if (!dr.Table.Columns.Contains("ErrorCode"))
												dr.Table.Columns.Add("ErrorCode");
											ds.Tables["DocumentElement"].Rows.Add(dr);

											ds.WriteXml(currUserobj.FPath + "\\src\\" + mFilePath);

											mListOfDt.Add(ds.Tables[0]);
											// The placeholder table is passed through
											// BatchProcessing and registered in mContainer with
											// the same relative file path as a real response.
											var xuni = await BatchProcessing(mListOfDt);
											mDtCombine = ds.Tables[0].Copy();
											mDtCombine.TableName = "Combine";
											mContainer.Add(new Model.ListContainer { mContainer = ds, mFilePath = "\\src\\" + mFilePath });
											loMemoryStream.Dispose();
											return null;
										}

										// An empty response file counts as an error, and its text
										// is shown only when it is shorter than 200 characters.
										if (!File.Exists(currUserobj.FPath + "\\Src\\" + mFilePath) || new FileInfo(currUserobj.FPath + "\\Src\\" + mFilePath).Length == 0)
										{
											var msg = "";

											if (lcFileContent.Length < 200)
											{
												msg = lcFileContent;
												System.Windows.MessageBox.Show(msg);
											}
											return "Error";
										}
										// The response file is read into the memory stream, whose
										// bytes are then converted to a DataTable.
										await AppControls.WebServiceHelper.ReadBackOfficeResponse(currUserobj.FPath + "\\Src\\" + mFilePath, loMemoryStream);

										dt = await AppControls.WebServiceHelper.lmConvertByteArraytoDataTable(loMemoryStream.ToArray());
										if (dt == null)
											return "Error";

										dt.TableName = "testData";
										ds.Tables.Add(dt);
									}
								}
								catch (Exception ex)
								{
									LdLog.Send(ex.Message);
								}
							}
							else
							{
								// Neither marker found: the same placeholder is built without the
								// Status, Error and ErrorCode columns, and execution continues to
								// setContainer instead of returning.
								System.IO.File.Delete(currUserobj.FPath + "\\Src\\" + mFilePath);
								List<DataTable> mListOfDt = new List<DataTable>();
								DataTable mDtCombine = new DataTable();

								ds = new DataSet("DocumentElement");
								DataTable table = new DataTable();
								table.TableName = "DocumentElement";
								for (int i = 0; i < 79; i++)
									table.Columns.Add();
								ds.Tables.Add(table);
								var dr = ds.Tables["DocumentElement"].NewRow();
								dr[0] = "No Records Found.";
								dr[7] = "";
								dr[8] = "";
								dr[11] = "";
								dr[28] = "";
								dr[35] = "";
								dr[36] = "";
								dr[49] = "";
								dr[50] = "";
								dr[51] = "";
								dr[52] = "";
								dr[53] = "";
								dr[54] = "";
								dr[55] = "";
								dr[56] = "";
								dr[57] = "";
								dr[59] = "";
								dr[63] = "";
								dr[65] = "";
								dr[67] = "";
								dr[68] = "";
								dr[70] = "";
								dr[71] = "";
								dr[72] = "";
								dr[73] = "";
								dr[74] = "";
								dr[75] = "";
								dr[78] = "";
								ds.Tables["DocumentElement"].Rows.Add(dr);
								ds.WriteXml(currUserobj.FPath + "\\src\\" + mFilePath);

								mListOfDt.Add(ds.Tables[0]);
								var xuni = await BatchProcessing(mListOfDt);
								mDtCombine = ds.Tables[0].Copy();
								mDtCombine.TableName = "Combine";
								mContainer.Add(new Model.ListContainer { mContainer = ds, mFilePath = "\\src\\" + mFilePath });
							}
						}
					}
					loMemoryStream.Dispose();
				}
				else
				{
					this.IsLoading = false;
					MessageHelper.Show("Issue in Login Authentication Please check the response file");
				}
			}
			catch (Exception ex)
			{
				this.IsLoading = false;
				MessageHelper.Show(ex.Message);
			}
			// setContainer receives every entry added to mContainer on the paths that reach this
			// line.
			setContainer(mContainer);
			this.IsLoading = false;
			return "";
		}
    }
}

/*
 * Builds client-selection strings from the screen's criteria controls, checks those criteria
 * before a run, and handles the completions of asynchronous service calls. PrepareListForPrinting
 * and ListForCollateralPrinting read the Entire Accounts, Alphabetical, Range and UDS checkboxes
 * and the From/To boxes. They filter the shared _listClients collection and join the chosen codes
 * through PrepareClinetCodeString or PrepareClinetBrCodeString. ValidateData sets lErrors and
 * shows a message for the first problem it finds, and ValidateDeliveryPosition turns the same
 * controls into scrip-wise or client-wise filter values. The completion handlers stop the loading
 * indicator and detach themselves. On success they either save the returned zipped file or
 * download a report file and open a report filled with company and criteria parameters.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Editors;
using System.Windows.Media.Animation;
using FenraTo.LDErrorWriter;
using Model;
using AppControls;
using DevExpress.XtraReports.UI;
using Serialization;
using FenraTo.ReportDataProxy;
using DevExpress.Data.Utils.ServiceModel;
using FenraTo.QuanevoData.ClientwiseDetails.Transactions;
using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports;
using Microsoft.CSharp;

namespace FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss
{
    /// <summary>
    /// Interaction logic for NotionalProfitLossClientFile.xaml
    /// </summary>
    public partial class NotionalProfitLossClientFile : BaseControl, IBaseControl
    {
        /// <summary>
        /// Returns the selected clients as a string whose format depends on FormName. Collateral,
        /// Transaction, SpanMargin, RunningBalance and DelSharesDemat get comma-joined codes, and
        /// UltimateStatus gets code,branch pairs. An empty string comes back when Entire Accounts
        /// is checked or null. It also comes back when nothing was built before an exception was
        /// logged.
        /// </summary>
        private string PrepareListForPrinting()
        {
            List<getClientlisttable> _listClients1 = new List<getClientlisttable>();
            string _strClientCode = string.Empty;
            string strStartClientName = string.Empty;
            string strEndClientName = string.Empty;
            try
            {
                // IsChecked is a nullable bool, so both checked and indeterminate skip all
                // filtering and leave the result empty.
                if (chkEntireAccounts.IsChecked == false)
                {
                    if (chkAlphabeticalSelect.IsChecked == true)
                    {
                        if (chkRange.IsChecked == true)
                        {
                            #region " Custom Range "
                            // Range mode compares upper-cased codes against upper-cased bounds,
                            // inclusive at both ends. Example: From "AB", To "AD" keeps "AC01" but
                            // drops "AD01", because "AD01" sorts after "AD".
                            strStartClientName = butNameFrom.Text;
                            strEndClientName = butNameTo.Text;
                            if (_listClients != null)
                                _listClients1 = _listClients.Where(x => x.OOWNCODE.ToUpper().CompareTo(strStartClientName.ToUpper()) >= 0 && x.OOWNCODE.ToUpper().CompareTo(strEndClientName.ToUpper()) <= 0).ToList();
                            #endregion
                        }

                        // Range and UDS are tested separately and both read butNameFrom. If both
                        // are checked, the UDS matches are appended after the range results.
                        if (chkUDS.IsChecked == true)
                        {
                            #region " U.D.S Filter "

                            // In UDS mode the result holds the raw text here. Unless FormName
                            // selects one of the two join formats below, that raw text is what
                            // gets returned.
                            _strClientCode = butNameFrom.Text;

                            if (!string.IsNullOrEmpty(_strClientCode))
                            {
                                // The list is split on commas with no trimming, and codes are
                                // matched exactly and case-sensitively. For "A01, A02" the second
                                // entry is " A02" and matches nothing.
                                string[] lcUdsClients = _strClientCode.Split(',');
                                for (int i = 0; i < lcUdsClients.Count(); i++)
                                {
                                    if (_listClients != null)
                                    {
                                        // Only the first client with the code is added. A code
                                        // typed twice adds that client twice.
                                        List<getClientlisttable> _listTemp = _listClients.Where(x => x.OOWNCODE == lcUdsClients[i]).ToList();
                                        if (_listTemp.Count > 0)
                                        {
                                            _listClients1.Add(_listTemp[0]);
                                        }
                                    }
                                }
                            }
                            #endregion
                        }
                    }
                    else
                    {
                        #region " From To "

                        strStartClientName = txtFrom.Text;
                        strEndClientName = txtTo.Text;

                        if (_listClients != null)
                        {
                            // When From and To are the same text containing "%", the percent signs
                            // are removed and any code containing the rest, ignoring case, is
                            // selected. Example: "%AB%" in both boxes selects every code
                            // containing "AB".
                            if (strStartClientName == strEndClientName && txtFrom.Text.Contains("%"))
                            {
                                strStartClientName = strStartClientName.Replace("%", "");
                                _listClients1 = _listClients.Where(x => x.OOWNCODE.ToUpper().Contains(strStartClientName.ToUpper())).ToList();
                            }
                            else if (strStartClientName.Contains("%") && strEndClientName.Contains("%"))
                            {
                                // Both ends are wildcards, so the selection is a slice of the list
                                // sorted by code. It runs from the first code matching From to the
                                // last code matching To, inclusive. The "%" signs are stripped
                                // in this branch before matching.
                                strStartClientName = strStartClientName.Replace("%", "");
                                strEndClientName = strEndClientName.Replace("%", "");
                                List<getClientlisttable> _listClients2 = _listClients.OrderBy(x => x.OOWNCODE).ToList();
                                // FirstOrDefault/LastOrDefault give null when nothing matches, and
                                // IndexOf(null) then yields -1. Example: sorted [A1, B1, B2, C1],
                                // From "%B%", To "%C%" gives start 1 and end 3, so Skip(1).Take(3)
                                // returns B1, B2, C1.
                                int _iStart = _listClients2.IndexOf(_listClients2.Where(x => x.OOWNCODE.ToUpper().Contains(strStartClientName.ToUpper())).FirstOrDefault());
                                int _iEnd = _listClients2.IndexOf(_listClients2.Where(x => x.OOWNCODE.ToUpper().Contains(strEndClientName.ToUpper())).LastOrDefault());
                                // A slice is taken only when the end index is above zero and above
                                // the start index. Otherwise _listClients1 stays empty and the
                                // "does not exist" message is returned.
                                if (_iEnd > 0 && _iStart >= 0)
                                {
                                    if (_iEnd > _iStart)
                                        _listClients1 = _listClients2.Skip(_iStart).Take((_iEnd - _iStart) + 1).ToList();
                                }
                            }
                            else if (strStartClientName.Contains("%"))
                            {
                                // Only From holds a wildcard here, so the To box is ignored and a
                                // substring match on From decides the selection.
                                strStartClientName = strStartClientName.Replace("%", "");
                                _listClients1 = _listClients.Where(x => x.OOWNCODE.ToUpper().Contains(strStartClientName.ToUpper())).ToList();
                            }
                            else
                            {
                                // With no wildcards this is the same inclusive, upper-cased range
                                // comparison used in the alphabetical Range mode.
                                _listClients1 = _listClients.Where(x => x.OOWNCODE.ToUpper().CompareTo(strStartClientName.ToUpper()) >= 0 && x.OOWNCODE.ToUpper().CompareTo(strEndClientName.ToUpper()) <= 0).ToList();
                            }
                        }
                        #endregion
                    }
                    // With no matching clients, the returned string is a prefixed message, not a
                    // code list.
                    if (_listClients1.Count > 0)
                    {
                        // Form names outside these two groups leave _strClientCode as it was:
                        // empty, or the raw UDS text.
                        if (FormName == FormNameDefined.Collateral 
                            || FormName == FormNameDefined.Transaction
                            ||FormName == FormNameDefined.SpanMargin
                            || FormName == FormNameDefined.RunningBalance
                            || FormName == FormNameDefined.DelSharesDemat)
                        {
                            _strClientCode = PrepareClinetCodeString(_listClients1);
                        }
                        else if (FormName == FormNameDefined.UltimateStatus)
                        {
                            _strClientCode = PrepareClinetBrCodeString(_listClients1);
                        }
                    }
                    else
                        _strClientCode = "01~Data does not exist for criteria specified";
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, (System.Reflection.MethodBase.GetCurrentMethod()).Name);
            }
            return _strClientCode;
        }

        /// <summary>
        /// Selection for collateral printing filters clients only in UDS mode. Range and From/To
        /// modes just copy the bounds into the CollStartClientName/CollEndClientName or
        /// CollStartClientCode/CollEndClientCode fields and return an empty string. Those fields
        /// hold the bounds for whichever code reads them later.
        /// </summary>
        private string ListForCollateralPrinting()
        {
            List<getClientlisttable> _listClients1 = new List<getClientlisttable>();

            string _strClientCode = string.Empty;

            try
            {
                if (chkEntireAccounts.IsChecked == false)
                {
                    if (chkAlphabeticalSelect.IsChecked == true)
                    {
                        if (chkRange.IsChecked == true)
                        {
                            #region " Custom Range "
                            // These fields are set whenever Range is checked, even if UDS is also
                            // checked and returns codes.
                            CollStartClientName = butNameFrom.Text;
                            CollEndClientName = butNameTo.Text;
                            #endregion
                        }

                        // UDS matching works as in PrepareListForPrinting: an exact,
                        // case-sensitive match on each comma-separated entry, taking the first
                        // match.
                        if (chkUDS.IsChecked == true)
                        {
                            #region " U.D.S Filter "
                            _strClientCode = butNameFrom.Text;
                            if (!string.IsNullOrEmpty(_strClientCode))
                            {
                                string[] lcUdsClients = _strClientCode.Split(',');
                                for (int i = 0; i < lcUdsClients.Count(); i++)
                                {
                                    if (_listClients != null)
                                    {
                                        List<getClientlisttable> _listTemp = _listClients.Where(x => x.OOWNCODE == lcUdsClients[i]).ToList();
                                        if (_listTemp.Count > 0)
                                        {
                                            _listClients1.Add(_listTemp[0]);
                                        }
                                    }
                                }
                            }
                            // If no UDS entry matched, the raw butNameFrom text is returned
                            // unchanged, not a message.
                            if (_listClients1.Count > 0)
                            {
                                _strClientCode = PrepareClinetCodeString(_listClients1);
                            }
                            #endregion
                        }
                    }
                    else
                    {
                        #region " From To "
                        CollStartClientCode = txtFrom.Text;
                        CollEndClientCode = txtTo.Text;
                        #endregion
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, (System.Reflection.MethodBase.GetCurrentMethod()).Name);
            }

            return _strClientCode;
        }

        /// <summary>
        /// Joins the OOWNCODE of each client with commas. Example: [A01, B02] gives "A01,B02". An
        /// empty list gives an empty string.
        /// </summary>
        private string PrepareClinetCodeString(List<getClientlisttable> _listSelectedClients)
        {
            string _lcString = string.Empty;

            if (_listSelectedClients.Count > 0)
            {
                foreach (getClientlisttable getClient in _listSelectedClients)
                    _lcString += string.Format("{0},", getClient.OOWNCODE);

                // Every entry is written with a trailing comma, so the last character is cut off
                // to remove the final separator.
                if (_lcString.Length > 0)
                    _lcString = _lcString.Substring(0, _lcString.Length - 1);
            }
            return _lcString;
        }

        /// <summary>
        /// Joins code and BRCODE with a comma inside each pair and separates pairs with semicolons.
        /// Example: (A01, BR1), (B02, BR2) gives "A01,BR1;B02,BR2" once the trailing semicolon is
        /// cut.
        /// </summary>
        private string PrepareClinetBrCodeString(List<getClientlisttable> _listSelectedClients)
        {
            string _lcString = string.Empty;

            if (_listSelectedClients.Count > 0)
            {
                foreach (getClientlisttable getClient in _listSelectedClients)
                    _lcString += string.Format("{0},{1};", getClient.OOWNCODE, getClient.BRCODE);

                if (_lcString.Length > 0)
                    _lcString = _lcString.Substring(0, _lcString.Length - 1);
            }
            return _lcString;
        }

        /// <summary>
        /// Resets lErrors, then stops at the first invalid input. It shows a message that focuses
        /// the offending control and leaves lErrors true, so callers must read lErrors after
        /// calling. A blank file name is checked before any criteria.
        /// </summary>
        private void ValidateData()
        {
            //Errors
            lErrors = false;
            
            //FileName
            if (string.IsNullOrEmpty(txtFileName.Text.ToString()))
            {
                lErrors = true;
                MessageHelper.Show("Enter File Name", "File Name Problem", txtFileName);
                return;
            }

            //Check the form type name
            string lcTrnType = string.Empty;
            // lcTrnType only fills in the wording of the messages. Form types not listed leave it
            // empty, giving text such as "Enter From  code".
            if(_FormTypeName == FormTypeName.Transactions)
                lcTrnType = "Client";
            else if (_FormTypeName == FormTypeName.DelSharesDemate)
                lcTrnType = "Scrip";
            else if (_FormTypeName == FormTypeName.UltimateDeliveryStatus)
                lcTrnType = "Client";



            //' Criteria
            if (!chkEntireAccounts.IsChecked.Value)
            {
                // From/To mode: both boxes must have non-blank text after trimming. The message
                // depends on which boxes are blank.
                if (chkAlphabeticalSelect.IsChecked == false)
                {
                   
                        if (txtFrom.Text != null && txtTo.Text != null)
                        {
                            // Both-blank is tested first so the combined message is shown rather
                            // than the From-only one.
                            if (txtFrom.Text.Trim() == string.Empty && txtTo.Text.Trim() == string.Empty)
                            {
                                lErrors = true;
                                string _lcString = string.Format("Enter From {0} code & To {1} Code",lcTrnType,lcTrnType);
                                MessageHelper.Show(_lcString, "Criteria Problem", txtFrom);                              
                                return;
                            }
                            else if (txtFrom.Text.Trim() == string.Empty)
                            {
                                lErrors = true;
                                string _lcString = string.Format("Enter From {0} code",lcTrnType);
                                MessageHelper.Show(_lcString, "Criteria Problem", txtFrom);
                                return;
                            }
                            else if (txtTo.Text.Trim() == string.Empty)
                            {
                                lErrors = true;
                                string _lcString = string.Format("Enter To {0} Code",lcTrnType);
                                MessageHelper.Show(_lcString, "Criteria Problem", txtTo);                                
                            }
                        }
                        else
                        {
                            lErrors = true;
                            string _lcString = string.Format("Enter From {0} code & To {1} Code", lcTrnType, lcTrnType);
                            MessageHelper.Show(_lcString, "Criteria Problem", txtFrom);
                        }
                }
                else
                {
                    // Alphabetical Range mode checks butNameFrom and butNameTo the same way
                    // From/To mode checks txtFrom and txtTo.
                    if (chkRange.IsChecked == true)
                    {
                        if (butNameFrom.Text != null && butNameFrom.Text != null)
                        {
                            if (butNameFrom.Text.Trim() == string.Empty && butNameTo.Text.Trim() == string.Empty)
                            {
                                lErrors = true;
                                string _lcString = string.Format("Enter From {0} name & To {1} name", lcTrnType, lcTrnType);
                                MessageHelper.Show(_lcString, "Criteria Problem", butNameFrom);
                                return;
                            }
                            else if (butNameFrom.Text.Trim() == string.Empty)
                            {
                                lErrors = true;
                                string _lcString = string.Format("Enter From {0} name", lcTrnType);
                                MessageHelper.Show(_lcString, "Criteria Problem", butNameFrom);
                                return;
                            }
                            else if (butNameTo.Text.Trim() == string.Empty)
                            {
                                lErrors = true;
                                string _lcString = string.Format("Enter To {0} name", lcTrnType);
                                MessageHelper.Show(_lcString, "Criteria Problem", butNameTo);
                            }
                        }
                        else
                        {
                            lErrors = true;
                            string _lcString = string.Format("Enter From {0} name & To {1} name", lcTrnType, lcTrnType);
                            MessageHelper.Show(_lcString, "Criteria Problem", butNameFrom);
                        }
                    }
                    else
                    {
                        // UDS mode needs only a non-blank list in butNameFrom. With Alphabetical
                        // checked but neither Range nor UDS checked, no criteria error is raised.
                        if (chkUDS.IsChecked == true)
                        {
                            if (butNameFrom.Text != null)
                            {
                                if (butNameFrom.Text.Trim() == string.Empty)
                                {
                                    lErrors = true;
                                    string _lcString = string.Format("Enter UDS {0} code", lcTrnType);
                                    MessageHelper.Show(_lcString, "Criteria Problem", butNameFrom);
                                }
                            }
                            else
                            {
                                lErrors = true;
                                string _lcString = string.Format("Enter UDS {0} code", lcTrnType);
                                MessageHelper.Show(_lcString, "Criteria Problem", butNameFrom);
                            }
                        }
                    }
                }
            }
               
        }

        /// <summary>
        /// Turns the screen criteria into the out filter values for delivery-position output.
        /// Scrip-wise or client-wise is decided by whether _DelSharesDemat.OptionType equals one of
        /// the two scrip-wise option names. Values not set by the chosen path stay empty strings.
        /// </summary>
        private void ValidateDeliveryPosition(string OptionType, out string tcClientfilter, out string tcScripfilter, out string tcStartclientcode, out string tcEndclientcode, out string tcStartclientname,
                                      out string tcEndclientname, out string tcStartscripcode, out string tcEndscripcode, out string tcStartscripname, out string tcEndscripname)
        {
            // Every out parameter must be assigned before return, so all ten start as empty. Later
            // branches fill only the ones that apply.
            tcEndscripname = tcStartscripname = tcEndscripcode = tcStartscripcode = tcEndclientname = tcStartclientname = tcEndclientcode = tcStartclientcode = tcScripfilter = tcClientfilter = string.Empty;
            if (chkSelectedClient.IsChecked == false)
            {
                if (chkEntireAccounts.IsChecked == false)
                {
                    if (chkAlphabeticalSelect.IsChecked == false)
                    {
                        // In From/To mode the boxes hold codes, so they go to the scrip code or
                        // client code bounds.
                        if (_DelSharesDemat.OptionType.Equals("brScripWiseD271") | _DelSharesDemat.OptionType.Equals("brScripWiseD262"))
                        {
                            //Scrip Wise
                            tcStartscripcode = txtFrom.Text;
                            tcEndscripcode = txtTo.Text;
                        }
                        else
                        {
                            //Client Wise
                            tcStartclientcode = txtFrom.Text;
                            tcEndclientcode = txtTo.Text;
                        }
                    }
                    else
                    {
                        //Alphabetical Selection
                        if (chkRange.IsChecked == true && chkUDS.IsChecked == false)
                        {
                            //Range
                            if (_DelSharesDemat.OptionType.Equals("brScripWiseD271") | _DelSharesDemat.OptionType.Equals("brScripWiseD262"))
                            {
                                //Scrip Wise
                                tcStartscripname = butNameFrom.Text;
                                tcEndscripname = butNameTo.Text;
                            }
                            else
                            {
                                //Client Wise
                                tcStartclientname = butNameFrom.Text;
                                tcEndclientname = butNameTo.Text;
                            }
                        }
                        if (chkRange.IsChecked == false && chkUDS.IsChecked == true)
                        {
                            //Partywise - Uds
                            if (_DelSharesDemat.OptionType.Equals("brScripWiseD271") | _DelSharesDemat.OptionType.Equals("brScripWiseD262"))
                                tcScripfilter = butNameFrom.Text;
                            else
                                tcClientfilter = butNameFrom.Text;
                        }
                    }
                }
            }
            else
            {
                //Client or Scrip Selected
                if ((_DelSharesDemat.objDelSharesDematCriteria != null))
                {
                        // With a selected client or scrip, its OOWNCODE is both start and end, so
                        // the range covers that one code. If objDelSharesDematCriteria is null,
                        // every output stays empty.
                        if (_DelSharesDemat.OptionType.Equals("brScripWiseD271") | _DelSharesDemat.OptionType.Equals("brScripWiseD262"))
                        {
                            //Scrip Wise
                            tcStartscripcode = _DelSharesDemat.objDelSharesDematCriteria.OOWNCODE;
                            tcEndscripcode = _DelSharesDemat.objDelSharesDematCriteria.OOWNCODE;
                        }
                        else
                        {
                            //Client Wise
                            tcStartclientcode = _DelSharesDemat.objDelSharesDematCriteria.OOWNCODE;
                            tcEndclientcode = _DelSharesDemat.objDelSharesDematCriteria.OOWNCODE;
                        }
                }
            }
        }

        #region " Shortcut Key "

        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut-key grid. Only for the "brVyajBadlaS1929" option does it add the Ok
        /// row and wire the navigation bar's info button to show the shortcut panel. Other options
        /// fill the grid with an empty list.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> _temptbl = new List<tbllds>();
            if (tcOption.Equals("brVyajBadlaS1929"))
            {
                _temptbl.Add(new tbllds() { STr1 = "Ok", STr2 = "View Data", STr3 = "", STr4 = "" });

                #region "Nav Crud Bar Info"
                navCrud.ShowInfo = true;
                // The info callback only sets ShowShortcutKeyInfo and returns true.
                navCrud.InfoFunc = new Func<bool>(() =>
                {
                    InfoClick();

                    return true;
                });
                #endregion
            }
            
            ShortcutKeyInfo.FillGrid(_temptbl, true);
        }
        #endregion

        /// <summary>
        /// The handler turns off the loading indicator and detaches itself, so it runs once per
        /// subscription. CreateFile gets the zip name and stream only when DeCompressor.ErrorHandle
        /// returns true for e.Error and a result came back.
        /// </summary>
        private void objQuanevo_getSpanMarginDosFileCompleted(object sender, FenraTo.QueryDataProxy.getSpanMarginDosFileCompletedEventArgs e)
        {
            this.ShowLoading(false);
            objQuanevo.getSpanMarginDosFileCompleted -= new EventHandler<FenraTo.QueryDataProxy.getSpanMarginDosFileCompletedEventArgs>(objQuanevo_getSpanMarginDosFileCompleted);

            if (DeCompressor.ErrorHandle(e.Error))
                if (e.Result != null)
                    CreateFile(e.Result.ZipName, e.Result.ZipStream, "Span Margin");
        }

        /// <summary>
        /// Same pattern as the span margin handler, saving the returned zip under the Ultimate
        /// Delivery Status title.
        /// </summary>
        private void objQuanevo_getUltimateDosFileCompleted(object sender, FenraTo.QueryDataProxy.getUltimateDosFileCompletedEventArgs e)
        {
            this.ShowLoading(false);
            objQuanevo.getUltimateDosFileCompleted -= new EventHandler<FenraTo.QueryDataProxy.getUltimateDosFileCompletedEventArgs>(objQuanevo_getUltimateDosFileCompleted);

            if (DeCompressor.ErrorHandle(e.Error))
                if (e.Result != null)
                    CreateFile(e.Result.ZipName, e.Result.ZipStream, "Ultimate Delivery Status");
        }

        /// <summary>
        /// Same pattern, saving the returned zip under the Transactions title.
        /// </summary>
        private void objQuanevo_getTransactionDosFileCompleted(object sender, FenraTo.QueryDataProxy.getTransactionDosFileCompletedEventArgs e)
        {
            this.ShowLoading(false);
            objQuanevo.getTransactionDosFileCompleted -= new EventHandler<FenraTo.QueryDataProxy.getTransactionDosFileCompletedEventArgs>(objQuanevo_getTransactionDosFileCompleted);

            
            if (DeCompressor.ErrorHandle(e.Error))
                if (e.Result != null)
                    CreateFile(e.Result.ZipName, e.Result.ZipStream, "Transactions");
        }

        /// <summary>
        /// Same pattern, saving the returned zip under the Notional Profit Loss title.
        /// </summary>
        private void objQuanevo_getNotionalProfitLossDosFileCompleted(object sender, FenraTo.QueryDataProxy.getNotionalProfitLossDosFileCompletedEventArgs e)
        {
            this.ShowLoading(false);
            objQuanevo.getNotionalProfitLossDosFileCompleted -= new EventHandler<FenraTo.QueryDataProxy.getNotionalProfitLossDosFileCompletedEventArgs>(objQuanevo_getNotionalProfitLossDosFileCompleted);

            if (DeCompressor.ErrorHandle(e.Error))
                if (e.Result != null)
                {
                    CreateFile(e.Result.ZipName, e.Result.ZipStream, "Notional Profit Loss");
                }
        }

        /// <summary>
        /// Same pattern, saving the returned zip under the Delivery Shares + Demat title.
        /// </summary>
        private void objQuanevo_getDelSharesDematDosFileCompleted(object sender, FenraTo.QueryDataProxy.getDelSharesDematDosFileCompletedEventArgs e)
        {
            this.ShowLoading(false);
            objQuanevo.getDelSharesDematDosFileCompleted -= new EventHandler<FenraTo.QueryDataProxy.getDelSharesDematDosFileCompletedEventArgs>(objQuanevo_getDelSharesDematDosFileCompleted);

            if (DeCompressor.ErrorHandle(e.Error))
                if (e.Result != null)
                {
                    CreateFile(e.Result.ZipName, e.Result.ZipStream, "Delivery Shares + Demat");
                }
        }

        /// <summary>
        /// Same pattern, saving the returned zip under the Running Balance title.
        /// </summary>
        private void objQuanevo_getRunningBalanceDosFileCompleted(object sender, FenraTo.QueryDataProxy.getRunningBalanceDosFileCompletedEventArgs e)
        {
            this.ShowLoading(false);
            objQuanevo.getRunningBalanceDosFileCompleted -= new EventHandler<FenraTo.QueryDataProxy.getRunningBalanceDosFileCompletedEventArgs>(objQuanevo_getRunningBalanceDosFileCompleted);

            if (DeCompressor.ErrorHandle(e.Error))
                if (e.Result != null)
                {
                    CreateFile(e.Result.ZipName, e.Result.ZipStream, "Running Balance");
                }
        }

        /// <summary>
        /// The control is closed, loading stopped, the handler detached and Print re-enabled before
        /// the error check. This puts the screen back into a usable state whether or not the call
        /// failed.
        /// </summary>
        private void objReport_GetUltimateReportNameCompleted(object sender, GetUltimateReportNameCompletedEventArgs e)
        {
            this.Close();
            this.ShowLoading(false);
            objReport.GetUltimateReportNameCompleted -= new EventHandler<GetUltimateReportNameCompletedEventArgs>(objReport_GetUltimateReportNameCompleted);
            navCrud.EnableButton(ButtonType.Print);

            if (DeCompressor.ErrorHandle(e.Error))
            {
                
                string lcRptName = e.Result;
                if (!string.IsNullOrWhiteSpace(lcRptName))
                {
                    // The server returns a bare report name, so ".xml" is added for the download.
                    // After unzipping, the file named after the zip (with ".xml" replaced by
                    // ".zip") is moved to "<name>.xml" in the download folder.
                    clsZipFile _files = objReport.DownloadFile(lcRptName + ".xml");
                    if (_files != null)
                    {
                        DeCompressor.UnZipFile(_files, ".xml");
                        System.IO.File.Move(bllBase.getDownloadPath() + _files.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + lcRptName + ".xml");
                    }
                }

                // The report is built even when the name was blank or the download returned null;
                // only the file step is skipped.
                FenraTo.Web.Reports.QueryData.ClientwiseDetails.GlobalReports.UltimateStatusDeliveryRpt Rptobj = new FenraTo.Web.Reports.QueryData.ClientwiseDetails.GlobalReports.UltimateStatusDeliveryRpt();

                Rptobj.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
                Rptobj.Parameters["FinYear"].Value = CurrentCompany.FinancialYear;
                Rptobj.Parameters["Address1"].Value = CurrentCompany.address1.Trim();
                Rptobj.Parameters["Address2"].Value = CurrentCompany.address2.Trim();
                // POADate is sent as day/month/year text, for example 05/03/2024 for 5 March 2024.
                Rptobj.Parameters["TxnDate"].Value = _objUltimateStatusDeliveryCriteria.POADate.ToString("dd/MM/yyyy");

                // OpCriteria 0 means product level; any other value is shown as group level.
                if (_objUltimateStatusDeliveryCriteria.OpCriteria == 0)
                    Rptobj.Parameters["OutputCriteria"].Value = "Product Level";
                else
                    Rptobj.Parameters["OutputCriteria"].Value = "Group Level";

                Rptobj.Parameters["FirmSelected"].Value = _objUltimateStatusDeliveryCriteria.FirmNumber;

                // The whole criteria object is serialized and Base64-encoded so it travels as a
                // single string report parameter.
                byte[] CriteriaStream = Server.Serialize(_objUltimateStatusDeliveryCriteria);
                Rptobj.Parameters["CustomeParameter"].Value = Convert.ToBase64String(CriteriaStream);

                Rptobj.Parameters["FileName"].Value = lcRptName;
                // Onlymismatch 0 shows "No"; any other value shows "Yes".
                Rptobj.Parameters["OnlyMismatch"].Value = _objUltimateStatusDeliveryCriteria.Onlymismatch == 0 ? "No" : "Yes";

                new ReportModel(Rptobj, (BaseControl)_UltimateDeliveryStatus, null, true);
            }
        }

        private void objReport_GetTxnReportNameCompleted(object sender, GetTxnReportNameCompletedEventArgs e)
        {
            this.Close();
            this.ShowLoading(false);
            objReport.GetTxnReportNameCompleted -= new EventHandler<GetTxnReportNameCompletedEventArgs>(objReport_GetTxnReportNameCompleted);
            navCrud.EnableButton(ButtonType.Print);

            if (DeCompressor.ErrorHandle(e.Error))
            {

                // Path.GetFileName strips any folder from the name the server returns, so only the
                // file name is used for both the download and the local file.
                string lcRptName = System.IO.Path.GetFileName(e.Result);
                if (!string.IsNullOrWhiteSpace(lcRptName))
                {
                    clsZipFile _files = objReport.DownloadFile(lcRptName);
                    if (_files != null)
                    {
                        // The extracted file, named after the zip with ".txt" replaced by ".zip",
                        // is moved to the plain report name in the download folder.
                        DeCompressor.UnZipFile(_files, ".txt");
                        System.IO.File.Move(bllBase.getDownloadPath() + _files.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + lcRptName);
                    }
                }

                FenraTo.Web.Reports.QueryData.ClientwiseDetails.Transactions.TransactionReport Rptobj = new FenraTo.Web.Reports.QueryData.ClientwiseDetails.Transactions.TransactionReport();

                Rptobj.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
                Rptobj.Parameters["FinYear"].Value = CurrentCompany.FinancialYear;
                Rptobj.Parameters["Address1"].Value = CurrentCompany.address1.Trim();
                Rptobj.Parameters["Address2"].Value = CurrentCompany.address2.Trim();
                // The transaction date comes from the notional profit/loss criteria object, which
                // is also serialized below for the report.
                Rptobj.Parameters["TxnDate"].Value = _objNotionalPrfLossFilterCriteria.TransactionDate.ToString("dd/MM/yyyy");

                byte[] CriteriaStream = Server.Serialize(_objNotionalPrfLossFilterCriteria);
                Rptobj.Parameters["CustomeParameter"].Value = Convert.ToBase64String(CriteriaStream);

                // The local file name is passed so the report can find the downloaded text file.
                Rptobj.Parameters["FrontEndFileName"].Value = lcRptName;

                new ReportModel(Rptobj, (BaseControl)_TransactionsScreen, null, true);
            }
        }

    }
}

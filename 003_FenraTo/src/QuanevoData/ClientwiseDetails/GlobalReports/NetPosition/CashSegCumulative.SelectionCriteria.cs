/*
 * Turns the on-screen choices of the cash-segment report into filter fields and criteria codes,
 * then starts the asynchronous client-list load. SelectionCriteria reads the settlement range,
 * exchange, book type, product and firm controls into shared fields. It then writes a criteria
 * code (AngleSelection) and a client or scrip filter onto objClientListCriteria, chosen by the
 * OptionType string. SetDefaultValues adapts the lookup and navigator for the current OptionType
 * and binds a fresh criteria object with default dates as the layout's DataContext. GetClientList
 * picks a client-list code (ClientAngleSelection) and a sort column, then calls the data service
 * and waits for its completion event.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Media.Animation;
using AppControls;
using Model;

using System.Reflection;
using System.Globalization;
using FenraTo.LDErrorWriter;
using System.Windows.Controls;
using FenraTo.QueryDataProxy;
using DevExpress.XtraPrinting;
using DevExpress.XtraExport.Xmlsss;
using DevExpress.XtraPrintingLinks;
using DevExpress.XtraReports.UI;
namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    public partial class CashSegCumulative : BaseControl
    {


        #region Predefined Methods

        /// <summary>
        /// Gathers every filter for one report run into class fields and objClientListCriteria.
        /// OptionType chooses which book-type rules, filter format and criteria code apply. Any
        /// exception, such as non-numeric settlement text or a failed cast, is logged, and the
        /// steps after the failing one are skipped. Fields not yet reached then keep their values
        /// from the previous run.
        /// </summary>
        private void SelectionCriteria(string OptionType = "")
        {
            try
            {
                // Controls are re-enabled first, so later runs start from an enabled form.
                EnableControls(true);
                // int.Parse throws on empty or non-numeric spinner text. The catch below handles
                // it, and nothing after this line runs.
                lnSettlementfrom = int.Parse(spnSettlement.Text);
                lnSettlementto = int.Parse(spnSettleTo.Text);
                // The Visibility enum is compared through its name. The four summary labels are
                // blanked only while that summary group is collapsed.
                if (lgroupCrocin.Visibility.ToString() == "Collapsed")
                {
                    txtMktValue.Content = string.Empty;
                    txtNetDrCr.Content = string.Empty;
                    txtOnlyLoss.Content = string.Empty;
                    txtProftLoss.Content = string.Empty;
                }
                int lnRows;
                // Selecting every exchange is sent as "entire exchange" (flag 1 with an empty
                // code), not as a list of codes. With 5 exchanges and 5 selected, tnEntireExchange
                // is 1; with 3 of 5 selected, the combo's display text becomes the exchange
                // filter.
                if (cbcExchange.ItemsSource != null || OptionType.Equals("ClientWise226"))
                {
                    // Assumes ItemsSource holds an IList of getExchangemaster; any other source
                    // type makes the cast throw into the catch.
                    lnRows = ((System.Collections.Generic.IList<Model.getExchangemaster>)cbcExchange.ItemsSource).Count;
                    if (lnRows == cbcExchange.SelectedItems.Count)
                    {
                        tnEntireExchange = 1;
                        tcExchangeCode = string.Empty;
                    }
                    else
                    {
                        tnEntireExchange = 0;
                        tcExchangeCode = cbcExchange.Text;
                    }
                }
                else
                {
                    // With no exchange list loaded, and outside ClientWise226, all exchanges are
                    // used.
                    tnEntireExchange = 1;
                    tcExchangeCode = string.Empty;
                }
                // Because && binds tighter than ||, the ItemsSource check applies only together
                // with ClientWise226. Every other listed option enters this branch even with no
                // book-type list, so the count below checks ItemsSource again.
                if (cbcBookType.ItemsSource != null && OptionType.Equals("ClientWise226") || OptionType.Equals("Sglobal290") || OptionType.Equals("alcader1375") || OptionType.Equals("Cglobal229") || OptionType.Equals("glnocade237") || OptionType.Equals("PersonalAd2764")
                    || OptionType.Equals("PersonalAd2770") || OptionType.Equals("Famgobnet2742") || OptionType.Equals("glnocade235") || OptionType == "glnocade1575" || OptionType == "glnocade1577" || OptionType.Equals("Famgobnet383") || OptionType.Equals("glnocade1315"))
                {
                    // With no list, the count is 0. It then matches the selection only when the
                    // selection is also empty.
                    var tlookuplist = cbcBookType.ItemsSource != null ? ((System.Collections.Generic.IList<Booktype>)cbcBookType.ItemsSource).Count : 0;
                    // All book types selected is sent as flag 1 with an empty filter, the same
                    // convention as the exchange filter.
                    if (cbcBookType.SelectedItems != null && tlookuplist == cbcBookType.SelectedItems.Count)
                    {
                        tnBookType = 1;
                        tcBookType = string.Empty;
                    }
                    else
                    {
                        tnBookType = 0;
                        BookTypeSelected = string.Empty;
                        BookTypeName = string.Empty;
                        lcBooktypeSel = string.Empty;
                        // Each selected GroupCode is followed by a comma. Selecting codes A and B
                        // builds "A,B,", and the trailing comma is trimmed next to give "A,B".
                        for (int i = 0; i <= cbcBookType.SelectedItems.Count - 1; i++)
                        {
                            var gc = ((Booktype)
                                        cbcBookType.SelectedItems[i]).GroupCode;
                            BookTypeSelected = BookTypeSelected + gc + ",";
                        }
                        // The length check prevents Substring(0, -1) when nothing is selected; in
                        // that case the filter stays empty.
                        if (BookTypeSelected.Length > 0)
                        {
                            lcBooktypeSel = BookTypeSelected.Substring(0, BookTypeSelected.Length - 1);
                        }
                        tcBookType = lcBooktypeSel;
                    }
                }
                else
                {
                    // Options outside the list above always use all book types.
                    tnBookType = 1;
                    tcBookType = string.Empty;
                }
                if (cboProduct.ItemsSource != null)
                {
                    int cboproducts = ((System.Collections.Generic.IList<Model.GetProductMaster>)this.cboProduct.ItemsSource).Count;

                    // When every product is selected, the product filter is left empty rather than
                    // listing every code.
                    if (cboproducts == cboProduct.SelectedItems.Count)
                        tcProductfilter = string.Empty;
                    else
                    {
                        SelectedText = string.Empty;
                        lcProductSel = string.Empty;
                        // Product codes are joined the same way as book types. Codes 10 and 20
                        // give "10,20," and then "10,20".
                        for (int i = 0; i <= cboProduct.SelectedItems.Count - 1; i++)
                        {
                            var gc = ((GetProductMaster)
                                        cboProduct.SelectedItems[i]).NPRODUCTCODE;
                            SelectedText = SelectedText + gc + ",";
                        }
                        if (SelectedText.Length > 0) lcProductSel = SelectedText.Substring(0, SelectedText.Length - 1);
                        tcProductfilter = lcProductSel;
                    }
                }
                else
                {
                    tcProductfilter = string.Empty;
                }

                // tnIgnoreFirmnumber is 0 only when the firm combo shows the current company's
                // firm number; any other text gives 1. GetClientList repeats the same check.
                if (cbcFirm.Text == CurrentCompany.Firmnumber)
                    tnIgnoreFirmnumber = 0;
                else
                    tnIgnoreFirmnumber = 1;

                tcFirmFilter = cbcFirm.Text;

                // The criteria object and the client-list load are created only when none exists
                // yet. When SetDefaultValues has already bound an object, this block is skipped
                // and no new service call starts from here.
                if (objClientListCriteria == null)
                {
                    objClientListCriteria = new CashSegmentClientEntitySC();
                    GetClientList(OptionType);
                }

                // Each case sets the criteria code that selects the report variant and copies the
                // chosen account code into one filter field. OptionType values that match no case
                // leave the filters and code unchanged.
                switch (OptionType)
                {
                    // The scrip reports put the chosen code into tcScripFilter instead of
                    // _ClientFilter.
                    case "scnofo281":
                    case "Scgcade276":
                    case "scnofo283":
                        tcScripFilter = objClientListCriteria.OOWNCODE;
                        if (OptionType == "scnofo283")
                        {
                            objClientListCriteria.AngleSelection = 16;
                        }
                        else
                        {
                            objClientListCriteria.AngleSelection = 3;
                        }
                        break;
                    case "scnofo285":
                        tcScripFilter = objClientListCriteria.OOWNCODE;
                        // The first method entry (index 0) selects code 10. Any other index
                        // selects 80.
                        if (cbcMethod.SelectedIndex == 0)
                        {
                            objClientListCriteria.AngleSelection = 10;
                        }
                        else
                        {
                            objClientListCriteria.AngleSelection = 80;
                        }
                        break;

                    // The code is chosen by cost-calculation index: 3 gives 4000, 4 gives 70, 5
                    // gives 7000, and any other index gives 40.
                    case "scnofo2485":
                        _ClientFilter = objClientListCriteria.OOWNCODE;
                        if (cbcCostCalc.SelectedIndex == 3)
                        {
                            objClientListCriteria.AngleSelection = 4000;
                        }
                        else if (cbcCostCalc.SelectedIndex == 4)
                        {
                            objClientListCriteria.AngleSelection = 70;
                        }
                        else if (cbcCostCalc.SelectedIndex == 5)
                        {
                            objClientListCriteria.AngleSelection = 7000;
                        }
                        else
                        {
                            objClientListCriteria.AngleSelection = 40;
                        }
                        break;
                    // The cost-calculation index picks 93 for 2, 98 for 4 and 500 for 3. Any other
                    // index falls back to 5.
                    case "scnofo2483":
                        _ClientFilter = objClientListCriteria.OOWNCODE;
                        if (cbcCostCalc.SelectedIndex == 2)
                        {
                            objClientListCriteria.AngleSelection = 93;
                        }
                        else if (cbcCostCalc.SelectedIndex == 4)
                        {
                            objClientListCriteria.AngleSelection = 98;
                        }
                        else if (cbcCostCalc.SelectedIndex == 3)
                        {
                            objClientListCriteria.AngleSelection = 500;
                        }
                        else
                        {
                            objClientListCriteria.AngleSelection = 5;
                        }
                        break;
                    case "glnocade235":
                    case "Famgobnet383":
                    case "glnocade237":
                    case "PersonalAd2764":
                    case "PersonalAd2770":
                    case "Famgobnet2742":
                    case "Cglobal229":
                    case "GlobalRepo184":
                    case "glnocade1315":
                    case "PersonalAd2566":
                    case "Cglobal255":
                    case "Sglobal1006":
                    case "glnocade1338":
                    case "alcader251":
                    case "alcader1375":
                    case "alcader253":
                    case "Sglobal290":
                    case "gltrcader1334":
                    case "gltrcader1336":
                    case "glnocade1575":
                    case "glnocade1577":
                        // Most options here build the client filter as "code,branch;". Code C01
                        // with branch B1 gives "C01,B1;". Sglobal290, GlobalRepo184 and
                        // Sglobal1006 pass the bare code instead.
                        if (OptionType == "glnocade237" || OptionType == "PersonalAd2764" || OptionType == "PersonalAd2770")
                        {
                            _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                            objClientListCriteria.AngleSelection = 15;
                        }
                        else if (OptionType == "Famgobnet2742")
                        {
                            _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                            objClientListCriteria.AngleSelection = 75;
                        }
                        else if (OptionType == "alcader251")
                        {
                            _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                            objClientListCriteria.AngleSelection = 2;
                        }
                        else if (OptionType == "alcader253")
                        {
                            _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                            objClientListCriteria.AngleSelection = 16;
                        }
                        else if (OptionType == "alcader1375")
                        {
                            _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                            objClientListCriteria.AngleSelection = 6;
                        }
                        else if (OptionType == "Sglobal290")
                        {
                            _ClientFilter = objClientListCriteria.OOWNCODE;
                            objClientListCriteria.AngleSelection = 5;
                        }
                        else if (OptionType == "glnocade1315")
                        {
                            _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                            // Cost-calculation indexes 2, 4 and 3 map to 92, 97 and 200; any other
                            // index gives 2.
                            if (cbcCostCalc.SelectedIndex == 2)
                                objClientListCriteria.AngleSelection = 92;
                            else if (cbcCostCalc.SelectedIndex == 4)
                                objClientListCriteria.AngleSelection = 97;
                            else if (cbcCostCalc.SelectedIndex == 3)
                                objClientListCriteria.AngleSelection = 200;
                            else
                                objClientListCriteria.AngleSelection = 2;
                        }
                        else if (OptionType == "PersonalAd2566")
                        {
                            _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                            objClientListCriteria.AngleSelection = 1001;
                        }
                        else if (OptionType == "GlobalRepo184")
                        {
                            _ClientFilter = objClientListCriteria.OOWNCODE;
                            objClientListCriteria.AngleSelection = 2;
                        }
                        else if (OptionType == "glnocade1338")
                        {
                            _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                            // Index 1 gives 7, 2 gives 400, 3 gives 700, and anything else gives
                            // 4.
                            if (cbcCostCalc.SelectedIndex == 1)
                                objClientListCriteria.AngleSelection = 7;
                            else if (cbcCostCalc.SelectedIndex == 2)
                                objClientListCriteria.AngleSelection = 400;
                            else if (cbcCostCalc.SelectedIndex == 3)
                                objClientListCriteria.AngleSelection = 700;
                            else
                                objClientListCriteria.AngleSelection = 4;
                        }
                        else if (OptionType == "gltrcader1334")
                        {
                            _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                            // The code is first set from whether the selection text includes
                            // charges (100 or 1). When the FIFO box is checked, it is then
                            // overwritten with 600 or 6.
                            if (cboselection.Text.Contains("Include Charges"))
                                objClientListCriteria.AngleSelection = 100;
                            else objClientListCriteria.AngleSelection = 1;
                            if (chkFifoliFO.IsChecked.Value)
                            {
                                if (cboselection.Text.Contains("Include Charges"))
                                    objClientListCriteria.AngleSelection = 600;
                                else objClientListCriteria.AngleSelection = 6;
                            }
                        }
                        else if (OptionType == "gltrcader1336")
                        {
                            _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                            // Only an explicit false gives 3; a checked or indeterminate (null)
                            // box gives 300.
                            objClientListCriteria.AngleSelection = chkpickup.IsChecked == false ? 3 : 300;
                        }
                        else if (OptionType == "Sglobal1006")
                        {
                            _ClientFilter = objClientListCriteria.OOWNCODE;
                            objClientListCriteria.AngleSelection = 2;
                        }
                        else if (OptionType == "Famgobnet383")
                        {
                            _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                            objClientListCriteria.AngleSelection = 61;
                        }
                        else
                        {
                            // The options left for this branch are glnocade235, Cglobal229,
                            // Cglobal255, glnocade1575 and glnocade1577. The "Normal Terminal"
                            // method always sets code 11. Otherwise the filter and code are set
                            // only while ClientFilterAlredyAssigned is false, and are left
                            // unchanged when it is true.
                            if (cbcMethod.Text.Equals("Normal Terminal"))
                            {
                                _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                                objClientListCriteria.AngleSelection = 11;
                            }
                            else if (!ClientFilterAlredyAssigned)
                            {
                                _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                                // In the default path, glnocade1575 uses 40, glnocade1577 uses 41,
                                // and the remaining options use 1.
                                if (OptionType == "glnocade1575")
                                    objClientListCriteria.AngleSelection = 40;
                                else if (OptionType == "glnocade1577")
                                    objClientListCriteria.AngleSelection = 41;
                                else
                                    objClientListCriteria.AngleSelection = 1;
                            }
                        }
                        break;
                    case "ShortTermL2559":
                        _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                        // Two text tests on the selection combo choose among four codes. Charges
                        // with consolidation gives 950, charges alone 900, consolidation alone 95,
                        // and neither 9.
                        if (cboselection.Text.Contains("Include Charges"))
                        {
                            CashSegmentClientEntitySC x = objClientListCriteria;
                            if (cboselection.Text.Contains("Consolidate Trades")) x.AngleSelection = 950;
                            else x.AngleSelection = 900;
                        }
                        else
                            objClientListCriteria.AngleSelection = cboselection.Text.Contains("Consolidate Trades") ? 95 : 9;
                        break;
                    case "ShortTermL2561":
                        _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                        // Including charges selects 910; otherwise 91.
                        if (cboselection.Text.Contains("Include Charges")) objClientListCriteria.AngleSelection = 910;
                        else objClientListCriteria.AngleSelection = 91;
                        break;
                    case "stglnopos2463":
                    case "stglnopos2465":
                        // These options send the code followed by a comma, with no branch part and
                        // no closing semicolon.
                        _ClientFilter = objClientListCriteria.OOWNCODE + ",";
                        if (OptionType == "stglnopos2465") objClientListCriteria.AngleSelection = 5015;
                        else objClientListCriteria.AngleSelection = 5001;
                        break;
                    case "glnocade1453":
                        _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                        // Method index 0 gives 32; any other index gives 82.
                        if (cbcMethod.SelectedIndex == 0) objClientListCriteria.AngleSelection = 32;
                        else objClientListCriteria.AngleSelection = 82;
                        break;
                    case "Famgobnet385":
                        _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                        // Only method index 0 sets a code (90). Other indexes keep whatever
                        // AngleSelection the object already holds.
                        if (cbcMethod.SelectedIndex == 0)
                            objClientListCriteria.AngleSelection = 90;
                        break;
                    case "glnocade239":
                        _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                        // Method indexes 0 to 3 map to 42, 20, 43 and 21. Any other index leaves
                        // the previous code in place.
                        if (cbcMethod.SelectedIndex == 0)
                            objClientListCriteria.AngleSelection = 42;
                        if (cbcMethod.SelectedIndex == 1)
                            objClientListCriteria.AngleSelection = 20;
                        if (cbcMethod.SelectedIndex == 2)
                            objClientListCriteria.AngleSelection = 43;
                        if (cbcMethod.SelectedIndex == 3)
                            objClientListCriteria.AngleSelection = 21;
                        break;
                    case "glnocade2936":
                        _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                        objClientListCriteria.AngleSelection = 23;
                        break;
                    case "glnocade2594":
                        _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                        objClientListCriteria.AngleSelection = 1;
                        break;
                    case "stglnopos2467":
                        _ClientFilter = objClientListCriteria.OOWNCODE + ",";
                        // Method index 0 gives 5032; any other index gives 5020.
                        if (cbcMethod.SelectedIndex == 0)
                            objClientListCriteria.AngleSelection = 5032;
                        else
                            objClientListCriteria.AngleSelection = 5020;
                        break;
                    case "SubBrokerW431":
                        // The sub-broker report passes the bare code as the client filter.
                        objClientListCriteria.AngleSelection = 4;
                        _ClientFilter = objClientListCriteria.OOWNCODE;
                        break;
                    case "glnocade1498":
                        _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                        objClientListCriteria.AngleSelection = 34;
                        break;
                    case "ArbitrageO1251":
                        _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                        objClientListCriteria.AngleSelection = 26;
                        break;
                    case "ArbitrageO1253":
                        _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                        // Method index 0 gives 25; any other index gives 20.
                        if (cbcMethod.SelectedIndex == 0)
                            objClientListCriteria.AngleSelection = 25;
                        else
                            objClientListCriteria.AngleSelection = 20;
                        break;
                    case "ArbitrageO1672":
                        _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                        objClientListCriteria.AngleSelection = 44;
                        break;
                    case "glnocade241":
                        _ClientFilter = objClientListCriteria.OOWNCODE + "," + objClientListCriteria.BrCode + ";";
                        objClientListCriteria.AngleSelection = 35;
                        break;
                    case "scnofo287":
                        // Like the other scrip reports, this fills tcScripFilter rather than the
                        // client filter.
                        tcScripFilter = objClientListCriteria.OOWNCODE;
                        objClientListCriteria.AngleSelection = 45;
                        break;
                    // ClientWise226 sets only the criteria code; no client or scrip filter is
                    // written here.
                    case "ClientWise226":
                        objClientListCriteria.AngleSelection = 4;
                        break;
                }


            }
            catch (Exception ex)
            {
                // Failures are logged with message, stack trace and method name, and are not
                // rethrown. The caller carries on with whatever fields were set before the
                // failure.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,
                                              ex.StackTrace,
                                              MethodInfo.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Sets up the account lookup, navigator buttons and visible sections for the current
        /// OptionType. It then replaces objClientListCriteria with a new object that is also the
        /// layout's DataContext, so bound controls show its default dates. Because the object is no
        /// longer null afterwards, SelectionCriteria will not call GetClientList on its own.
        /// </summary>
        private void SetDefaultValues()
        {

            // For scrip reports the lookup is relabelled to scrip code and name, given the scrip
            // template and a 400-wide popup, and browsing is turned off.
            if (OptionType == "scnofo281" || OptionType == "Scgcade276" || OptionType == "scnofo283" || OptionType == "scnofo285" || OptionType == "scnofo2485" || OptionType == "scnofo287" || OptionType == "scnofo2483")
            {
                labelAccCode.Label = "Scrip Code";
                txtAccName.NullText = "Scrip Name";
                leAccCode.ShowTemplate = MyLookUp.TemplateList.ScripNameTemplate;
                leAccCode.PopupMaxWidth = 400;
                navCrud.ShowBrowseData = false;
                navCrud.EnableButton(ButtonType.Browse, false);
            }
            else if (OptionType == "GlobalRepo184" || OptionType == "Cglobal229")
            {
                navCrud.ShowBrowseData = false;
                navCrud.EnableButton(ButtonType.Browse, false);
            }
            else if (OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "glnocade1577" || OptionType == "Famgobnet383" || OptionType == "glnocade1453" ||
                OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "Famgobnet385" || OptionType == "glnocade2594"
                || OptionType == "glnocade237" || OptionType == "PersonalAd2764" || OptionType == "PersonalAd2770" || OptionType == "Famgobnet2742" || OptionType == "glnocade1315" || OptionType == "PersonalAd2566"
                || OptionType == "stglnopos2463" || OptionType == "stglnopos2465" || OptionType == "stglnopos2467"
                || OptionType == "Cglobal255"
                || OptionType == "Sglobal1006" || OptionType == "glnocade1338" || OptionType == "alcader251"
                || OptionType == "alcader1375" || OptionType == "alcader253" || OptionType == "Sglobal290"
                || OptionType == "gltrcader1334" || OptionType == "gltrcader1336"
                || OptionType == "ArbitrageO1251" || OptionType == "ArbitrageO1253"
                )
            {
                // Within this group only Sglobal1006 and Sglobal290 switch the lookup to scrip
                // labels; all others keep the account labels but share the 750-wide popup.
                if (OptionType == "Sglobal1006" || OptionType == "Sglobal290")
                {
                    labelAccCode.Label = "Scrip Code";
                    txtAccName.NullText = "Scrip Name";
                    leAccCode.ShowTemplate = MyLookUp.TemplateList.ScripNameTemplate;
                }
                leAccCode.PopupMaxWidth = 750;
                // The Browse button is disabled for this group except the seven options listed
                // here, which keep its current state.
                if (OptionType != "glnocade1338" && OptionType != "alcader251" &&
                    OptionType != "alcader1375" && OptionType != "alcader253" && OptionType != "Sglobal290" && OptionType != "glnocade1315" && OptionType != "PersonalAd2566")
                {
                    navCrud.EnableButton(ButtonType.Browse, false);
                }
                if (OptionType.Equals("alcader251") || OptionType.Equals("alcader253") ||
                    OptionType.Equals("alcader1375") || OptionType.Equals("Sglobal290"))
                {
                    // The alcader variants and Sglobal290 hide the pickup, product and market-date
                    // sections.
                    lytpickup.Visibility = lytProd.Visibility = lblMktDate.Visibility = Visibility.Collapsed;
                }
            }
            else if (OptionType.Equals("ClientWise226") || OptionType.Equals("StockExcha181"))
            {
                navCrud.ShowBrowseData = true;
            }

            // The sub-broker report hides extra sections, enables Print, and collapses the summary
            // group. As a result, SelectionCriteria blanks its summary labels for this report.
            if (OptionType == "SubBrokerW431")
            {
                navCrud.ShowBrowseData = false;
                navCrud.EnableButton(ButtonType.Browse, false);
                layoutGroup6.Header = "Remissiers Details";
                lytpickup.Visibility = lblMktDate.Visibility = Visibility.Collapsed;
                navCrud.EnableButton(ButtonType.Print, true);
                lgroupCrocin.Visibility = Visibility.Collapsed;
                // The sub-broker criteria use the company's Startdate and Enddate, parsed as
                // two-digit day, two-digit month and four-digit year with the en-GB culture. No
                // MktDate is set. ParseExact throws on text in any other layout.
                LayoutRoot.DataContext = objClientListCriteria = new CashSegmentClientEntitySC()
                {
                    StartDate = DateTime.ParseExact(
                        CurrentCompany.Startdate, "dd/MM/yyyy",
                        new CultureInfo("en-GB")),
                    EndDate = DateTime.ParseExact(
                        CurrentCompany.Enddate, "dd/MM/yyyy",
                        new CultureInfo("en-GB"))
                };
            }
            else
            {
                // Browse data is turned on for every option outside this list. gltrcader1334 and
                // gltrcader1336 turn it off, and the other listed options keep the value set
                // earlier in this method.
                if (OptionType != "glnocade1338" && OptionType != "alcader251" &&
                    OptionType != "alcader253" && OptionType != "alcader1375" && OptionType != "Sglobal290" && OptionType != "ClientWise226" && OptionType != "StockExcha181" && OptionType != "gltrcader1334" && OptionType != "gltrcader1336")
                    navCrud.ShowBrowseData = true;
                else if (OptionType == "gltrcader1334" || OptionType == "gltrcader1336")
                    navCrud.ShowBrowseData = false;
                // glnocade1315 and scnofo2483 default to the financial-year start and end. Every
                // other option uses the global dates, and the market date is the current local
                // time.
                LayoutRoot.DataContext = objClientListCriteria = new CashSegmentClientEntitySC()
                {
                    StartDate = (OptionType == "glnocade1315" || OptionType == "scnofo2483") ? DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB")) : DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new CultureInfo("en-GB")),
                    EndDate = (OptionType == "glnocade1315" || OptionType == "scnofo2483") ? DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB")) : DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new CultureInfo("en-GB")),
                    MktDate = DateTime.Now
                };
            }
        }


        /// <summary>
        /// Chooses a client-list code on objClientListCriteria by OptionType and starts an
        /// asynchronous fetch. Results come back through objClient_getCashSegClientListCompleted.
        /// objClientListCriteria must already exist when this runs. Options that match no branch
        /// keep whatever ClientAngleSelection the object already holds.
        /// </summary>
        private void GetClientList(string OptioType = "")
        {
            // The loading flag is raised before the request is sent.
            if (!IsLoading) IsLoading = true;
            // This group of options selects client-list code 18; the branches below assign the
            // other codes.
            if (OptionType == "glnocade235" || OptionType == "glnocade237" || OptionType == "PersonalAd2764" || OptionType == "PersonalAd2770" || OptionType == "PersonalAd2879" || 
                OptionType == "glnocade1315" || OptionType == "alcader251" || OptionType == "alcader1375" || OptionType == "PersonalAd2566"
                || OptionType == "gltrcader1334" || OptionType == "ShortTermL2559" || OptionType == "ShortTermL2561" || OptionType == "ArbitrageO1251")
                objClientListCriteria.ClientAngleSelection = 18;
            else if (OptionType == "glnocade1575" || OptionType == "glnocade1577")
                objClientListCriteria.ClientAngleSelection = 28;
            else if (OptionType == "Sglobal290")
                objClientListCriteria.ClientAngleSelection = 19;
            else if (OptionType == "stglnopos2463" || OptionType == "stglnopos2465")
                objClientListCriteria.ClientAngleSelection = 5018;
            else
            {
                // The scrip reports scnofo281, scnofo283, scnofo2483 and scnofo287 use 19, the
                // same code as Sglobal290.
                if (OptionType == "scnofo281" || OptionType == "scnofo283" ||
                OptionType == "scnofo2483" || OptionType == "scnofo287") objClientListCriteria.ClientAngleSelection = 19;
                else
                {
                    if (OptionType == "SubBrokerW431") objClientListCriteria.ClientAngleSelection = 4;
                    else
                    {
                        // Several codes are shared: 20 by Cglobal229, Cglobal255, ClientWise226
                        // and glnocade241, and 21 by Sglobal1006 and Scgcade276. 5020 is used by
                        // GlobalRepo184 and StockExcha181.
                        if (OptionType == "Cglobal229" || OptionType == "Cglobal255" || OptionType == "ClientWise226")
                            objClientListCriteria.ClientAngleSelection = 20;
                        else if (OptionType == "Sglobal1006")
                            objClientListCriteria.ClientAngleSelection = 21;
                        else if (OptionType == "GlobalRepo184" || OptionType == "StockExcha181")
                            objClientListCriteria.ClientAngleSelection = 5020;
                        else if (OptionType == "Scgcade276")
                            objClientListCriteria.ClientAngleSelection = 21;
                        else if (OptionType == "glnocade1338" || OptionType == "glnocade239" ||
                                 OptionType == "glnocade2936" ||
                                 OptionType == "gltrcader1336" || OptionType == "glnocade1453" || OptionType == "glnocade1498" || OptionType == "ArbitrageO1253" || OptionType == "ArbitrageO1672"
                                 || OptionType == "alcader253" || OptionType == "glnocade2594")
                            objClientListCriteria.ClientAngleSelection = 22;
                        else if (OptionType == "stglnopos2467")
                            objClientListCriteria.ClientAngleSelection = 5022;
                        else if (OptionType == "scnofo285" || OptionType == "scnofo2485")
                            objClientListCriteria.ClientAngleSelection = 23;
                        else if (OptionType == "glnocade241")
                            objClientListCriteria.ClientAngleSelection = 20;
                        else if (OptionType == "Famgobnet383" || OptionType == "Famgobnet2742" || OptionType == "Famgobnet385")
                            objClientListCriteria.ClientAngleSelection = 38;
                    }
                }
            }

            // The firm flag and firm filter are worked out again here because the request below
            // sends tcFirmFilter.
            if (cbcFirm.Text == CurrentCompany.Firmnumber)
                tnIgnoreFirmnumber = 0;
            else
                tnIgnoreFirmnumber = 1;

            tcFirmFilter = cbcFirm.Text;
            // A new service client is created on every call, and the completion handler is
            // attached to that new instance.
            objClient = ServiceFactory.CreateQuanevoDataClient();
            string sortcode = string.Empty;
            // Only glnocade1338 sends a sort column. Alphabetical gives FIBSACCT, Codewise gives
            // OOWNCODE, Branch-Alphabetical gives BRCODE, and any other text gives an empty
            // string.
            if (OptionType.Equals("glnocade1338"))
            {
                sortcode = cbcSorting.Text.Equals("Alphabetical") ? "FIBSACCT" : (cbcSorting.Text.Equals("Codewise") ? "OOWNCODE" : (cbcSorting.Text.Equals("Branch-Alphabetical") ? "BRCODE" : ""));
            }
            // The handler must be attached before the Async call starts, so the completion event
            // has a subscriber.
            objClient.getCashSegClientListCompleted += new EventHandler<getCashSegClientListCompletedEventArgs>(objClient_getCashSegClientListCompleted);
            // Sends the client-list code, sort column, an empty string, the firm filter and "Ok".
            // The call returns at once, and the list arrives later in the completed handler.
            objClient.getCashSegClientListAsync(objClientListCriteria.ClientAngleSelection, sortcode, "", tcFirmFilter, "Ok");
        }

        #endregion

    }
}

/*
 * Marks mismatched values in the grid grbsealloc by attaching DevExpress conditional formats that
 * paint a cell's text red whenever a per-row flag field holds 'N'. The code never compares any
 * values itself. It only reads flag fields such as cPanMatched, so whether a cell turns red
 * depends entirely on what the bound rows carry in those flags. Most compared values appear as two
 * columns, a plain one and one with a Ucc prefix. Both columns of a pair are tied to the same
 * flag, so the two sides of a disagreement light up together.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Forms;
using AppControls;
using DevExpress.Data;
using DevExpress.Mvvm.Native;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core.ConditionalFormatting;
using DevExpress.Xpf.Grid;
using System.Windows.Threading;
using static FenraTo.GeneralUtilities.AddonUtilities_I.NSEBooktypetransfer;

namespace FenraTo.GeneralUtilities.AddonUtilities_I
{
    /// <summary>
    /// Interaction logic for NSEBooktypetransfer.xaml
    /// </summary>
    public partial class NSEBooktypetransfer : BaseControl, IBaseControl
    {
        #region Validation
        /// <summary>
        /// Appends rules to grbsealloc.FormatConditions and clears nothing first, so each call adds
        /// another set of entries on top of any already registered. Every rule here sets ApplyToRow
        /// = false, so only the named column's cell is recoloured and the rest of the row keeps its
        /// normal look.
        /// </summary>
        private void AssignColor()
        {
            // Expression uses DevExpress criteria syntax: the bracketed name is a row field and
            // 'N' is a string literal. A row with nPincodeMatched = 'N' gets a red nPincode cell,
            // while 'Y', null or any other value leaves the default foreground.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "nPincode",
                Expression = "[nPincodeMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Reuses nPincodeMatched for the Ucc-side pincode, so one flag drives both columns.
            // For example, a row whose flag is 'N' shows nPincode and nUccPincode in red at the
            // same time.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "nUccPincode",
                Expression = "[nPincodeMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Starts the PAN pair: cUCCPanno here and cPannumber below both test cPanMatched.
            // FieldName picks the cell to colour, while the expression picks the flag that decides
            // it.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "cUCCPanno",
                Expression = "[cPanMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Second half of the PAN pair, driven by the same cPanMatched flag as cUCCPanno.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "cPannumber",
                Expression = "[cPanMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Address pair keyed to cAddressmatched, written as it appears here. A row with that
            // flag at 'N' turns both CUccAddress and cAddress red.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "CUccAddress",
                Expression = "[cAddressmatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "cAddress",
                Expression = "[cAddressmatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Mobile pair: CMobile and CUccMobile both follow CMobileMatched.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "CMobile",
                Expression = "[CMobileMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "CUccMobile",
                Expression = "[CMobileMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "nPincode",
                Expression = "[nPincodeMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Email pair: cEmail and cUccEmail turn red together when cEmailMatched is 'N'.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "cEmail",
                Expression = "[cEmailMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "cUccEmail",
                Expression = "[cEmailMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Gross range pair, driven by nGrossRangeMatched. Only the foreground brush changes,
            // so the numbers still display with their usual formatting.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "nGrossRange",
                Expression = "[nGrossRangeMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "nUccGrossRange",
                Expression = "[nGrossRangeMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Net worth date pair keyed to dnetworthdateMatched. The two dates are not compared
            // here; the colour follows the flag alone, so a row with equal dates but a flag of 'N'
            // still shows red.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "dUccNetworthdate",
                Expression = "[dnetworthdateMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "dnetworthdate",
                Expression = "[dnetworthdateMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Net worth amount pair, driven by nNetWorthMatched and independent of the date flag
            // above. A row can therefore show a red amount with a normally coloured date, or the
            // reverse.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "nNetWorth",
                Expression = "[nNetWorthMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "nUccNetWorth",
                Expression = "[nNetWorthMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Client status pair: cCleintStatus and cUccCleintStatus share cCleintStatusMatched,
            // using the field names exactly as the rows supply them.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "cCleintStatus",
                Expression = "[cCleintStatusMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "cUccCleintStatus",
                Expression = "[cCleintStatusMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Telephone ISD rule keyed to nTelIsdMatched, colouring the nTelIsd cell.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "nTelIsd",
                Expression = "[nTelIsdMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "nTelIsd",
                Expression = "[nTelIsdMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Telephone STD pair: cTelStd and cUccTelStd both follow cTelStdMatched.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {

                FieldName = "cTelStd",
                Expression = "[cTelStdMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "cUccTelStd",
                Expression = "[cTelStdMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Telephone number pair keyed to cTelNoMatched. Each part of the phone number (ISD,
            // STD, number) has its own flag, so only the mismatched part is highlighted.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "cTelNo",
                Expression = "[cTelNoMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "cUccTelNo",
                Expression = "[cTelNoMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Office ISD pair: nOffcIsd and nUccOffcIsd share nOffcIsdMatched. The office phone
            // parts carry separate flags from the home telephone ones.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "nOffcIsd",
                Expression = "[nOffcIsdMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "nUccOffcIsd",
                Expression = "[nOffcIsdMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Office STD pair keyed to cOffcStdMatched.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "cOffcStd",
                Expression = "[cOffcStdMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "cUccOffcStd",
                Expression = "[cOffcStdMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Office telephone number pair keyed to cTelOfcMatched.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "cTelOfc",
                Expression = "[cTelOfcMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "cUccTelOfc",
                Expression = "[cTelOfcMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // Creation date pair: dCreateDate and dUccCreateDate both test dCreateDateMatched.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "dCreateDate",
                Expression = "[dCreateDateMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "dUccCreateDate",
                Expression = "[dCreateDateMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            // PAN status pair keyed to cPanStatusMatched, separate from cPanMatched above. A row
            // can match on PAN number yet still show a red status, or the reverse.
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "cPanStatus",
                Expression = "[cPanStatusMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
            grbsealloc.FormatConditions.Add(new FormatCondition()
            {
                FieldName = "cUccPanStatus",
                Expression = "[cPanStatusMatched] = 'N' ",
                ApplyToRow = false,
                Format = new Format { Foreground = System.Windows.Media.Brushes.Red }
            });
        }
        #endregion
    }
}

/*
 * Builds the columns of one of this control's report grids from parallel '|'-separated strings of
 * headers, column names, bound field names and widths, with one column per piece. Each piece
 * becomes a DevExpress GridColumn that reuses the class-level grdColumn field. A column whose
 * field name contains one of the listed date names gets a dd/MM/yyyy display format, and one
 * containing DMODDATE gets a date-and-time format. The column is then appended to the grid picked
 * by tcGridName, and that grid's view gets a fixed report code.
 */
using AppControls;
using System;
using Model;
using LD;
using System.Linq;

namespace FenraTo.MISReports
{
    public partial class AuditAcGeneralDtls : BaseControl
    {
        /// <summary>
        /// Every call appends columns to the chosen grid and never clears the ones already there,
        /// so calling it twice for the same grid gives each column twice. Example: headers
        /// "Code|Birth Date", field names "CCODE|DOLDDATEOFBIRTH", widths "80|100" and grid
        /// "GeneralI". If lcFieldName also has two pieces, this adds a plain 80-wide Code column
        /// and a 100-wide Birth Date column shown as dd/MM/yyyy to grdGeneralI.
        /// </summary>
        public void CreateGrid(string tcFieldHeader, string tcFieldName, string tcColName, string tcFieldWidth, string tcGridName)
        {
            // The loop count is the number of '|' pieces in the lcFieldName field, not in the
            // tcFieldName parameter. Every tc string must have at least that many pieces, because
            // GetValue(i) past the end of a split array throws IndexOutOfRangeException. An empty
            // lcFieldName still splits into one piece, so one column is built.
            for (int i = 0; i <= lcFieldName.Split('|').Length - 1; i++)
            {
                // grdColumn is shared class state. It gets a new instance on each pass, so each
                // grid holds its own column objects, and after the loop the field points at the
                // last column built.
                grdColumn = new DevExpress.Xpf.Grid.GridColumn();
                // The column's place in display order follows its position in the '|' lists, so
                // the pieces must be in the same order in every string.
                grdColumn.VisibleIndex = i;
                // The CheckedList filter popup lets the user filter by ticking the distinct values
                // in a column instead of typing a filter.
                grdColumn.FilterPopupMode = DevExpress.Xpf.Grid.FilterPopupMode.CheckedList;
                // Header, Name and FieldName are all taken at index i from their own strings.
                // FieldName must match a property or column of the grid's data source for the cell
                // to show data.
                grdColumn.Header = tcFieldHeader.Split('|').GetValue(i).ToString();
                grdColumn.Name = tcColName.Split('|').GetValue(i).ToString();
                grdColumn.FieldName = tcFieldName.Split('|').GetValue(i).ToString();
                grdColumn.Width = Convert.ToDouble(tcFieldWidth.Split('|').GetValue(i));

                // The match is a substring test, so a field name that only contains one of these
                // names also gets the date format. The test is case-sensitive. The two
                // REGISSUEDATE checks read their name from lcFieldName at index i, while all the
                // other checks read from tcFieldName.
                if (tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDPASSPORTISSUEDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWPASSPORTISSUEDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDDRIVELICISSUEDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWDRIVELICISSUEDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDREGDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWREGDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDVOTERIDISSUEDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWVOTERIDISSUEDATE")
                || lcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDREGISSUEDATE")
                || lcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWREGISSUEDATE")

                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDDRIVLICEXPIRYDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWDRIVLICEXPIRYDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDPASSPORTEXPIRYDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWPASSPORTEXPIRYDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDAGREEMENTDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWAGREEMENTDATE")

                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDDATEOFBIRTH")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWDATEOFBIRTH")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDCLOSUREDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWCLOSUREDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDAPPLICATIONDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWAPPLICATIONDATE")

                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDDOCIPVDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWDOCIPVDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDBUSINESSDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWBUSINESSDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDADDRESSPROOFREFIDDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWADDRESSPROOFREFIDDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDPERADDRESSPROOFREFIDDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWPERADDRESSPROOFREFIDDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDDATEOFREGISTRATION")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWDATEOFREGISTRATION")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDDATEOFSALEAGREEMENT")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWDATEOFSALEAGREEMENT")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDDATEOFMAINTENANCE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWDATEOFMAINTENANCE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDDATEOFPREMIUM")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWDATEOFPREMIUM")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDDATEOFBILL")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWDATEOFBILL")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDDATEOFELECBILL")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWDATEOFELECBILL")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDGASBILLDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWGASBILLDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDBANKSTATEMENTDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWBANKSTATEMENTDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDOTHERBILLDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWOTHERBILLDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDPOADATEFORFUNDS")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWPOADATEFORFUNDS")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDPOADATEFORSEC")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWPOADATEFORSEC")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDCRSDECLARATIONDT")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWCRSDECLARATIONDT")
               || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDPRFADDRESSPROOFDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWPRFADDRESSPROOFDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDADDRESSPROOFIDDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWADDRESSPROOFIDDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("OLDDSHCRSDECLARATIONDT")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("NEWDSHCRSDECLARATIONDT")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("OLDDTHCRSDECLARATIONDT")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("NEWDTHCRSDECLARATIONDT")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("OLDDDECLARATIONDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("NEWDDECLARATIONDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDOPENINGDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWOPENINGDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DOLDAUTHORIZATIONDATE")
                || tcFieldName.Split('|').GetValue(i).ToString().Contains("DNEWAUTHORIZATIONDATE"))
                {
                    // A new TextEditSettings replaces any editor settings on the column. The four
                    // assignments below then set the display format, use the mask as that format,
                    // and make DateTime.MinValue the null value, which displays as empty text.
                    grdColumn.EditSettings = new DevExpress.Xpf.Editors.Settings.TextEditSettings();

                    (grdColumn.EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).DisplayFormat = "dd/MM/yyyy";
                    (grdColumn.EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskUseAsDisplayFormat = true;
                    (grdColumn.EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).NullValue = DateTime.MinValue;
                    (grdColumn.EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).NullText = string.Empty;
                }
                else if (tcFieldName.Split('|').GetValue(i).ToString().Contains("DMODDATE"))
                {
                    // DMODDATE is checked only when no name in the long list matched. It gets a
                    // 12-hour time with seconds and an AM/PM marker after the date, for example
                    // 05/03/2021 02:07:09 PM. The null handling matches the date-only columns.
                    grdColumn.EditSettings = new DevExpress.Xpf.Editors.Settings.TextEditSettings();

                    (grdColumn.EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).DisplayFormat = "dd/MM/yyyy hh:mm:ss tt";
                    (grdColumn.EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).MaskUseAsDisplayFormat = true;
                    (grdColumn.EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).NullValue = DateTime.MinValue;
                    (grdColumn.EditSettings as DevExpress.Xpf.Editors.Settings.TextEditSettings).NullText = string.Empty;
                }

                // The grid is chosen by exact, case-sensitive comparison with fixed keys. If
                // tcGridName matches none of them, the column is still built but added to no grid,
                // and no report code is set.
                if (tcGridName == "GeneralI")
                {
                    grdGeneralI.Columns.Add(grdColumn);
                    // The report code is assigned again on every pass of the loop with the same
                    // value. It ties each grid view to a fixed code, 909 to 918 in order of the
                    // keys.
                    grvwGeneralI.ReportCode = "909";
                }
                else if (tcGridName == "AddressDtls")
                {
                    grdAddressDtls.Columns.Add(grdColumn);
                    grvwAddressDtls.ReportCode = "910";
                }
                else if (tcGridName == "BankDtldIII")
                {
                    // The key "BankDtldIII" is the one that selects grdBankDtls and grvwBankDtls,
                    // so callers must pass that exact spelling to fill the bank grid.
                    grdBankDtls.Columns.Add(grdColumn);
                    grvwBankDtls.ReportCode = "911";
                }
                else if (tcGridName == "RemissierDtls")
                {
                    grdRemissierDtls.Columns.Add(grdColumn);
                    grvwRemissierDtls.ReportCode = "912";
                }
                else if (tcGridName == "UccDtls")
                {
                    grdUccDtls.Columns.Add(grdColumn);
                    grvwUccDtls.ReportCode = "913";
                }
                else if (tcGridName == "InstLine")
                {
                    grdInstLine.Columns.Add(grdColumn);
                    grvwInstLine.ReportCode = "914";
                }
                else if (tcGridName == "EmailFTPDtls")
                {
                    grdEmailFTPDtls.Columns.Add(grdColumn);
                    grvwEmailFTPDtls.ReportCode = "915";
                }
                else if (tcGridName == "GeneralVII")
                {
                    grdGeneralVII.Columns.Add(grdColumn);
                    grvwGeneralVII.ReportCode = "916";
                }
                else if (tcGridName == "GeneralIX")
                {
                    grdGeneralIX.Columns.Add(grdColumn);
                    grvwGeneralIX.ReportCode = "917";
                }
                else if (tcGridName == "UserDefined")
                {
                    grdUserDefined.Columns.Add(grdColumn);
                    grvwUserDefined.ReportCode = "918";
                }
            }
        }
    }
}

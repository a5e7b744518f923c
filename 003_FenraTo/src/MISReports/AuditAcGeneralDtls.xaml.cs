/*
 * Decides which named display template a DevExpress grid cell gets, through eight handlers with
 * the same shape, one per grid column set. Each handler tests the cell's bound property name
 * against a first list and then an else-if list. On a match it converts the cell value with
 * bllBase.Double2. If the result is above zero, it sets e.Templates to SuccessTemplate for the
 * first list or WarningTemplate for the second. The handlers share no fields and depend on no call
 * order: each call reads only its event arguments and writes only e.Templates.
 */
using System;
using System.Windows;
using System.Windows.Media;
using System.ServiceModel;
using System.Windows.Threading;
using System.Windows.Controls;
using Model;
using AppControls;
using TalteTra;

namespace FenraTo.MISReports
{
    /// <summary>
    /// Interaction logic for AuditAcGeneralDtls.xaml
    /// </summary>
    public partial class AuditAcGeneralDtls : BaseControl, IBaseControl
    {
        #region Color Formatting
        /// <summary>
        /// Runs once for each cell the grid asks about and ignores sender. A cell whose property is
        /// in neither list, or whose value is not above zero, leaves e.Templates unassigned.
        /// </summary>
        private void Rule_RequestCellDisplayTemplate(object sender, DevExpress.Xpf.Grid.RequestCellDisplayTemplateEventArgs e)
        {
            // The first list is tested before the else-if list, so only names that miss it reach
            // the WarningTemplate check. The name must equal one of these literals exactly for the
            // cell to take part.
            if (e.Cell.Property == "strBusinessName" || e.Cell.Property == "strAccountName" || e.Cell.Property == "strAccountNo" || e.Cell.Property == "strAccountType" || e.Cell.Property == "strBankName" || e.Cell.Property == "strBranchName")
            {
                // The conversion happens only inside a matched branch, so cells of other columns
                // are never converted.
                double val = bllBase.Double2(e.Cell.Value);
                // Only a strictly positive value switches the template. Zero, negative values,
                // null and text that is not a number all fall through and keep the default look,
                // e.g. 1 gets SuccessTemplate while 0 and -1 do not.
                if (val > 0)
                {
                    // A new one-element array replaces whatever e.Templates held. The key is a
                    // plain string, so a misspelt template name compiles without complaint.
                    e.Templates = new string[] { "SuccessTemplate" };
                }
            }
            else if (e.Cell.Property == "strIFSCCode" || e.Cell.Property == "strMICRCode" || e.Cell.Property == "strCurrencyCode" || e.Cell.Property == "intOrder")
            {
                // Example: if Double2 yields 3 for an strIFSCCode cell, the branch below sets
                // WarningTemplate. If it yields 0, the cell keeps its default look.
                double val = bllBase.Double2(e.Cell.Value);
                if (val > 0)
                {
                    // WarningTemplate is reachable only for the four names in this else-if, and
                    // only when their value is above zero.
                    e.Templates = new string[] { "WarningTemplate" };
                }
            }
        }

        /// <summary>
        /// Columns for the general-details grid. Same numeric-value rule as above.
        /// </summary>
        private void Rule_RequestCellDisplayTemplate1(object sender, DevExpress.Xpf.Grid.RequestCellDisplayTemplateEventArgs e)
        {
            // Office and extension number columns take SuccessTemplate. The invite, product code,
            // client IP and intOrder columns take WarningTemplate.
            if (e.Cell.Property == "strBusinessName" || e.Cell.Property == "strOfficeNo" || e.Cell.Property == "strOfficeExtNo")
            {
                double val = bllBase.Double2(e.Cell.Value);
                if (val > 0)
                {
                    e.Templates = new string[] { "SuccessTemplate" };
                }
            }
            else if (e.Cell.Property == "strUserInviteNo" || e.Cell.Property == "strProdCode" || e.Cell.Property == "strClientIP" || e.Cell.Property == "intOrder")
            {
                double val = bllBase.Double2(e.Cell.Value);
                if (val > 0)
                {
                    e.Templates = new string[] { "WarningTemplate" };
                }
            }
        }

        /// <summary>
        /// Address columns, with the same test as the handlers above, applied to a different
        /// property list.
        /// </summary>
        private void Rule_RequestCellDisplayTemplate11(object sender, DevExpress.Xpf.Grid.RequestCellDisplayTemplateEventArgs e)
        {
            // Here strCityCode and strCountryCode take SuccessTemplate. The handler for bank
            // addresses below classes strCityCode differently, so change the handler bound to the
            // grid you mean.
            if (e.Cell.Property == "strBusinessName" || e.Cell.Property == "strAddressType" || e.Cell.Property == "strAddress1" || e.Cell.Property == "strAddress2" || e.Cell.Property == "strAddress3" || e.Cell.Property == "strCityCode" || e.Cell.Property == "strCountryCode")
            {
                double val = bllBase.Double2(e.Cell.Value);
                if (val > 0)
                {
                    e.Templates = new string[] { "SuccessTemplate" };
                }
            }
            else if (e.Cell.Property == "strPincode" || e.Cell.Property == "strStateCode" || e.Cell.Property == "intOrder")
            {
                // strPincode, strStateCode and intOrder reach this conversion only after failing
                // every name in the first list.
                double val = bllBase.Double2(e.Cell.Value);
                if (val > 0)
                {
                    e.Templates = new string[] { "WarningTemplate" };
                }
            }
        }

        /// <summary>
        /// Bank-address columns. It has the same structure as the address handler, but its success
        /// and warning lists are split differently.
        /// </summary>
        private void Rule_RequestCellDisplayTemplate111(object sender, DevExpress.Xpf.Grid.RequestCellDisplayTemplateEventArgs e)
        {
            // strCountryCode and the three strOtherCode columns take SuccessTemplate here.
            // strStateCode, strCityCode and strPincode fall to the warning list.
            if (e.Cell.Property == "strBusinessName" || e.Cell.Property == "strBankAddress1" || e.Cell.Property == "strBankAddress2" || e.Cell.Property == "strBankAddress3" || e.Cell.Property == "strCountryCode" || e.Cell.Property == "strOtherCode1" || e.Cell.Property == "strOtherCode2" || e.Cell.Property == "strOtherCode3")
            {
                double val = bllBase.Double2(e.Cell.Value);
                if (val > 0)
                {
                    e.Templates = new string[] { "SuccessTemplate" };
                }
            }
            else if (e.Cell.Property == "strBankAddType" || e.Cell.Property == "intOrder" || e.Cell.Property == "strStateCode" || e.Cell.Property == "strCityCode" || e.Cell.Property == "strPincode")
            {
                double val = bllBase.Double2(e.Cell.Value);
                if (val > 0)
                {
                    e.Templates = new string[] { "WarningTemplate" };
                }
            }
        }

        /// <summary>
        /// Requestor columns. The first list is keyed on strRBusinessName, not strBusinessName,
        /// unlike every other handler here.
        /// </summary>
        private void Rule_RequestCellDisplayTemplate1111(object sender, DevExpress.Xpf.Grid.RequestCellDisplayTemplateEventArgs e)
        {
            // Every name in this list is checked before the else-if, so moving a name between the
            // lists changes which template it can receive.
            if (e.Cell.Property == "strRBusinessName" || e.Cell.Property == "strRequestorName" || e.Cell.Property == "strRBusinessName" || e.Cell.Property == "strAddressType" || e.Cell.Property == "strAddress1" || e.Cell.Property == "strAddress2" || e.Cell.Property == "strCountryCode" || e.Cell.Property == "strPincode" || e.Cell.Property == "strStateCode" || e.Cell.Property == "strCityCode" || e.Cell.Property == "strRequestorType")
            {
                double val = bllBase.Double2(e.Cell.Value);
                if (val > 0)
                {
                    e.Templates = new string[] { "SuccessTemplate" };
                }
            }
            else if (e.Cell.Property == "intOrder" || e.Cell.Property == "strRequestorType")
            {
                double val = bllBase.Double2(e.Cell.Value);
                if (val > 0)
                {
                    e.Templates = new string[] { "WarningTemplate" };
                }
            }
        }

        /// <summary>
        /// User-defined category and code columns take SuccessTemplate. Value, project, client and
        /// intOrder take WarningTemplate.
        /// </summary>
        private void Rule_RequestCellDisplayTemplate11111(object sender, DevExpress.Xpf.Grid.RequestCellDisplayTemplateEventArgs e)
        {
            // As elsewhere, a matching name alone does nothing. Double2 must also yield a value
            // above zero.
            if (e.Cell.Property == "strBusinessName" || e.Cell.Property == "strUseDefinedCatCode" || e.Cell.Property == "strUseDefinedCode")
            {
                double val = bllBase.Double2(e.Cell.Value);
                if (val > 0)
                {
                    e.Templates = new string[] { "SuccessTemplate" };
                }
            }
            else if (e.Cell.Property == "strUValue" || e.Cell.Property == "strUserProject" || e.Cell.Property == "strUserClient" || e.Cell.Property == "intOrder")
            {
                double val = bllBase.Double2(e.Cell.Value);
                if (val > 0)
                {
                    e.Templates = new string[] { "WarningTemplate" };
                }
            }
        }

        /// <summary>
        /// Schedule columns. The two schedule IDs take SuccessTemplate, and the transfer path,
        /// login and flag columns take WarningTemplate.
        /// </summary>
        private void Rule_RequestCellDisplayTemplate111111(object sender, DevExpress.Xpf.Grid.RequestCellDisplayTemplateEventArgs e)
        {
            if (e.Cell.Property == "strBusinessName" || e.Cell.Property == "strEmailScheduleID" || e.Cell.Property == "strFTPScheduleID")
            {
                double val = bllBase.Double2(e.Cell.Value);
                if (val > 0)
                {
                    e.Templates = new string[] { "SuccessTemplate" };
                }
            }
            else if (e.Cell.Property == "strFTPFilePath" || e.Cell.Property == "strFTPFileLocation" || e.Cell.Property == "strFTPPPKPath" || e.Cell.Property == "strUserName" || e.Cell.Property == "strPWD" || e.Cell.Property == "strPassphreases" || e.Cell.Property == "strFTPDeleteAfterTransfer" || e.Cell.Property == "intOrder")
            {
                // Each of these cells is run through Double2 like any numeric column, so only a
                // result above zero marks it.
                double val = bllBase.Double2(e.Cell.Value);
                if (val > 0)
                {
                    e.Templates = new string[] { "WarningTemplate" };
                }
            }
        }

        /// <summary>
        /// Columns for the instruction grid. The warning list is long, so adding a column means
        /// naming it exactly.
        /// </summary>
        private void Rule_RequestCellDisplayTemplate1111111(object sender, DevExpress.Xpf.Grid.RequestCellDisplayTemplateEventArgs e)
        {
            // Source file, separator, record and date columns go to SuccessTemplate when their
            // converted value is above zero.
            if (e.Cell.Property == "strBusinessName" || e.Cell.Property == "strSourceFile" || e.Cell.Property == "strSeparatorChar" || e.Cell.Property == "strRecordChar" || e.Cell.Property == "strFileName" || e.Cell.Property == "strFromBalanceDate" || e.Cell.Property == "strFromTransDate" || e.Cell.Property == "strToTransDate" || e.Cell.Property == "strFromValueDate" || e.Cell.Property == "strTRDefaultValue")
            {
                double val = bllBase.Double2(e.Cell.Value);
                if (val > 0)
                {
                    e.Templates = new string[] { "SuccessTemplate" };
                }
            }
            else if (e.Cell.Property == "strPDF" || e.Cell.Property == "strSplitBy" || e.Cell.Property == "intSheetNo" || e.Cell.Property == "strSheetName" || e.Cell.Property == "strTXTCFormatName" || e.Cell.Property == "strInstructionKey" || e.Cell.Property == "strTIDefaultValue" || e.Cell.Property == "strFromMatchCriteria" || e.Cell.Property == "strFromColumnInstruction" || e.Cell.Property == "strFromColumnInstruction1" || e.Cell.Property == "strFromColumnInstruction2" || e.Cell.Property == "strFromColumnInstruction3" || e.Cell.Property == "strFromColumnInstruction4" || e.Cell.Property == "strToMatchCritaria" || e.Cell.Property == "strToColumnInstruction" || e.Cell.Property == "strToColumnInstruction1" || e.Cell.Property == "strToColumnInstruction2" || e.Cell.Property == "strToColumnInstruction3" || e.Cell.Property == "strToColumnInstruction4" || e.Cell.Property == "strElectronicsFileFormat" || e.Cell.Property == "strCredits" || e.Cell.Property == "strCreditsValue" || e.Cell.Property == "strDebits" || e.Cell.Property == "strDebitsValue" || e.Cell.Property == "strInstructionNo" || e.Cell.Property == "strInstKeyDeafultValue" || e.Cell.Property == "strIDefaultValue" || e.Cell.Property == "strSearchColumnHeading" || e.Cell.Property == "strSearchColumnHeading1" || e.Cell.Property == "strSearchColumnHeading2" || e.Cell.Property == "strSearchColumnHeading3" || e.Cell.Property == "strSearchColumnHeading4" || e.Cell.Property == "strValue" || e.Cell.Property == "strActionColumnHeading" || e.Cell.Property == "strActionColumnHeading1" || e.Cell.Property == "strActionColumnHeading2" || e.Cell.Property == "strActionColumnHeading3" || e.Cell.Property == "strActionColumnHeading4" || e.Cell.Property == "strActionValue" || e.Cell.Property == "strActionValue1" || e.Cell.Property == "strActionValue2" || e.Cell.Property == "strActionValue3" || e.Cell.Property == "strActionValue4")
            {
                // This conversion runs for every property in the long warning list, including the
                // numbered instruction, heading and action-value columns 1 to 4. Each numbered
                // variant must be listed on its own to be marked.
                double val = bllBase.Double2(e.Cell.Value);
                if (val > 0)
                {
                    // Example: an intSheetNo cell whose value Double2 turns into 2 gets
                    // WarningTemplate. One that yields a negative number gets no template.
                    e.Templates = new string[] { "WarningTemplate" };
                }
            }
        }
        #endregion
    }
}

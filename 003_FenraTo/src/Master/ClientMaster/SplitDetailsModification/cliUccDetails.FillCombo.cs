/*
 * Fills the client details form's drop-down controls with fixed option lists, then starts an
 * asynchronous fetch of UCC details whose result goes to the loWebSrv_GetUccDetailsCompleted2
 * handler. Each list is a List of tblld in which only the Str fields a control needs are filled,
 * and several controls are often bound to the same list instance. getvalue turns a one- or
 * two-digit code into an English word. FillComobo does all its work inside one try block, so a
 * failure is logged and the remaining steps, including the service call, are skipped.
 */
#region NameSpaces
using System;
using System.Windows;
using System.Windows.Controls;

using AppControls;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Editors;
using System.Collections.Generic;
using Model;
using TalteTra;
#endregion
namespace FenraTo.Master.ClientMaster.SplitDetailsModification
{
    /// <summary>
    /// Interaction logic for cliUccDetails.xaml
    /// </summary>
    public partial class cliUccDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Left-pads the code with zeros to two characters and maps "01" to "10" onto "One" to
        /// "Ten", so "3" and "03" both give "Three". Any other input returns an empty string, for
        /// example "0", "11" or "003" (longer strings are not padded or trimmed). A null argument
        /// throws when PadLeft is called. The output words have the same form as the Str2 codes in
        /// the corporate service list below.
        /// </summary>
        private string getvalue(string lcvalue)
        {
            string lcReturn = string.Empty;
            switch (lcvalue.PadLeft(2, '0'))
            {
                case "01": lcReturn = "One"; break;
                case "02": lcReturn = "Two"; break;
                case "03": lcReturn = "Three"; break;
                case "04": lcReturn = "Four"; break;
                case "05": lcReturn = "Five"; break;
                case "06": lcReturn = "Six"; break;
                case "07": lcReturn = "Seven"; break;
                case "08": lcReturn = "Eight"; break;
                case "09": lcReturn = "Nine"; break;
                case "10": lcReturn = "Ten"; break;
            }
            return lcReturn;
        }
        /// <summary>
        /// Binds every option list on the form and then requests UCC details. It is not idempotent:
        /// each call builds new lists, creates a new service client and subscribes the completion
        /// handler again.
        /// </summary>
        public void FillComobo()
        {
            try
            {
                // One Y/N list is shared by four combos. Adding or removing an item would change
                // all of them at once.
                List<tblld> loVerifyMan = new List<tblld>();
                loVerifyMan.Add(new tblld { Str2 = "Y" });
                loVerifyMan.Add(new tblld { Str2 = "N" });
                // Display and value both use Str2, so the combo shows the same letter it stores.
                cbopPanCopyAttch.DisplayMember = "Str2";
                cbopPanCopyAttch.ValueMember = "Str2";
                cbopPanCopyAttch.ItemsSource = loVerifyMan;
                // Index 0 preselects "Y" here, and index 1 below preselects "N" for the exemption
                // combo.
                cbopPanCopyAttch.SelectedIndex = 0;
                cbopPanExempted.DisplayMember = "Str2";
                cbopPanExempted.ValueMember = "Str2";
                cbopPanExempted.ItemsSource = loVerifyMan;
                cbopPanExempted.SelectedIndex = 1;

                // cbocorflag and cbcFatcaStatus get no SelectedIndex, so they keep whatever
                // selection state the control already has.
                cbocorflag.DisplayMember = "Str2";
                cbocorflag.ValueMember = "Str2";
                cbocorflag.ItemsSource = loVerifyMan;

                cbcFatcaStatus.DisplayMember = "Str2";
                cbcFatcaStatus.ValueMember = "Str2";
                cbcFatcaStatus.ItemsSource = loVerifyMan;

                List<tblld> loDocSub = new List<tblld>();
                loDocSub.Add(new tblld { Str3 = "Sms" });
                loDocSub.Add(new tblld { Str3 = "Email" });
                loDocSub.Add(new tblld { Str3 = "Sms+Email" });
                loDocSub.Add(new tblld { Str3 = "None" });
                // Display and value both use Str3 for this list.
                cbouccrequired.DisplayMember = "Str3";
                cbouccrequired.ValueMember = "Str3";
                cbouccrequired.ItemsSource = loDocSub;
                // Index 3 is the fourth entry, "None".
                cbouccrequired.SelectedIndex = 3;

                // The first entry is a single space, giving the category combo a blank choice. No
                // selection is set for it here.
                List<tblld> loAMLcat = new List<tblld>();
                loAMLcat.Add(new tblld { Str3 = " " });
                loAMLcat.Add(new tblld { Str3 = "High Networth" });
                loAMLcat.Add(new tblld { Str3 = "Trust,Charities" });
                loAMLcat.Add(new tblld { Str3 = "NGOS" });
                loAMLcat.Add(new tblld { Str3 = "Org.rec.Donation" });
                loAMLcat.Add(new tblld { Str3 = "Close Family Shareholding" });
                loAMLcat.Add(new tblld { Str3 = "Benificial Ownership" });
                loAMLcat.Add(new tblld { Str3 = "PEP" });
                loAMLcat.Add(new tblld { Str3 = "Foreign Ex. Off Co." });
                loAMLcat.Add(new tblld { Str3 = "High Risk Countries Client" });
                loAMLcat.Add(new tblld { Str3 = "Non Face to Face Client" });
                loAMLcat.Add(new tblld { Str3 = "Dubious Reputated Client" });
                loAMLcat.Add(new tblld { Str3 = "Minor,House Wife" });
                loAMLcat.Add(new tblld { Str3 = "Senior Citizen" });
                loAMLcat.Add(new tblld { Str3 = "Head of State (C/F)" });
                loAMLcat.Add(new tblld { Str3 = "High Profile Politician (C/F)" });
                loAMLcat.Add(new tblld { Str3 = "Connected Person" });
                loAMLcat.Add(new tblld { Str3 = "Medium Networth" });
                loAMLcat.Add(new tblld { Str3 = "Low Networth" });
                cboamlcategory.DisplayMember = "Str3";
                cboamlcategory.ValueMember = "Str3";
                cboamlcategory.ItemsSource = loAMLcat;

                List<tblld> loDocSub1 = new List<tblld>();
                loDocSub1.Add(new tblld { Str2 = "T" });
                loDocSub1.Add(new tblld { Str2 = "S" });
                cbopDocumentSubmitted.DisplayMember = "Str2";
                cbopDocumentSubmitted.ValueMember = "Str2";
                cbopDocumentSubmitted.ItemsSource = loDocSub1;
                // Index 0 preselects "T".
                cbopDocumentSubmitted.SelectedIndex = 0;

                List<tblld> loMari1 = new List<tblld>();
                loMari1.Add(new tblld { Str4 = " " });
                loMari1.Add(new tblld { Str4 = "Married" });
                loMari1.Add(new tblld { Str4 = "Single" });
                // Display and value both use Str4. Index 0 selects the leading single-space entry,
                // so marital status starts blank.
                txtMarital.DisplayMember = "Str4";
                txtMarital.ValueMember = "Str4";
                txtMarital.ItemsSource = loMari1;
                txtMarital.SelectedIndex = 0;

                // From this list on, only ItemsSource is assigned. This method does not decide
                // which of Str1 or Str2 each of these controls shows or stores.
                List<tblld> loDataSource = new List<tblld>();
                loDataSource.Add(new tblld { Str1 = "E", Str2 = "E" });
                loDataSource.Add(new tblld { Str1 = "P", Str2 = "P" });
                cbcDataSource.ItemsSource = loDataSource;
                cbcSHDataSource.ItemsSource = loDataSource;
                cbcTHDataSource.ItemsSource = loDataSource;

                // The texts carry the codes "1" to "5" in Str2. One list instance feeds five
                // address-type combos, so it must stay in sync for all of them.
                List<tblld> loAddressTypeN = new List<tblld>();
                loAddressTypeN.Add(new tblld { Str1 = "Residential or Business", Str2 = "1" });
                loAddressTypeN.Add(new tblld { Str1 = "Residential", Str2 = "2" });
                loAddressTypeN.Add(new tblld { Str1 = "Business", Str2 = "3" });
                loAddressTypeN.Add(new tblld { Str1 = "Registered Office", Str2 = "4" });
                loAddressTypeN.Add(new tblld { Str1 = "Unspecified", Str2 = "5" });
                cbcAddressType.ItemsSource = loAddressTypeN;
                cbcSHAddressType.ItemsSource = loAddressTypeN;
                cbcTHAddressType.ItemsSource = loAddressTypeN;
                cbcCorAddressType.ItemsSource = loAddressTypeN;
                cbcPerAddressType.ItemsSource = loAddressTypeN;

                // Str2 holds word codes "One" to "Four". The fourth entry has a blank single-space
                // text.
                List<tblld> loCorpService = new List<tblld>();
                loCorpService.Add(new tblld { Str1 = "Foreign Exchange / Money Changer Services", Str2 = "One" });
                loCorpService.Add(new tblld { Str1 = "Gaming / Gambling / Lottery Services", Str2 = "Two" });
                loCorpService.Add(new tblld { Str1 = "Money laundering / Pawning", Str2 = "Three" });
                loCorpService.Add(new tblld { Str1 = " ", Str2 = "Four" });
                cbcCorpService.ItemsSource = loCorpService;
                // Each of the three corporate service combos preselects index 0, the first entry.
                cbcCorpService.SelectedIndex = 0;
                cbcSHCorpService.ItemsSource = loCorpService;
                cbcSHCorpService.SelectedIndex = 0;
                cbcTHCorpService.ItemsSource = loCorpService;
                cbcTHCorpService.SelectedIndex = 0;

                // Only Str1 is filled, so Str2 stays null for these three entries.
                List<tblld> loFIIFlag = new List<tblld>();
                loFIIFlag.Add(new tblld { Str1 = "FFI" });
                loFIIFlag.Add(new tblld { Str1 = "DRNFE" });
                loFIIFlag.Add(new tblld { Str1 = "NA" });
                cbcFIIFlag.ItemsSource = loFIIFlag;
                cbcSHFIIFlag.ItemsSource = loFIIFlag;
                cbcTHFIIFlag.ItemsSource = loFIIFlag;


                // Each text is paired with a two-letter code: AF, NR or NO.
                List<tblld> loGIINNo = new List<tblld>();
                loGIINNo.Add(new tblld { Str1 = "Applied for", Str2 = "AF" });
                loGIINNo.Add(new tblld { Str1 = "Not required to apply for", Str2 = "NR" });
                loGIINNo.Add(new tblld { Str1 = "Not obtained - Non-participating FI", Str2 = "NO" });
                cbcGIINno.ItemsSource = loGIINNo;

                List<tblld> loNatBus = new List<tblld>();
                loNatBus.Add(new tblld { Str1 = "Active NFE", Str2 = "A" });
                loNatBus.Add(new tblld { Str1 = "Passive NFE", Str2 = "P" });
                cbcNatureBusiness.ItemsSource = loNatBus;
                cbcSHNatureBusiness.ItemsSource = loNatBus;
                cbcTHNatureBusiness.ItemsSource = loNatBus;

                List<tblld> loListddExch = new List<tblld>();
                loListddExch.Add(new tblld { Str1 = "BSE", Str2 = "B" });
                loListddExch.Add(new tblld { Str1 = "NSE", Str2 = "N" });
                loListddExch.Add(new tblld { Str1 = "Others", Str2 = "O" });
                cbcListedExch.ItemsSource = loListddExch;
                cbcSHListedExch.ItemsSource = loListddExch;
                cbcTHListedExch.ItemsSource = loListddExch;


                // The two entries are coded "1" and "2" in Str2.
                List<tblld> loAccFlag = new List<tblld>();
                loAccFlag.Add(new tblld { Str1 = "US Reportable", Str2 = "1" });
                loAccFlag.Add(new tblld { Str1 = "Other Reportable", Str2 = "2" });
                cbcAccountTypeFlag.ItemsSource = loAccFlag;

                List<tblld> loAccount = new List<tblld>();
                loAccount.Add(new tblld { Str1 = "Normal", Str2 = "1" });
                loAccount.Add(new tblld { Str1 = "Small", Str2 = "2" });
                loAccount.Add(new tblld { Str1 = "Simplified (for low risk customers)", Str2 = "3" });
                cbcAccountType.ItemsSource = loAccount;

                // Each identification type is coded by a single letter in Str2, with "O" for
                // Others.
                List<tblld> loIdentype = new List<tblld>();
                loIdentype.Add(new tblld { Str1 = "CIN (Company Identification Number)", Str2 = "C" });
                loIdentype.Add(new tblld { Str1 = "Global Entity Identification Number (EIN)", Str2 = "E" });
                loIdentype.Add(new tblld { Str1 = "US GIIN", Str2 = "G" });
                loIdentype.Add(new tblld { Str1 = "TIN", Str2 = "T" });
                loIdentype.Add(new tblld { Str1 = "Others", Str2 = "O" });
                cbcIdentificationType.ItemsSource = loIdentype;

                // Risk levels are coded from "1" for High to "3" for Low.
                List<tblld> loRisk = new List<tblld>();
                loRisk.Add(new tblld { Str1 = "High", Str2 = "1" });
                loRisk.Add(new tblld { Str1 = "Medium", Str2 = "2" });
                loRisk.Add(new tblld { Str1 = "Low", Str2 = "3" });
                cbcRiskCategory.ItemsSource = loRisk;

                List<tblld> loFH = new List<tblld>();
                loFH.Add(new tblld { Str1 = "Father", Str2 = "1" });
                loFH.Add(new tblld { Str1 = "Spouse", Str2 = "2" });
                cbcFatherSpouse.ItemsSource = loFH;


                List<tblld> loPrefix = new List<tblld>();

                // Every entry's code equals its text except "M/s", whose code is "Ms".
                loPrefix.Add(new tblld { Str1 = "Mr", Str2 = "Mr" });
                loPrefix.Add(new tblld { Str1 = "M/s", Str2 = "Ms" });
                loPrefix.Add(new tblld { Str1 = "Mrs", Str2 = "Mrs" });
                loPrefix.Add(new tblld { Str1 = "Miss", Str2 = "Miss" });
                loPrefix.Add(new tblld { Str1 = "Master", Str2 = "Master" });
                cbcPreFix.ItemsSource = loPrefix;

                List<tblld> loNFE = new List<tblld>();
                loNFE.Add(new tblld { Str1 = "FI", Str2 = "FI" });
                loNFE.Add(new tblld { Str1 = "NFE", Str2 = "NFE" });
                cbcNonIndFIIFlag.ItemsSource = loNFE;

                List<tblld> loNonIndCorp = new List<tblld>();
                // The displayed names differ from the codes, FFI and NFFI, stored in Str2.
                loNonIndCorp.Add(new tblld { Str1 = "Financial Institutions", Str2 = "FFI" });
                loNonIndCorp.Add(new tblld { Str1 = "Non-Financial Entities", Str2 = "NFFI" });
                cbcNonIndEntityType.ItemsSource = loNonIndCorp;

                // The new client replaces the one held in the loWebSrv member.
                loWebSrv = ServiceFactory.CreateMasterClient();
                // The handler is attached before the call is made, so the completion event cannot
                // fire before anything listens to it.
                loWebSrv.GetUccDetailsCompleted += new EventHandler<GetUccDetailsCompletedEventArgs>(loWebSrv_GetUccDetailsCompleted2);

                // The call returns at once. The details arrive later through the completion event
                // on this client.
                loWebSrv.GetUccDetailsAsync(0, false, string.Empty, null);

            }
            catch (Exception ex)
            {
                // The error log receives the message, the stack trace and this method's name, read
                // by reflection. The exception is not rethrown, so combos bound before the failure
                // stay filled and the later ones stay empty.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog
  (ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}

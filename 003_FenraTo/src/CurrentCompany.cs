/*
 * Static store of company, period, branch, contact and display settings shared across the
 * application, with no instance needed. Several fields are read from the running App during static
 * initialization, so App must be Application.Current with its values set before any member here is
 * first touched. Later changes to App are not picked up. The remaining fields start at fixed
 * defaults and are plain public fields that any code can overwrite.
 */
using DevExpress.Xpf.Core;
using TalteTra;
using Microsoft.Win32;
using System;
using System.Windows;

namespace FenraTo
{
    public class CurrentCompany
    {
        /// <summary>
        /// Has no initializer, so it stays null until something assigns it.
        /// </summary>
        public static byte[] lcEnableMenu;
        public static string CorrAddress1;
        public static string CorrAddress2;
        public static string dLicencedt;

        static byte[] _PCOMPANYLOGO;
        /// <summary>
        /// Passes straight through to the backing field, handing out the array reference itself, so
        /// changes to its bytes are seen by every reader.
        /// </summary>
        public static byte[] PCOMPANYLOGO { get { return _PCOMPANYLOGO; } set { _PCOMPANYLOGO = value; } }

        static Model.Login.ReportSetting _gRptSetting;

        /// <summary>
        /// Null until assigned, like the backing field it wraps.
        /// </summary>
        public static Model.Login.ReportSetting gRptSetting { get { return _gRptSetting; } set { _gRptSetting = value; } }
        public static string ChatURI = string.Empty;
        public static string ReportURI = string.Empty;
        public static int NetTCPPort = 808;

        /// <summary>
        /// If Application.Current is null or not an App, the static initializer throws, and every
        /// later use of this type raises TypeInitializationException for the rest of the process.
        /// </summary>
        public static string Firmnumber = ((App)Application.Current).gcFirmnumber;
        public static string Telnofen = ((App)Application.Current).gcTelnofen;
        public static string FinancialYear = ((App)Application.Current).gcFinancialYear;
        public static string BranchId = "H.O.";
        public static string BackEnd = "Oracle";
        public static string Startdate = ((App)Application.Current).gcStartdate;
        public static string Enddate = ((App)Application.Current).gcEnddate;
        public static string FinStartdate = "01/04/2011";
        public static string FinEnddate = "31/03/2013";
        public static string GlobalStartdate = ((App)Application.Current).gcGlobalStartdate;
        public static string GlobalEnddate = ((App)Application.Current).gcGlobalEnddate;
        public static string MinStartdate = "";
        public static string MaxEnddate = "";
        public static string BranchFilter = "";
        public static string ZoneFilter = "";
        public static string FamilyFilter = "";
        public static string Countryname = "INDIA" ;
        public static string CEXCHCODE = "NSE";
        public static string CBOOKTYPECODE = "NORMAL";
        public static string NVALLAN = "2012174";
        public static string AllowSPLJv = "N";

        public static string address1 = "";
        public static string address2 = "";
        public static string coraddress = "";

        public static string telephone = string.Empty;
        public static string emailID = string.Empty;
        public static string WebSite = string.Empty;
        public static bool CRUNDATE = true;
        public static bool CRUNTIME = true;
        /// <summary>
        /// Captured once at type initialization and never refreshed. The slash in the format is the
        /// current culture's date separator, so the result is day, month and four-digit year joined
        /// by that separator.
        /// </summary>
        public static string sysDate = DateTime.Now.ToString("dd/MM/yyyy");
        public static string CCOMPLIANCEOFFICER = "";
        public static string CCOMPLIANCEEMAILID = "";
        public static string CCOMPLIANCECONTACT = "";
        public static string FromEmailAddress = "";
        public static string FromEmailDisplayName = "";
        public static string PANNumber = "";
        public static bool CIGNOREDECIMAL = false ;

        public static string CiNumber = string.Empty;
        public static bool ConfEscapeClose = true;
        public static bool ConfClose = true;
        public static bool AllowZooming = true;
        public static bool DisableGraphic = false;
        public static int Commodity = 0;
        public static bool CDSLSoftware = false;
        public static bool NSDLSoftware = false;
        public static bool ShowRunDate = false;
        public static bool ShowRunTime = false;
        public static bool IgnoreDecimal = false;
    }
}

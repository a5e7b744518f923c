/*
 * Holds application-wide state in static classes: the current client's ID, full name, PAN detail
 * and record count; the current record index; cancel, validation, tab-active and save flags; the
 * CRUD state string; and default DP values. Because these classes are static, all code reads and
 * writes one shared copy, with no locking or change notification. ClientContainer, for instance,
 * sets RecNo from MaxCount and reads PanDetail after its dialog closes. HeadingDetail is the only
 * instance type and derives from ModelBase.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using Model;
using FenraTo;
using DevExpress.Xpf.Grid;

namespace FenraTo.ClientMaster
{
    public static class Clientcode
    {
        private static string _ClientID;
        public static string ClientID { get => _ClientID; set => _ClientID = value; }
        private static int _MaxCount;
        /// <summary>
        /// Holds the record count; the last-record button uses MaxCount - 1 as the final index.
        /// </summary>
        public static int MaxCount { get => _MaxCount; set => _MaxCount = value; }
        private static string _ClientFullName;
        public static string ClientFullName { get => _ClientFullName; set => _ClientFullName = value; }

        private static string _PanDetail;
        public static string PanDetail { get => _PanDetail; set => _PanDetail = value; }
    }

    public static class _RecordNo
    {
        private static int _RecNo;
        public static int RecNo { get => _RecNo; set => _RecNo = value; }
    }
    public static class _CheckCancel
    {
        private static Boolean _IsCancelFlag;
        public static Boolean _CancelFlag { get => _IsCancelFlag; set => _IsCancelFlag = value; }
    }

    public static class _TabContainer
    {
        private static Boolean _ActiveUserControl;
        public static Boolean TabActive { get => _ActiveUserControl; set => _ActiveUserControl = value; }
    }

    public static class UserAction
    {
        private static string _CrudState;
        public static string CrudState { get => _CrudState; set => _CrudState = value; }
        private static Boolean _SaveFlag;
        public static Boolean SaveFlag { get => _SaveFlag; set => _SaveFlag = value; }

    }

    /// <summary>
    /// Only Backofficeid goes through SetValue with its property name; the other three setters just
    /// assign the field, so their changes bypass the base class.
    /// </summary>
    public class HeadingDetail : ModelBase<HeadingDetail>
    {
        /// <summary>
        /// The field is public, so code can write it directly and skip SetValue; it starts as "T"
        /// on each new instance.
        /// </summary>
        public string _Backofficeid = "T";
        public string Backofficeid { get { return _Backofficeid; } set { SetValue(ref _Backofficeid, value, "Backofficeid"); } }
        private string _Fullname;
        public string Fullname { get => _Fullname; set => _Fullname = value; }
        private string _Terminalid;
        public string Terminalid { get => _Terminalid; set => _Terminalid = value; }
        private string _Branchcode;
        public string Branchcode { get => _Branchcode; set => _Branchcode = value; }

    }

    public static class _Validate
    {
        private static Boolean _IsValidateField;
        public static bool _ChkValidate { get => _IsValidateField; set => _IsValidateField = value; }
    }
    public static class DefaultDpDetails
    {
        private static string _DpExchange;
        private static string _DpCode;
        private static string _Dpid;
        public static string Exchange { get => _DpExchange; set => _DpExchange = value; }
        public static string DpCode { get => _DpCode; set => _DpCode = value; }
        public static string DpID { get => _Dpid; set => _Dpid = value; }
    }
}

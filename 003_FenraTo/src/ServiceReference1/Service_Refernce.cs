/*
 * Typed completion arguments for asynchronous calls, each built on AsyncCompletedEventArgs and
 * keeping the reply as an object array whose positions the properties cast to fixed types. The
 * widest, getFirmRightsCompletedEventArgs, reads ten positions; the LD_ classes read two to four.
 * Result sits at position 0 as a Model.clsZipFile except in LD_DalvezoInterface, whose Result is a
 * string. Getters cast without consulting the base Error or Cancelled state, so a handler checks
 * those before reading.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using System.ServiceModel;
using FenraTo.ServiceReference1;
namespace FenraTo.ServiceReference1
{
    /// <summary>
    /// Ten-value reply: slots 0 to 9 map in order to Result, LoginDateTime, clsDisclaimer,
    /// OleClass, EmployeeID, Employeepass, HOLoginIpFilter, PassGrace, p_Error and tblOTPDet, so
    /// the array needs ten elements for every getter to work.
    /// </summary>
    public class getFirmRightsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string LoginDateTime
        {
            get {
                return ((string)(this.results[1]));
            }
        }
        public Model.clsZipFile clsDisclaimer
        {
            get
            {
                // A second Model.clsZipFile, read from slot 2 independently of Result at slot 0.
                return ((global::Model.clsZipFile)(this.results[2]));
            }
        }
        public bool OleClass
        {
            get {
                // Unboxing to bool: a null slot 3 throws NullReferenceException rather than
                // returning false, unlike the string slots, which pass null through.
                return ((bool)(this.results[3]));
            }
        }
        public string EmployeeID
        {
            get {
                return ((string)(this.results[4]));
            }
        }
        public string Employeepass
        {
            get {
                return ((string)(this.results[5]));
            }
        }
        public string HOLoginIpFilter
        {
            get {
                return ((string)(this.results[6]));
            }
        }
        public string PassGrace
        {
            get {
                return ((string)(this.results[7]));
            }
        }
        public string p_Error
        {
            get {
                // p_Error is plain slot 8 text and does not feed the base Error property.
                return ((string)(this.results[8]));
            }
        }
        public System.Collections.Generic.List<Model.tblld> tblOTPDet {
            get {
                // This is the last slot. A nine-element array lets every other getter work but
                // makes this one throw IndexOutOfRangeException.
                return ((global::System.Collections.Generic.List<Model.tblld>)(this.results[9]));
            }
        }
        public getFirmRightsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Two slots: a Model.clsZipFile at 0 and a p_Error string at 1. The LD_Datatable and
    /// LD_DataSet classes below use the same layout.
    /// </summary>
    public class LD_KYCDatatableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string p_Error
        {
            get {
                return ((string)(this.results[1]));
            }
        }
        public LD_KYCDatatableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    public class LD_DatatableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string p_Error
        {
            get {
                return ((string)(this.results[1]));
            }
        }
        public LD_DatatableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    public class LD_DataSetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string p_Error
        {
            get {
                return ((string)(this.results[1]));
            }
        }
        public LD_DataSetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Adds a p_Date string at slot 2 after the p_Error slot;
    /// LD_GetServicetaxPayableCompletedEventArgs has the identical three-slot layout.
    /// </summary>
    public class LD_GetbrokerageOnlineOfflineCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string p_Error
        {
            get {
                return ((string)(this.results[1]));
            }
        }
        public string p_Date
        {
            get {
                // p_Date is returned as the raw string from the reply. Nothing here parses it, so
                // a malformed date only fails where a caller converts it.
                return ((string)(this.results[2]));
            }
        }
        public LD_GetbrokerageOnlineOfflineCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    public class LD_GetServicetaxPayableCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string p_Error
        {
            get {
                return ((string)(this.results[1]));
            }
        }
        public string p_Date
        {
            get {
                return ((string)(this.results[2]));
            }
        }
        public LD_GetServicetaxPayableCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Four slots, with two Model.clsZipFile values first: Result at 0 and loNriDetails at 1, then
    /// p_Error at 2 and p_Date at 3. The error and date therefore sit one position later than in
    /// the other LD_ classes.
    /// </summary>
    public class LD_GetNrifileExportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public Model.clsZipFile loNriDetails
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[1]));
            }
        }
        public string p_Error
        {
            get {
                return ((string)(this.results[2]));
            }
        }
        public string p_Date
        {
            get {
                return ((string)(this.results[3]));
            }
        }
        public LD_GetNrifileExportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
    /// <summary>
    /// Both values are strings: Result at 0 and p_Msg at 1; no Model.clsZipFile is involved.
    /// </summary>
    public class LD_DalvezoInterfaceCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public string Result
        {
            get {
                return ((string)(this.results[0]));
            }
        }
        public string p_Msg
        {
            get {
                // Example: results {"r", "m"} gives Result "r" and p_Msg "m"; a null slot returns
                // null without throwing.
                return ((string)(this.results[1]));
            }
        }
        public LD_DalvezoInterfaceCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}

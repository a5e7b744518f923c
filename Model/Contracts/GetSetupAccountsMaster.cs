/*
 * Serializable data contract for an account record of thirty-six members with no behaviour.
 * Thirty-four are strings; the other two are the int NRECORDNO and the double PINCODE.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetSetupAccountsMaster
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        /// <summary>
        /// An absent record number reads as 0 and cannot be told apart from a real 0.
        /// </summary>
        [DataMember]
        public int NRECORDNO { get; set; }

        [DataMember]
        public string ACCTTYPE { get; set; }

        [DataMember]
        public string ADDRESS1 { get; set; }

        [DataMember]
        public string ADDRESS2 { get; set; }

        [DataMember]
        public string ADDRESS3 { get; set; }

        /// <summary>
        /// The bank members reuse names from GetSetupAccountsDetails, such as BANKACCOUNTNUMBER,
        /// BANKCODE and IFSCCODE, with the same string type. The two classes are independent, and
        /// nothing here copies values between them.
        /// </summary>
        [DataMember]
        public string BANKACCOUNTNUMBER { get; set; }

        [DataMember]
        public string BANKACCOUNTTYPE { get; set; }

        [DataMember]
        public string BANKBRANCHCODE { get; set; }

        [DataMember]
        public string BANKCODE { get; set; }

        [DataMember]
        public string BRANCHCODE { get; set; }

        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string CGSTNO { get; set; }

        [DataMember]
        public string CHEQUEPRINTNAME { get; set; }

        [DataMember]
        public string CITY { get; set; }

        [DataMember]
        public string COUNTRY { get; set; }

        [DataMember]
        public string DEFAULTMODE { get; set; }

        [DataMember]
        public string EMAIL { get; set; }

        [DataMember]
        public string FAX { get; set; }

        [DataMember]
        public string IFSCCODE { get; set; }

        [DataMember]
        public string MICRBANKCODE { get; set; }

        [DataMember]
        public string MOBILE { get; set; }

        [DataMember]
        public string PAGER { get; set; }

        [DataMember]
        public string PANGIR { get; set; }

        /// <summary>
        /// PINCODE is a double, while every other address and contact member, including MOBILE,
        /// FAX, TEL1 and TEL2, is a string.
        /// </summary>
        [DataMember]
        public double PINCODE { get; set; }

        [DataMember]
        public string POWEROFATTORNEY { get; set; }

        [DataMember]
        public string PREFIX { get; set; }

        [DataMember]
        public string STATE { get; set; }

        [DataMember]
        public string TEL1 { get; set; }

        [DataMember]
        public string TEL2 { get; set; }

        [DataMember]
        public string CGSTTYPE { get; set; }

        [DataMember]
        public string CIMPORTFORMAT { get; set; }

        [DataMember]
        public string CODE { get; set; }

        [DataMember]
        public string GROUPTYPE { get; set; }

        /// <summary>
        /// No Order is set, so members are written in alphabetical order of their names, not in
        /// this declaration order.
        /// </summary>
        [DataMember]
        public string RESTRICT { get; set; }
    }
}

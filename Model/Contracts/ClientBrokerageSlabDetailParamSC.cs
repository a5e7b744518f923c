/*
 * Parameter object of text filters, integer whole-set switches, a date range, type codes and a
 * file name, built on the generic ModelBase. Unlike the auto-property contracts beside it, each
 * property keeps a private backing field. Every assignment goes through the inherited SetValue,
 * which receives the field by reference and the property's name as text. DataContractSerializer
 * reads and writes the public properties, and it assigns incoming values through these setters, so
 * SetValue runs for deserialized data as well as for assignments made in code.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientBrokerageSlabDetailParamSC : ModelBase<ClientBrokerageSlabDetailParamSC>
    {
        /// <summary>
        /// Backing fields carry no DataMember, so wire names come from the properties, never from
        /// the m_ names.
        /// </summary>
        private int m_NENTIREBOOKTYPE;

        [DataMember]
        public int NENTIREBOOKTYPE
        {
            get { return m_NENTIREBOOKTYPE; }
            // The name passed to SetValue is a string literal, so renaming the property means
            // editing this text by hand, while the DataMember wire name follows the new property
            // name on its own.
            set { SetValue(ref m_NENTIREBOOKTYPE, value, "NENTIREBOOKTYPE"); }
        }

        /// <summary>
        /// Filter strings start as null, and nothing here trims or validates them before they are
        /// stored.
        /// </summary>
        private string m_CBRANCHFILTER;

        [DataMember]
        public string CBRANCHFILTER
        {
            get { return m_CBRANCHFILTER; }
            set { SetValue(ref m_CBRANCHFILTER, value, "CBRANCHFILTER"); }
        }

        private string m_CREGIONFILTER;

        [DataMember]
        public string CREGIONFILTER
        {
            get { return m_CREGIONFILTER; }
            set { SetValue(ref m_CREGIONFILTER, value, "CREGIONFILTER"); }
        }

        private string m_CPRODUCTNAME;

        [DataMember]
        public string CPRODUCTNAME
        {
            get { return m_CPRODUCTNAME; }
            set { SetValue(ref m_CPRODUCTNAME, value, "CPRODUCTNAME"); }
        }

        private int m_NENTIREEXCHANGE;

        [DataMember]
        public int NENTIREEXCHANGE
        {
            get { return m_NENTIREEXCHANGE; }
            set { SetValue(ref m_NENTIREEXCHANGE, value, "NENTIREEXCHANGE"); }
        }

        /// <summary>
        /// The NENTIRE switches are plain ints with no range check; any integer is accepted, and 0
        /// stays in place when a message omits one.
        /// </summary>
        private int m_NENTIREPRODUCT;

        [DataMember]
        public int NENTIREPRODUCT
        {
            get { return m_NENTIREPRODUCT; }
            set { SetValue(ref m_NENTIREPRODUCT, value, "NENTIREPRODUCT"); }
        }

        /// <summary>
        /// OptOption is the only nullable member, so unlike the int switches it can be absent as
        /// null rather than 0 when not supplied.
        /// </summary>
        private int? m_OptOption;

        [DataMember]
        public int? OptOption
        {
            get { return m_OptOption; }
            set { SetValue(ref m_OptOption, value, "OptOption"); }
        }

        private string m_CBOOKNAME;

        [DataMember]
        public string CBOOKNAME
        {
            get { return m_CBOOKNAME; }
            set { SetValue(ref m_CBOOKNAME, value, "CBOOKNAME"); }
        }

        private string m_CEXCHANGECODE;

        [DataMember]
        public string CEXCHANGECODE
        {
            get { return m_CEXCHANGECODE; }
            set { SetValue(ref m_CEXCHANGECODE, value, "CEXCHANGECODE"); }
        }

        private string m_CZONEFILTER;

        [DataMember]
        public string CZONEFILTER
        {
            get { return m_CZONEFILTER; }
            set { SetValue(ref m_CZONEFILTER, value, "CZONEFILTER"); }
        }

        /// <summary>
        /// Like NENTIREEXCHANGE and NENTIREPRODUCT, this switch is an int, not a bool, so values
        /// other than 0 and 1 pass through unchanged.
        /// </summary>
        private int m_NENTIREBRANCH;

        [DataMember]
        public int NENTIREBRANCH
        {
            get { return m_NENTIREBRANCH; }
            set { SetValue(ref m_NENTIREBRANCH, value, "NENTIREBRANCH"); }
        }

        private int m_NENTIREREGION;

        [DataMember]
        public int NENTIREREGION
        {
            get { return m_NENTIREREGION; }
            set { SetValue(ref m_NENTIREREGION, value, "NENTIREREGION"); }
        }

        private int m_NENTIREZONE;

        [DataMember]
        public int NENTIREZONE
        {
            get { return m_NENTIREZONE; }
            set { SetValue(ref m_NENTIREZONE, value, "NENTIREZONE"); }
        }

        private string m_CFIRMFILTER;

        [DataMember]
        public string CFIRMFILTER
        {
            get { return m_CFIRMFILTER; }
            set { SetValue(ref m_CFIRMFILTER, value, "CFIRMFILTER"); }
        }

        /// <summary>
        /// Both dates are non-nullable DateTime values; when omitted they stay DateTime.MinValue,
        /// and nothing here checks that DSTARTDATE comes before DENDDATE.
        /// </summary>
        private DateTime m_DENDDATE;

        [DataMember]
        public DateTime DENDDATE
        {
            get { return m_DENDDATE; }
            set { SetValue(ref m_DENDDATE, value, "DENDDATE"); }
        }

        /// <summary>
        /// Declaring DSTARTDATE after DENDDATE has no effect on the XML, since members without an
        /// explicit Order are written in order of their names.
        /// </summary>
        private DateTime m_DSTARTDATE;

        [DataMember]
        public DateTime DSTARTDATE
        {
            get { return m_DSTARTDATE; }
            set { SetValue(ref m_DSTARTDATE, value, "DSTARTDATE"); }
        }

        private string m_CBOOKTYPECODE;

        [DataMember]
        public string CBOOKTYPECODE
        {
            get { return m_CBOOKTYPECODE; }
            set { SetValue(ref m_CBOOKTYPECODE, value, "CBOOKTYPECODE"); }
        }

        /// <summary>
        /// The property, the SetValue text and the wire name all use this exact spelling, so any
        /// party sending the contract must match it letter for letter.
        /// </summary>
        private string m_CTEMPBOOOKTYPE;

        [DataMember]
        public string CTEMPBOOOKTYPE
        {
            get { return m_CTEMPBOOOKTYPE; }
            set { SetValue(ref m_CTEMPBOOOKTYPE, value, "CTEMPBOOOKTYPE"); }
        }

        private string m_CTEMPPRODUCTTYPE;

        [DataMember]
        public string CTEMPPRODUCTTYPE
        {
            get { return m_CTEMPPRODUCTTYPE; }
            set { SetValue(ref m_CTEMPPRODUCTTYPE, value, "CTEMPPRODUCTTYPE"); }
        }

        private string m_CTRANSACTIONTYPE;

        [DataMember]
        public string CTRANSACTIONTYPE
        {
            get { return m_CTRANSACTIONTYPE; }
            set { SetValue(ref m_CTRANSACTIONTYPE, value, "CTRANSACTIONTYPE"); }
        }

        private string m_CTYPE;

        [DataMember]
        public string CTYPE
        {
            get { return m_CTYPE; }
            set { SetValue(ref m_CTYPE, value, "CTYPE"); }
        }

        /// <summary>
        /// cFileName keeps its lower-case prefix on the wire, because DataMember names are
        /// case-sensitive and taken from the property unchanged.
        /// </summary>
        private string m_cFileName;

        [DataMember]
        public string cFileName
        {
            get { return m_cFileName; }
            set { SetValue(ref m_cFileName, value, "cFileName"); }
        }
    }
}

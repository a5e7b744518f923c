/*
 * Data contract for one DP record deriving from ModelBase; each property keeps a private m_
 * backing field, and its setter calls the inherited SetValue with that field by reference, the new
 * value and the property name as a string. Since [DataMember] is on the properties,
 * deserialization writes each value through SetValue too, in the serializer's member order, which
 * is alphabetical by default. Members mix strings, bools, ints and a long, so their defaults
 * differ: null, false and 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DPDetailsSC : ModelBase<DPDetailsSC>
    {
        private string m_Cdpcode;

        [DataMember]
        public string Cdpcode
        {
            get { return m_Cdpcode; }
            // This literal must stay equal to the property name; SetValue receives it only as
            // text, so a rename that misses it goes unnoticed by the compiler.
            set { SetValue(ref m_Cdpcode, value, "Cdpcode"); }
        }

        private string m_Cdpid;

        [DataMember]
        public string Cdpid
        {
            get { return m_Cdpid; }
            set { SetValue(ref m_Cdpid, value, "Cdpid"); }
        }

        /// <summary>
        /// Held as a long, so values past int.MaxValue (2,147,483,647) fit; unset it reads 0.
        /// </summary>
        private long m_Ndptransno;

        [DataMember]
        public long Ndptransno
        {
            get { return m_Ndptransno; }
            set { SetValue(ref m_Ndptransno, value, "Ndptransno"); }
        }

        private string m_Cpoagiven;

        [DataMember]
        public string Cpoagiven
        {
            get { return m_Cpoagiven; }
            set { SetValue(ref m_Cpoagiven, value, "Cpoagiven"); }
        }

        /// <summary>
        /// Cbenaccount and Cbenificiaryaccount are distinct members with separate fields; setting
        /// one leaves the other unchanged.
        /// </summary>
        private string m_Cbenaccount;

        [DataMember]
        public string Cbenaccount
        {
            get { return m_Cbenaccount; }
            set { SetValue(ref m_Cbenaccount, value, "Cbenaccount"); }
        }

        /// <summary>
        /// Cdefault is a string while Ndefault is a bool; the two are stored independently and
        /// nothing here keeps them in agreement.
        /// </summary>
        private string m_Cdefault;

        [DataMember]
        public string Cdefault
        {
            get { return m_Cdefault; }
            set { SetValue(ref m_Cdefault, value, "Cdefault"); }
        }

        private string m_Cdpproddesc;

        [DataMember]
        public string Cdpproddesc
        {
            get { return m_Cdpproddesc; }
            set { SetValue(ref m_Cdpproddesc, value, "Cdpproddesc"); }
        }

        private string m_Cexchangecode;

        [DataMember]
        public string Cexchangecode
        {
            get { return m_Cexchangecode; }
            set { SetValue(ref m_Cexchangecode, value, "Cexchangecode"); }
        }

        /// <summary>
        /// Cmarginbenifit keeps its spelling because the property name is also its serialized
        /// element name.
        /// </summary>
        private string m_Cmarginbenifit;

        [DataMember]
        public string Cmarginbenifit
        {
            get { return m_Cmarginbenifit; }
            set { SetValue(ref m_Cmarginbenifit, value, "Cmarginbenifit"); }
        }

        private string m_Crestrict;

        [DataMember]
        public string Crestrict
        {
            get { return m_Crestrict; }
            set { SetValue(ref m_Crestrict, value, "Crestrict"); }
        }

        private bool m_Ndefault;

        [DataMember]
        public bool Ndefault
        {
            get { return m_Ndefault; }
            set { SetValue(ref m_Ndefault, value, "Ndefault"); }
        }

        /// <summary>
        /// Productcode is an int while Cdpproductcode is a string; each is set on its own, so a
        /// caller filling one does not fill the other.
        /// </summary>
        private int m_Productcode;

        [DataMember]
        public int Productcode
        {
            get { return m_Productcode; }
            set { SetValue(ref m_Productcode, value, "Productcode"); }
        }

        private string m_Productname;

        [DataMember]
        public string Productname
        {
            get { return m_Productname; }
            set { SetValue(ref m_Productname, value, "Productname"); }
        }

        private string m_CDprecoveryflag;

        [DataMember]
        public string CDprecoveryflag
        {
            get { return m_CDprecoveryflag; }
            set { SetValue(ref m_CDprecoveryflag, value, "CDprecoveryflag"); }
        }

        private string m_CDdpiflag;

        [DataMember]
        public string CDdpiflag
        {
            get { return m_CDdpiflag; }
            set { SetValue(ref m_CDdpiflag, value, "CDdpiflag"); }
        }

        /// <summary>
        /// nSpicenonpoa and nSpicepoa are ints that default to 0, so an unset value cannot be told
        /// apart from zero.
        /// </summary>
        private int m_nSpicenonpoa;

        [DataMember]
        public int nSpicenonpoa
        {
            get { return m_nSpicenonpoa; }
            set { SetValue(ref m_nSpicenonpoa, value, "nSpicenonpoa"); }
        }

        private int m_nSpicepoa;

        [DataMember]
        public int nSpicepoa
        {
            get { return m_nSpicepoa; }
            set { SetValue(ref m_nSpicepoa, value, "nSpicepoa"); }
        }

        /// <summary>
        /// A bool despite the C prefix most string members here use, so it serializes as true or
        /// false and never as nil.
        /// </summary>
        private bool m_Cdeldpflag;

        [DataMember]
        public bool Cdeldpflag
        {
            get { return m_Cdeldpflag; }
            set { SetValue(ref m_Cdeldpflag, value, "Cdeldpflag"); }
        }

        private string m_CDpName;

        [DataMember]
        public string CDpName
        {
            get { return m_CDpName; }
            set { SetValue(ref m_CDpName, value, "CDpName"); }
        }

        private string m_Cbenificiaryaccount;

        [DataMember]
        public string Cbenificiaryaccount
        {
            get { return m_Cbenificiaryaccount; }
            set { SetValue(ref m_Cbenificiaryaccount, value, "Cbenificiaryaccount"); }
        }

        private string m_Cdpproductcode;

        [DataMember]
        public string Cdpproductcode
        {
            get { return m_Cdpproductcode; }
            set { SetValue(ref m_Cdpproductcode, value, "Cdpproductcode"); }
        }
    }
}

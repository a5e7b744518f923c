/*
 * Bindable record of nineteen properties, each backed by a private m_ field and assigned through
 * SetValue inherited from ModelBase<modScripWiseDematDetails>, with the property name passed as a
 * string literal. Unlike most members of the other param classes, NProdCd, DEXECDATE and NQTY are
 * nullable. That lets them carry "no value", which is distinct from 0 or DateTime.MinValue. The
 * remaining members are strings, apart from the int NRowhandle.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modScripWiseDematDetails : ModelBase<modScripWiseDematDetails>
    {
        private string m_CDPCode;

        [DataMember]
        public string CDPCode
        {
            get { return m_CDPCode; }
            set { SetValue(ref m_CDPCode, value, "CDPCode"); }
        }

        private string m_CDPID;

        [DataMember]
        public string CDPID
        {
            get { return m_CDPID; }
            set { SetValue(ref m_CDPID, value, "CDPID"); }
        }

        private string m_CCLIENTNAME;

        [DataMember]
        public string CCLIENTNAME
        {
            get { return m_CCLIENTNAME; }
            set { SetValue(ref m_CCLIENTNAME, value, "CCLIENTNAME"); }
        }

        private string m_CCLIENTCODE;

        [DataMember]
        public string CCLIENTCODE
        {
            get { return m_CCLIENTCODE; }
            set { SetValue(ref m_CCLIENTCODE, value, "CCLIENTCODE"); }
        }

        private string m_CODE;

        [DataMember]
        public string CODE
        {
            get { return m_CODE; }
            set { SetValue(ref m_CODE, value, "CODE"); }
        }

        private string m_CBrCd;

        [DataMember]
        public string CBrCd
        {
            get { return m_CBrCd; }
            set { SetValue(ref m_CBrCd, value, "CBrCd"); }
        }

        private string m_CFLAG;

        [DataMember]
        public string CFLAG
        {
            get { return m_CFLAG; }
            set { SetValue(ref m_CFLAG, value, "CFLAG"); }
        }

        /// <summary>
        /// NProdCd is a short?, so it is limited to the range -32768 to 32767 and is null until
        /// set.
        /// </summary>
        private short? m_NProdCd;

        [DataMember]
        public short? NProdCd
        {
            get { return m_NProdCd; }
            set { SetValue(ref m_NProdCd, value, "NProdCd"); }
        }

        private string m_CDCCODE;

        [DataMember]
        public string CDCCODE
        {
            get { return m_CDCCODE; }
            set { SetValue(ref m_CDCCODE, value, "CDCCODE"); }
        }

        /// <summary>
        /// gvnDepository keeps its lower-case spelling as its serialized name, because the
        /// attribute sets no Name.
        /// </summary>
        private string m_gvnDepository;

        [DataMember]
        public string gvnDepository
        {
            get { return m_gvnDepository; }
            set { SetValue(ref m_gvnDepository, value, "gvnDepository"); }
        }

        /// <summary>
        /// DEXECDATE is a DateTime?, so an unset date serializes as null instead of
        /// DateTime.MinValue.
        /// </summary>
        private DateTime? m_DEXECDATE;

        [DataMember]
        public DateTime? DEXECDATE
        {
            get { return m_DEXECDATE; }
            set { SetValue(ref m_DEXECDATE, value, "DEXECDATE"); }
        }

        private string m_CDCNAME;

        [DataMember]
        public string CDCNAME
        {
            get { return m_CDCNAME; }
            set { SetValue(ref m_CDCNAME, value, "CDCNAME"); }
        }

        /// <summary>
        /// NRowhandle is a plain int that defaults to 0, unlike the nullable numeric members around
        /// it.
        /// </summary>
        private int m_NRowhandle;

        [DataMember]
        public int NRowhandle
        {
            get { return m_NRowhandle; }
            set { SetValue(ref m_NRowhandle, value, "NRowhandle"); }
        }

        private string m_GroupDpCode;

        [DataMember]
        public string GroupDpCode
        {
            get { return m_GroupDpCode; }
            set { SetValue(ref m_GroupDpCode, value, "GroupDpCode"); }
        }

        private string m_GroupDpId;

        [DataMember]
        public string GroupDpId
        {
            get { return m_GroupDpId; }
            set { SetValue(ref m_GroupDpId, value, "GroupDpId"); }
        }

        /// <summary>
        /// NQTY is a double?, so it can hold fractions, and null means no value was supplied.
        /// Arithmetic on it needs a null check or GetValueOrDefault().
        /// </summary>
        private double? m_NQTY;

        [DataMember]
        public double? NQTY
        {
            get { return m_NQTY; }
            set { SetValue(ref m_NQTY, value, "NQTY"); }
        }

        private string m_CDESC;

        [DataMember]
        public string CDESC
        {
            get { return m_CDESC; }
            set { SetValue(ref m_CDESC, value, "CDESC"); }
        }

        /// <summary>
        /// DelAmt and DelQty are strings even though NQTY is numeric. Convert them explicitly, for
        /// example with double.Parse on the text, before combining them with NQTY.
        /// </summary>
        private string m_DelAmt;

        [DataMember]
        public string DelAmt
        {
            get { return m_DelAmt; }
            set { SetValue(ref m_DelAmt, value, "DelAmt"); }
        }

        private string m_DelQty;

        [DataMember]
        public string DelQty
        {
            get { return m_DelQty; }
            set { SetValue(ref m_DelQty, value, "DelQty"); }
        }
    }
}

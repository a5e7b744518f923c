/*
 * Describes one row as a serializable object whose properties each store their value in a private
 * m_ field and write it only through SetValue, inherited from
 * ModelBase<BeneficiaryDivAllocationSC>. Getters return the field directly, so every write,
 * including those the data contract serializer makes while rebuilding an instance, passes through
 * SetValue. The members cover scrip, amount and journal details, narration lines, account codes
 * and client attributes, and none is computed from another inside the class.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// The generic argument is this class itself, so the base type is specialised to exactly this
    /// type.
    /// </summary>
    [DataContract]
    public class BeneficiaryDivAllocationSC : ModelBase<BeneficiaryDivAllocationSC>
    {
        /// <summary>
        /// The backing fields carry no [DataMember]; only the properties do, so the serializer
        /// reads and writes through the properties rather than touching the fields.
        /// </summary>
        private string m_CSCRIPCODE;

        [DataMember]
        public string CSCRIPCODE
        {
            get { return m_CSCRIPCODE; }
            // Each setter passes its field by ref along with the property name as a literal
            // string, and the compiler does not check that literal, so renaming a property means
            // editing the string as well or SetValue receives a stale name.
            set { SetValue(ref m_CSCRIPCODE, value, "CSCRIPCODE"); }
        }

        private string m_CSCRIPNAME;

        [DataMember]
        public string CSCRIPNAME
        {
            get { return m_CSCRIPNAME; }
            set { SetValue(ref m_CSCRIPNAME, value, "CSCRIPNAME"); }
        }

        private int m_NRATEPERSHARE;

        /// <summary>
        /// NRATEPERSHARE and NTOTALAMOUNT are ints while NAMOUNTALLOCATE is a double, so assigning
        /// a computed double to them needs an explicit cast that truncates, turning 12.75 into 12.
        /// </summary>
        [DataMember]
        public int NRATEPERSHARE
        {
            get { return m_NRATEPERSHARE; }
            set { SetValue(ref m_NRATEPERSHARE, value, "NRATEPERSHARE"); }
        }

        private long m_JVNUMBER;

        /// <summary>
        /// JVNUMBER is a long, so it can hold values beyond the int limit of 2,147,483,647.
        /// </summary>
        [DataMember]
        public long JVNUMBER
        {
            get { return m_JVNUMBER; }
            set { SetValue(ref m_JVNUMBER, value, "JVNUMBER"); }
        }

        private double m_NAMOUNTALLOCATE;

        /// <summary>
        /// NAMOUNTALLOCATE is a double, so adding amounts can carry binary rounding; for example,
        /// 0.1 + 0.2 gives 0.30000000000000004.
        /// </summary>
        [DataMember]
        public double NAMOUNTALLOCATE
        {
            get { return m_NAMOUNTALLOCATE; }
            set { SetValue(ref m_NAMOUNTALLOCATE, value, "NAMOUNTALLOCATE"); }
        }

        private int m_NTOTALAMOUNT;

        [DataMember]
        public int NTOTALAMOUNT
        {
            get { return m_NTOTALAMOUNT; }
            set { SetValue(ref m_NTOTALAMOUNT, value, "NTOTALAMOUNT"); }
        }

        private string m_CEXCHCODE;

        [DataMember]
        public string CEXCHCODE
        {
            get { return m_CEXCHCODE; }
            set { SetValue(ref m_CEXCHCODE, value, "CEXCHCODE"); }
        }

        private string m_NARRATION1;

        /// <summary>
        /// The four narration lines are separate properties, so setting all of them makes four
        /// separate SetValue calls, one per line.
        /// </summary>
        [DataMember]
        public string NARRATION1
        {
            get { return m_NARRATION1; }
            set { SetValue(ref m_NARRATION1, value, "NARRATION1"); }
        }

        private string m_NARRATION2;

        [DataMember]
        public string NARRATION2
        {
            get { return m_NARRATION2; }
            set { SetValue(ref m_NARRATION2, value, "NARRATION2"); }
        }

        private string m_NARRATION3;

        [DataMember]
        public string NARRATION3
        {
            get { return m_NARRATION3; }
            set { SetValue(ref m_NARRATION3, value, "NARRATION3"); }
        }

        private string m_NARRATION4;

        [DataMember]
        public string NARRATION4
        {
            get { return m_NARRATION4; }
            set { SetValue(ref m_NARRATION4, value, "NARRATION4"); }
        }

        private string m_SERIESCODE;

        /// <summary>
        /// SERIESCODE is a string and nSelectedseries further down is an int, and the class does
        /// not link the two.
        /// </summary>
        [DataMember]
        public string SERIESCODE
        {
            get { return m_SERIESCODE; }
            set { SetValue(ref m_SERIESCODE, value, "SERIESCODE"); }
        }

        private int m_nAutogeneNarration;

        /// <summary>
        /// nAutogeneNarration is an int rather than a bool, so the class accepts any integer here.
        /// </summary>
        [DataMember]
        public int nAutogeneNarration
        {
            get { return m_nAutogeneNarration; }
            set { SetValue(ref m_nAutogeneNarration, value, "nAutogeneNarration"); }
        }

        private DateTime m_tdValiduptodt;

        /// <summary>
        /// tdValiduptodt, tdEnddate and tdJvdate are DateTime values that stay at DateTime.MinValue
        /// if never assigned, and no ordering between them is enforced.
        /// </summary>
        [DataMember]
        public DateTime tdValiduptodt
        {
            get { return m_tdValiduptodt; }
            set { SetValue(ref m_tdValiduptodt, value, "tdValiduptodt"); }
        }

        private string m_CBENDPCODE;

        [DataMember]
        public string CBENDPCODE
        {
            get { return m_CBENDPCODE; }
            set { SetValue(ref m_CBENDPCODE, value, "CBENDPCODE"); }
        }

        private string m_CBENDPID;

        [DataMember]
        public string CBENDPID
        {
            get { return m_CBENDPID; }
            set { SetValue(ref m_CBENDPID, value, "CBENDPID"); }
        }

        private string m_CBOOKTYPE;

        [DataMember]
        public string CBOOKTYPE
        {
            get { return m_CBOOKTYPE; }
            set { SetValue(ref m_CBOOKTYPE, value, "CBOOKTYPE"); }
        }

        private string m_CBOOKTYPECODE;

        [DataMember]
        public string CBOOKTYPECODE
        {
            get { return m_CBOOKTYPECODE; }
            set { SetValue(ref m_CBOOKTYPECODE, value, "CBOOKTYPECODE"); }
        }

        private string m_CDIVDEBITAC;

        /// <summary>
        /// Account codes and their names sit in separate properties (CDIVDEBITAC with
        /// CDIVDEBITACNAME, CTDSCREDITAC with CTDSCRACNAME), and nothing here keeps a code and its
        /// name in step.
        /// </summary>
        [DataMember]
        public string CDIVDEBITAC
        {
            get { return m_CDIVDEBITAC; }
            set { SetValue(ref m_CDIVDEBITAC, value, "CDIVDEBITAC"); }
        }

        private string m_CTDSCREDITAC;

        [DataMember]
        public string CTDSCREDITAC
        {
            get { return m_CTDSCREDITAC; }
            set { SetValue(ref m_CTDSCREDITAC, value, "CTDSCREDITAC"); }
        }

        private string m_NHOLDINGQTY;

        /// <summary>
        /// NHOLDINGQTY, NQUANTITYSTATUS and NCLIENTHOLDING are strings, so numeric use requires
        /// parsing, and string comparison would order "100" before "20".
        /// </summary>
        [DataMember]
        public string NHOLDINGQTY
        {
            get { return m_NHOLDINGQTY; }
            set { SetValue(ref m_NHOLDINGQTY, value, "NHOLDINGQTY"); }
        }

        private string m_CBRCODE;

        [DataMember]
        public string CBRCODE
        {
            get { return m_CBRCODE; }
            set { SetValue(ref m_CBRCODE, value, "CBRCODE"); }
        }

        private string m_CCATEGORY;

        [DataMember]
        public string CCATEGORY
        {
            get { return m_CCATEGORY; }
            set { SetValue(ref m_CCATEGORY, value, "CCATEGORY"); }
        }

        private string m_CDIVDEBITACNAME;

        [DataMember]
        public string CDIVDEBITACNAME
        {
            get { return m_CDIVDEBITACNAME; }
            set { SetValue(ref m_CDIVDEBITACNAME, value, "CDIVDEBITACNAME"); }
        }

        private string m_CODE;

        [DataMember]
        public string CODE
        {
            get { return m_CODE; }
            set { SetValue(ref m_CODE, value, "CODE"); }
        }

        private string m_CTDSCRACNAME;

        [DataMember]
        public string CTDSCRACNAME
        {
            get { return m_CTDSCRACNAME; }
            set { SetValue(ref m_CTDSCRACNAME, value, "CTDSCRACNAME"); }
        }

        private string m_NQUANTITYSTATUS;

        [DataMember]
        public string NQUANTITYSTATUS
        {
            get { return m_NQUANTITYSTATUS; }
            set { SetValue(ref m_NQUANTITYSTATUS, value, "NQUANTITYSTATUS"); }
        }

        private int m_nCorrelate;

        /// <summary>
        /// nCorrelate, nMarkdebitqty and nSelectedseries are ints with no range limits in this
        /// class.
        /// </summary>
        [DataMember]
        public int nCorrelate
        {
            get { return m_nCorrelate; }
            set { SetValue(ref m_nCorrelate, value, "nCorrelate"); }
        }

        private int m_nMarkdebitqty;

        [DataMember]
        public int nMarkdebitqty
        {
            get { return m_nMarkdebitqty; }
            set { SetValue(ref m_nMarkdebitqty, value, "nMarkdebitqty"); }
        }

        private int m_nSelectedseries;

        [DataMember]
        public int nSelectedseries
        {
            get { return m_nSelectedseries; }
            set { SetValue(ref m_nSelectedseries, value, "nSelectedseries"); }
        }

        private DateTime m_tdEnddate;

        [DataMember]
        public DateTime tdEnddate
        {
            get { return m_tdEnddate; }
            set { SetValue(ref m_tdEnddate, value, "tdEnddate"); }
        }

        private DateTime m_tdJvdate;

        [DataMember]
        public DateTime tdJvdate
        {
            get { return m_tdJvdate; }
            set { SetValue(ref m_tdJvdate, value, "tdJvdate"); }
        }

        private string m_CCLIENTCODE;

        /// <summary>
        /// From here to the end, the client attributes are plain strings that stay null until set,
        /// and setting one to null still routes through SetValue like any other value.
        /// </summary>
        [DataMember]
        public string CCLIENTCODE
        {
            get { return m_CCLIENTCODE; }
            set { SetValue(ref m_CCLIENTCODE, value, "CCLIENTCODE"); }
        }

        private string m_CCLIENTNAME;

        [DataMember]
        public string CCLIENTNAME
        {
            get { return m_CCLIENTNAME; }
            set { SetValue(ref m_CCLIENTNAME, value, "CCLIENTNAME"); }
        }

        private string m_CDEALER;

        [DataMember]
        public string CDEALER
        {
            get { return m_CDEALER; }
            set { SetValue(ref m_CDEALER, value, "CDEALER"); }
        }

        private string m_CFAMILY;

        [DataMember]
        public string CFAMILY
        {
            get { return m_CFAMILY; }
            set { SetValue(ref m_CFAMILY, value, "CFAMILY"); }
        }

        private string m_CINTRODUCER;

        [DataMember]
        public string CINTRODUCER
        {
            get { return m_CINTRODUCER; }
            set { SetValue(ref m_CINTRODUCER, value, "CINTRODUCER"); }
        }

        private string m_CPRODUCT;

        [DataMember]
        public string CPRODUCT
        {
            get { return m_CPRODUCT; }
            set { SetValue(ref m_CPRODUCT, value, "CPRODUCT"); }
        }

        private string m_CRELATIONSHIP;

        [DataMember]
        public string CRELATIONSHIP
        {
            get { return m_CRELATIONSHIP; }
            set { SetValue(ref m_CRELATIONSHIP, value, "CRELATIONSHIP"); }
        }

        private string m_CSUBFAMILY;

        [DataMember]
        public string CSUBFAMILY
        {
            get { return m_CSUBFAMILY; }
            set { SetValue(ref m_CSUBFAMILY, value, "CSUBFAMILY"); }
        }

        private string m_CTEAMLEADER;

        [DataMember]
        public string CTEAMLEADER
        {
            get { return m_CTEAMLEADER; }
            set { SetValue(ref m_CTEAMLEADER, value, "CTEAMLEADER"); }
        }

        private string m_NCLIENTHOLDING;

        /// <summary>
        /// NCLIENTHOLDING is the last member, and any new property should follow the same
        /// field-plus-SetValue pattern so its writes also go through the base class.
        /// </summary>
        [DataMember]
        public string NCLIENTHOLDING
        {
            get { return m_NCLIENTHOLDING; }
            set { SetValue(ref m_NCLIENTHOLDING, value, "NCLIENTHOLDING"); }
        }
    }
}

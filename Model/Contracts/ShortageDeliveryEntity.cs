/*
 * Holds a set of request options as a bindable data contract. Each property keeps its value in a
 * private m_ field and assigns it only by calling ModelBase's SetValue, passing that field by
 * reference and the property name as a literal string. The DataContractSerializer reads and writes
 * these members through the same getters and setters, so deserialized values also pass through
 * SetValue. CreateCopy, by contrast, duplicates the fields directly without calling any setter.
 * The value-typed members are ints, two bools, one short and DateTimes, and among them only
 * TransactionDate can hold null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ShortageDeliveryEntity : ModelBase<ShortageDeliveryEntity>
    {
        /// <summary>
        /// Backing field for AngleSelection, like every m_ field here; apart from CreateCopy, it
        /// changes only through the matching setter.
        /// </summary>
        private int m_AngleSelection;

        [DataMember]
        public int AngleSelection
        {
            get { return m_AngleSelection; }
            // SetValue receives the field by reference so it can assign it in place. The name
            // string is not tied to the property by the compiler, so renaming the property leaves
            // the string as it was.
            set { SetValue(ref m_AngleSelection, value, "AngleSelection"); }
        }

        /// <summary>
        /// OperatorCriteria is a plain string; this class parses nothing in it and passes it on
        /// unchanged.
        /// </summary>
        private string m_OperatorCriteria;

        [DataMember]
        public string OperatorCriteria
        {
            get { return m_OperatorCriteria; }
            set { SetValue(ref m_OperatorCriteria, value, "OperatorCriteria"); }
        }

        /// <summary>
        /// ZipFileName, ZipFileName_1 and ZipFileName_2 are three independent members; assigning
        /// one never changes the others.
        /// </summary>
        private string m_ZipFileName;

        [DataMember]
        public string ZipFileName
        {
            get { return m_ZipFileName; }
            set { SetValue(ref m_ZipFileName, value, "ZipFileName"); }
        }

        private string m_BookType;

        [DataMember]
        public string BookType
        {
            get { return m_BookType; }
            set { SetValue(ref m_BookType, value, "BookType"); }
        }

        private string m_DematFilter;

        [DataMember]
        public string DematFilter
        {
            get { return m_DematFilter; }
            set { SetValue(ref m_DematFilter, value, "DematFilter"); }
        }

        private string m_ExchangeCode;

        [DataMember]
        public string ExchangeCode
        {
            get { return m_ExchangeCode; }
            set { SetValue(ref m_ExchangeCode, value, "ExchangeCode"); }
        }

        private string m_NodelFilter;

        [DataMember]
        public string NodelFilter
        {
            get { return m_NodelFilter; }
            set { SetValue(ref m_NodelFilter, value, "NodelFilter"); }
        }

        private string m_OptionType;

        [DataMember]
        public string OptionType
        {
            get { return m_OptionType; }
            set { SetValue(ref m_OptionType, value, "OptionType"); }
        }

        private string m_PhysicalFilter;

        [DataMember]
        public string PhysicalFilter
        {
            get { return m_PhysicalFilter; }
            set { SetValue(ref m_PhysicalFilter, value, "PhysicalFilter"); }
        }

        /// <summary>
        /// Settlement is an int while SettlementFilter is a string, and nothing in the class keeps
        /// the two in step.
        /// </summary>
        private int m_Settlement;

        [DataMember]
        public int Settlement
        {
            get { return m_Settlement; }
            set { SetValue(ref m_Settlement, value, "Settlement"); }
        }

        private string m_SettlementFilter;

        [DataMember]
        public string SettlementFilter
        {
            get { return m_SettlementFilter; }
            set { SetValue(ref m_SettlementFilter, value, "SettlementFilter"); }
        }

        private string m_TransactionType;

        [DataMember]
        public string TransactionType
        {
            get { return m_TransactionType; }
            set { SetValue(ref m_TransactionType, value, "TransactionType"); }
        }

        /// <summary>
        /// Bools such as FutureGroup and tlDeductrepledge deserialize as false when absent, which
        /// looks the same as an explicit false.
        /// </summary>
        private bool m_FutureGroup;

        [DataMember]
        public bool FutureGroup
        {
            get { return m_FutureGroup; }
            set { SetValue(ref m_FutureGroup, value, "FutureGroup"); }
        }

        private int m_MrgnStk;

        [DataMember]
        public int MrgnStk
        {
            get { return m_MrgnStk; }
            set { SetValue(ref m_MrgnStk, value, "MrgnStk"); }
        }

        /// <summary>
        /// MultipleExchange is a separate string beside ExchangeCode, so both can be set at once
        /// and neither overrides the other here.
        /// </summary>
        private string m_MultipleExchange;

        [DataMember]
        public string MultipleExchange
        {
            get { return m_MultipleExchange; }
            set { SetValue(ref m_MultipleExchange, value, "MultipleExchange"); }
        }

        /// <summary>
        /// NoOfCopies is a short, holding -32768 to 32767. Putting a larger int into it needs an
        /// explicit cast, which wraps in an unchecked context, so 40000 arrives as -25536.
        /// </summary>
        private short m_NoOfCopies;

        [DataMember]
        public short NoOfCopies
        {
            get { return m_NoOfCopies; }
            set { SetValue(ref m_NoOfCopies, value, "NoOfCopies"); }
        }

        /// <summary>
        /// OrderBy is a string while tnAscendingOrder is an int, and the two are stored
        /// independently of each other.
        /// </summary>
        private string m_OrderBy;

        [DataMember]
        public string OrderBy
        {
            get { return m_OrderBy; }
            set { SetValue(ref m_OrderBy, value, "OrderBy"); }
        }

        private string m_ReportType;

        [DataMember]
        public string ReportType
        {
            get { return m_ReportType; }
            set { SetValue(ref m_ReportType, value, "ReportType"); }
        }

        private int m_ShortageToFromExch;

        [DataMember]
        public int ShortageToFromExch
        {
            get { return m_ShortageToFromExch; }
            set { SetValue(ref m_ShortageToFromExch, value, "ShortageToFromExch"); }
        }

        /// <summary>
        /// Not nullable: when it is never set, it keeps DateTime.MinValue, and a reader cannot tell
        /// that apart from an explicit minimum date.
        /// </summary>
        private DateTime m_tdMarketdate;

        [DataMember]
        public DateTime tdMarketdate
        {
            get { return m_tdMarketdate; }
            set { SetValue(ref m_tdMarketdate, value, "tdMarketdate"); }
        }

        private bool m_tlDeductrepledge;

        [DataMember]
        public bool tlDeductrepledge
        {
            get { return m_tlDeductrepledge; }
            set { SetValue(ref m_tlDeductrepledge, value, "tlDeductrepledge"); }
        }

        /// <summary>
        /// The tn members from here on are plain ints, not bools, so any int, including a negative
        /// one, is accepted. Nothing in this class limits them to 0 and 1.
        /// </summary>
        private int m_tnAddbacktopoa;

        [DataMember]
        public int tnAddbacktopoa
        {
            get { return m_tnAddbacktopoa; }
            set { SetValue(ref m_tnAddbacktopoa, value, "tnAddbacktopoa"); }
        }

        private int m_tnAscendingOrder;

        [DataMember]
        public int tnAscendingOrder
        {
            get { return m_tnAscendingOrder; }
            set { SetValue(ref m_tnAscendingOrder, value, "tnAscendingOrder"); }
        }

        private int m_tnGrosslevelRRQ;

        [DataMember]
        public int tnGrosslevelRRQ
        {
            get { return m_tnGrosslevelRRQ; }
            set { SetValue(ref m_tnGrosslevelRRQ, value, "tnGrosslevelRRQ"); }
        }

        private int m_tnIncludeNonPoastocks;

        [DataMember]
        public int tnIncludeNonPoastocks
        {
            get { return m_tnIncludeNonPoastocks; }
            set { SetValue(ref m_tnIncludeNonPoastocks, value, "tnIncludeNonPoastocks"); }
        }

        private int m_tnMarketHoursPayin;

        [DataMember]
        public int tnMarketHoursPayin
        {
            get { return m_tnMarketHoursPayin; }
            set { SetValue(ref m_tnMarketHoursPayin, value, "tnMarketHoursPayin"); }
        }

        private int m_tnUseAgreementnumber;

        [DataMember]
        public int tnUseAgreementnumber
        {
            get { return m_tnUseAgreementnumber; }
            set { SetValue(ref m_tnUseAgreementnumber, value, "tnUseAgreementnumber"); }
        }

        /// <summary>
        /// Exportearlypayinfile is an int like the tn members above, so it too accepts any int
        /// value.
        /// </summary>
        private int m_Exportearlypayinfile;

        [DataMember]
        public int Exportearlypayinfile
        {
            get { return m_Exportearlypayinfile; }
            set { SetValue(ref m_Exportearlypayinfile, value, "Exportearlypayinfile"); }
        }

        /// <summary>
        /// MultipleGroup, like MultipleExchange, is one string rather than a list, so any list it
        /// carries is encoded in its text.
        /// </summary>
        private string m_MultipleGroup;

        [DataMember]
        public string MultipleGroup
        {
            get { return m_MultipleGroup; }
            set { SetValue(ref m_MultipleGroup, value, "MultipleGroup"); }
        }

        private string m_OperationName;

        [DataMember]
        public string OperationName
        {
            get { return m_OperationName; }
            set { SetValue(ref m_OperationName, value, "OperationName"); }
        }

        /// <summary>
        /// The only nullable date in the class: it can hold null, whereas tdMarketdate,
        /// tdPrevtransactiondate and tdRepledgeexecutiondate fall back to DateTime.MinValue.
        /// </summary>
        private DateTime? m_TransactionDate;

        [DataMember]
        public DateTime? TransactionDate
        {
            get { return m_TransactionDate; }
            set { SetValue(ref m_TransactionDate, value, "TransactionDate"); }
        }

        /// <summary>
        /// TransactionTypeName and TransactionType are separate strings; setting one does not fill
        /// in the other.
        /// </summary>
        private string m_TransactionTypeName;

        [DataMember]
        public string TransactionTypeName
        {
            get { return m_TransactionTypeName; }
            set { SetValue(ref m_TransactionTypeName, value, "TransactionTypeName"); }
        }

        private string m_ZipFileName_1;

        [DataMember]
        public string ZipFileName_1
        {
            get { return m_ZipFileName_1; }
            set { SetValue(ref m_ZipFileName_1, value, "ZipFileName_1"); }
        }

        private string m_ZipFileName_2;

        [DataMember]
        public string ZipFileName_2
        {
            get { return m_ZipFileName_2; }
            set { SetValue(ref m_ZipFileName_2, value, "ZipFileName_2"); }
        }

        /// <summary>
        /// passCSVFile and tccsvfilename are separate strings, and this class keeps no link between
        /// them.
        /// </summary>
        private string m_passCSVFile;

        [DataMember]
        public string passCSVFile
        {
            get { return m_passCSVFile; }
            set { SetValue(ref m_passCSVFile, value, "passCSVFile"); }
        }

        private string m_tcNbfcfirm;

        [DataMember]
        public string tcNbfcfirm
        {
            get { return m_tcNbfcfirm; }
            set { SetValue(ref m_tcNbfcfirm, value, "tcNbfcfirm"); }
        }

        private string m_tcPoatomarketpayinsettlementfilter;

        [DataMember]
        public string tcPoatomarketpayinsettlementfilter
        {
            get { return m_tcPoatomarketpayinsettlementfilter; }
            set { SetValue(ref m_tcPoatomarketpayinsettlementfilter, value, "tcPoatomarketpayinsettlementfilter"); }
        }

        private string m_tcProductfilter;

        [DataMember]
        public string tcProductfilter
        {
            get { return m_tcProductfilter; }
            set { SetValue(ref m_tcProductfilter, value, "tcProductfilter"); }
        }

        private string m_tccsvfilename;

        [DataMember]
        public string tccsvfilename
        {
            get { return m_tccsvfilename; }
            set { SetValue(ref m_tccsvfilename, value, "tccsvfilename"); }
        }

        /// <summary>
        /// Like tdMarketdate, tdPrevtransactiondate and tdRepledgeexecutiondate read as
        /// DateTime.MinValue when unset.
        /// </summary>
        private DateTime m_tdPrevtransactiondate;

        [DataMember]
        public DateTime tdPrevtransactiondate
        {
            get { return m_tdPrevtransactiondate; }
            set { SetValue(ref m_tdPrevtransactiondate, value, "tdPrevtransactiondate"); }
        }

        private DateTime m_tdRepledgeexecutiondate;

        [DataMember]
        public DateTime tdRepledgeexecutiondate
        {
            get { return m_tdRepledgeexecutiondate; }
            set { SetValue(ref m_tdRepledgeexecutiondate, value, "tdRepledgeexecutiondate"); }
        }

        /// <summary>
        /// tnEncyrption is an int, so nothing in this class limits it to 0 and 1.
        /// </summary>
        private int m_tnEncyrption;

        [DataMember]
        public int tnEncyrption
        {
            get { return m_tnEncyrption; }
            set { SetValue(ref m_tnEncyrption, value, "tnEncyrption"); }
        }

        /// <summary>A copy of this entity, with the same values.</summary>
        public ShortageDeliveryEntity CreateCopy()
        {
            // MemberwiseClone makes a shallow copy without calling any constructor or setter, so
            // SetValue does not run for the copy. Every field declared here is a value type or an
            // immutable string, so changing the copy's properties later does not affect the
            // original. Any reference-typed fields inherited from ModelBase are shared between the
            // original and the copy.
            return (ShortageDeliveryEntity)MemberwiseClone();
        }
    }
}

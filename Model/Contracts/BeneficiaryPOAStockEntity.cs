/*
 * Collects the options for one request as a serializable object whose properties all write through
 * SetValue, inherited from ModelBase<BeneficiaryPOAStockEntity>. It mixes string codes and ranges,
 * int switches and DateTime bounds. None of them is derived from or checked against another inside
 * the class; each switch and each code is stored on its own, and readers decide how they combine.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// The base type is ModelBase specialised to this class itself, the same pattern
    /// BeneficiaryDivAllocationSC uses.
    /// </summary>
    [DataContract]
    public class BeneficiaryPOAStockEntity : ModelBase<BeneficiaryPOAStockEntity>
    {
        /// <summary>
        /// Private m_ fields hold the values, and only the properties carry [DataMember], so
        /// deserialization goes through the setters and therefore through SetValue.
        /// </summary>
        private string m_PerPOAString;

        [DataMember]
        public string PerPOAString
        {
            get { return m_PerPOAString; }
            // The name literal passed to SetValue matches the property name, but it is a plain
            // string, so a rename must update it by hand.
            set { SetValue(ref m_PerPOAString, value, "PerPOAString"); }
        }

        private string m_DematString;

        [DataMember]
        public string DematString
        {
            get { return m_DematString; }
            set { SetValue(ref m_DematString, value, "DematString"); }
        }

        private string m_POAString;

        [DataMember]
        public string POAString
        {
            get { return m_POAString; }
            set { SetValue(ref m_POAString, value, "POAString"); }
        }

        private int m_EntireExchange;

        /// <summary>
        /// EntireExchange, EntireDP, EntireClients, EntireDate, EntireCompanies and tnEntirescrips
        /// are ints rather than bools, so any integer is accepted, and zero is the value when one
        /// is never set.
        /// </summary>
        [DataMember]
        public int EntireExchange
        {
            get { return m_EntireExchange; }
            set { SetValue(ref m_EntireExchange, value, "EntireExchange"); }
        }

        private int m_EntireDP;

        [DataMember]
        public int EntireDP
        {
            get { return m_EntireDP; }
            set { SetValue(ref m_EntireDP, value, "EntireDP"); }
        }

        private int m_EntireClients;

        [DataMember]
        public int EntireClients
        {
            get { return m_EntireClients; }
            set { SetValue(ref m_EntireClients, value, "EntireClients"); }
        }

        private string m_DPCode;

        [DataMember]
        public string DPCode
        {
            get { return m_DPCode; }
            set { SetValue(ref m_DPCode, value, "DPCode"); }
        }

        private string m_EndCode;

        /// <summary>
        /// StartCode and EndCode are stored exactly as given, with no ordering or trimming here, so
        /// any range comparison is up to the reader.
        /// </summary>
        [DataMember]
        public string EndCode
        {
            get { return m_EndCode; }
            set { SetValue(ref m_EndCode, value, "EndCode"); }
        }

        private int m_EntireDate;

        [DataMember]
        public int EntireDate
        {
            get { return m_EntireDate; }
            set { SetValue(ref m_EntireDate, value, "EntireDate"); }
        }

        private string m_StartCode;

        [DataMember]
        public string StartCode
        {
            get { return m_StartCode; }
            set { SetValue(ref m_StartCode, value, "StartCode"); }
        }

        private string m_DPID;

        [DataMember]
        public string DPID
        {
            get { return m_DPID; }
            set { SetValue(ref m_DPID, value, "DPID"); }
        }

        private int m_EntireCompanies;

        [DataMember]
        public int EntireCompanies
        {
            get { return m_EntireCompanies; }
            set { SetValue(ref m_EntireCompanies, value, "EntireCompanies"); }
        }

        private string m_ExchangeName;

        [DataMember]
        public string ExchangeName
        {
            get { return m_ExchangeName; }
            set { SetValue(ref m_ExchangeName, value, "ExchangeName"); }
        }

        private DateTime m_IlliquidDate;

        /// <summary>
        /// IlliquidDate, MarketRateDate, POADate, StartDate and EndDate are DateTime values that
        /// default to DateTime.MinValue, and StartDate is not checked to come before EndDate.
        /// </summary>
        [DataMember]
        public DateTime IlliquidDate
        {
            get { return m_IlliquidDate; }
            set { SetValue(ref m_IlliquidDate, value, "IlliquidDate"); }
        }

        private DateTime m_MarketRateDate;

        [DataMember]
        public DateTime MarketRateDate
        {
            get { return m_MarketRateDate; }
            set { SetValue(ref m_MarketRateDate, value, "MarketRateDate"); }
        }

        private DateTime m_POADate;

        [DataMember]
        public DateTime POADate
        {
            get { return m_POADate; }
            set { SetValue(ref m_POADate, value, "POADate"); }
        }

        private int m_ProductSelected;

        [DataMember]
        public int ProductSelected
        {
            get { return m_ProductSelected; }
            set { SetValue(ref m_ProductSelected, value, "ProductSelected"); }
        }

        private string m_tcEndscripcode;

        /// <summary>
        /// tcStartscripcode and tcEndscripcode are a second start/end pair of strings alongside
        /// StartCode and EndCode, with no check between them.
        /// </summary>
        [DataMember]
        public string tcEndscripcode
        {
            get { return m_tcEndscripcode; }
            set { SetValue(ref m_tcEndscripcode, value, "tcEndscripcode"); }
        }

        private string m_tcStartscripcode;

        [DataMember]
        public string tcStartscripcode
        {
            get { return m_tcStartscripcode; }
            set { SetValue(ref m_tcStartscripcode, value, "tcStartscripcode"); }
        }

        private DateTime m_EndDate;

        [DataMember]
        public DateTime EndDate
        {
            get { return m_EndDate; }
            set { SetValue(ref m_EndDate, value, "EndDate"); }
        }

        private int m_IlliquidCriteria;

        /// <summary>
        /// IlliquidCriteria, LASClients, LASValuations and tnSebimtfclients are ints with no limits
        /// set in this class.
        /// </summary>
        [DataMember]
        public int IlliquidCriteria
        {
            get { return m_IlliquidCriteria; }
            set { SetValue(ref m_IlliquidCriteria, value, "IlliquidCriteria"); }
        }

        private int m_LASClients;

        [DataMember]
        public int LASClients
        {
            get { return m_LASClients; }
            set { SetValue(ref m_LASClients, value, "LASClients"); }
        }

        private int m_LASValuations;

        [DataMember]
        public int LASValuations
        {
            get { return m_LASValuations; }
            set { SetValue(ref m_LASValuations, value, "LASValuations"); }
        }

        private DateTime m_StartDate;

        [DataMember]
        public DateTime StartDate
        {
            get { return m_StartDate; }
            set { SetValue(ref m_StartDate, value, "StartDate"); }
        }

        private int m_tnEntirescrips;

        [DataMember]
        public int tnEntirescrips
        {
            get { return m_tnEntirescrips; }
            set { SetValue(ref m_tnEntirescrips, value, "tnEntirescrips"); }
        }

        private int m_tnSebimtfclients;

        [DataMember]
        public int tnSebimtfclients
        {
            get { return m_tnSebimtfclients; }
            set { SetValue(ref m_tnSebimtfclients, value, "tnSebimtfclients"); }
        }

        private string m_SendOptionTo;

        /// <summary>
        /// SendOptionTo, CompanySelected, OrderBy and ProductCode are strings, while
        /// ProductSelected, ProductName and OrderData are ints.
        /// </summary>
        [DataMember]
        public string SendOptionTo
        {
            get { return m_SendOptionTo; }
            set { SetValue(ref m_SendOptionTo, value, "SendOptionTo"); }
        }

        private string m_CompanySelected;

        [DataMember]
        public string CompanySelected
        {
            get { return m_CompanySelected; }
            set { SetValue(ref m_CompanySelected, value, "CompanySelected"); }
        }

        private string m_OrderBy;

        [DataMember]
        public string OrderBy
        {
            get { return m_OrderBy; }
            set { SetValue(ref m_OrderBy, value, "OrderBy"); }
        }

        private string m_ProductCode;

        [DataMember]
        public string ProductCode
        {
            get { return m_ProductCode; }
            set { SetValue(ref m_ProductCode, value, "ProductCode"); }
        }

        private int m_ProductName;

        /// <summary>
        /// ProductName holds an int, so assigning text to it does not compile, and callers must
        /// pass a number here.
        /// </summary>
        [DataMember]
        public int ProductName
        {
            get { return m_ProductName; }
            set { SetValue(ref m_ProductName, value, "ProductName"); }
        }

        private int m_OrderData;

        /// <summary>
        /// OrderData is an int and OrderBy is a string; the class keeps both and links neither to
        /// the other.
        /// </summary>
        [DataMember]
        public int OrderData
        {
            get { return m_OrderData; }
            set { SetValue(ref m_OrderData, value, "OrderData"); }
        }
    }
}

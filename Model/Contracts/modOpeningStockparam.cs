/*
 * Bindable parameter object of six string properties, each backed by a private m_ field and
 * assigned through SetValue inherited from ModelBase<modOpeningStockparam>. Only the public
 * properties carry [DataMember], so the serialized form uses the property names and not the
 * fields. Every value stays null until a caller sets it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modOpeningStockparam : ModelBase<modOpeningStockparam>
    {
        private string m_ClientCode;

        [DataMember]
        public string ClientCode
        {
            get { return m_ClientCode; }
            // The third argument is the property's own name as a string literal, as in every
            // setter here; keep it identical to the property name if the property is renamed.
            set { SetValue(ref m_ClientCode, value, "ClientCode"); }
        }

        private string m_BranchCode;

        [DataMember]
        public string BranchCode
        {
            get { return m_BranchCode; }
            set { SetValue(ref m_BranchCode, value, "BranchCode"); }
        }

        private string m_ClientName;

        [DataMember]
        public string ClientName
        {
            get { return m_ClientName; }
            set { SetValue(ref m_ClientName, value, "ClientName"); }
        }

        private string m_OptionClicked;

        [DataMember]
        public string OptionClicked
        {
            get { return m_OptionClicked; }
            set { SetValue(ref m_OptionClicked, value, "OptionClicked"); }
        }

        private string m_StockCtgry;

        [DataMember]
        public string StockCtgry
        {
            get { return m_StockCtgry; }
            set { SetValue(ref m_StockCtgry, value, "StockCtgry"); }
        }

        private string m_filename;

        [DataMember]
        public string filename
        {
            get { return m_filename; }
            set { SetValue(ref m_filename, value, "filename"); }
        }
    }
}

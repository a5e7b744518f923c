using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modNBFCtoPOAparam : ModelBase<modNBFCtoPOAparam>
    {
        private List<ComboBoxData> m_SelectedCriteria;

        [DataMember]
        public List<ComboBoxData> SelectedCriteria
        {
            get { return m_SelectedCriteria; }
            set { SetValue(ref m_SelectedCriteria, value, "SelectedCriteria"); }
        }

        private List<BranchHoldDetails> m_SelectedBranch;

        [DataMember]
        public List<BranchHoldDetails> SelectedBranch
        {
            get { return m_SelectedBranch; }
            set { SetValue(ref m_SelectedBranch, value, "SelectedBranch"); }
        }

        private List<GetBenMaster> m_SelectedDp;

        [DataMember]
        public List<GetBenMaster> SelectedDp
        {
            get { return m_SelectedDp; }
            set { SetValue(ref m_SelectedDp, value, "SelectedDp"); }
        }

        private string m_SelectedBeneficiary;

        [DataMember]
        public string SelectedBeneficiary
        {
            get { return m_SelectedBeneficiary; }
            set { SetValue(ref m_SelectedBeneficiary, value, "SelectedBeneficiary"); }
        }

        private string m_DateSetting;

        [DataMember]
        public string DateSetting
        {
            get { return m_DateSetting; }
            set { SetValue(ref m_DateSetting, value, "DateSetting"); }
        }

        private DateTime m_Execdt;

        [DataMember]
        public DateTime Execdt
        {
            get { return m_Execdt; }
            set { SetValue(ref m_Execdt, value, "Execdt"); }
        }

        private DateTime m_PoaHldgdt;

        [DataMember]
        public DateTime PoaHldgdt
        {
            get { return m_PoaHldgdt; }
            set { SetValue(ref m_PoaHldgdt, value, "PoaHldgdt"); }
        }

        private DateTime m_Poadate;

        [DataMember]
        public DateTime Poadate
        {
            get { return m_Poadate; }
            set { SetValue(ref m_Poadate, value, "Poadate"); }
        }

        private DateTime m_Transferdt;

        [DataMember]
        public DateTime Transferdt
        {
            get { return m_Transferdt; }
            set { SetValue(ref m_Transferdt, value, "Transferdt"); }
        }

        private DateTime m_Trasdt;

        [DataMember]
        public DateTime Trasdt
        {
            get { return m_Trasdt; }
            set { SetValue(ref m_Trasdt, value, "Trasdt"); }
        }

        private double m_tnAdditionalpercentage;

        [DataMember]
        public double tnAdditionalpercentage
        {
            get { return m_tnAdditionalpercentage; }
            set { SetValue(ref m_tnAdditionalpercentage, value, "tnAdditionalpercentage"); }
        }

        private string m_DisableCtrl;

        [DataMember]
        public string DisableCtrl
        {
            get { return m_DisableCtrl; }
            set { SetValue(ref m_DisableCtrl, value, "DisableCtrl"); }
        }

        private string m_Enddt;

        [DataMember]
        public string Enddt
        {
            get { return m_Enddt; }
            set { SetValue(ref m_Enddt, value, "Enddt"); }
        }

        private string m_Marketdt;

        [DataMember]
        public string Marketdt
        {
            get { return m_Marketdt; }
            set { SetValue(ref m_Marketdt, value, "Marketdt"); }
        }

        private string m_Startdt;

        [DataMember]
        public string Startdt
        {
            get { return m_Startdt; }
            set { SetValue(ref m_Startdt, value, "Startdt"); }
        }

        private string m_Vardt;

        [DataMember]
        public string Vardt
        {
            get { return m_Vardt; }
            set { SetValue(ref m_Vardt, value, "Vardt"); }
        }

        private string m_creason;

        [DataMember]
        public string creason
        {
            get { return m_creason; }
            set { SetValue(ref m_creason, value, "creason"); }
        }

        private string m_tcStatusfilter;

        [DataMember]
        public string tcStatusfilter
        {
            get { return m_tcStatusfilter; }
            set { SetValue(ref m_tcStatusfilter, value, "tcStatusfilter"); }
        }

        private string m_tdFinupto;

        [DataMember]
        public string tdFinupto
        {
            get { return m_tdFinupto; }
            set { SetValue(ref m_tdFinupto, value, "tdFinupto"); }
        }

        private string m_tdPledgedate;

        [DataMember]
        public string tdPledgedate
        {
            get { return m_tdPledgedate; }
            set { SetValue(ref m_tdPledgedate, value, "tdPledgedate"); }
        }

        private string m_tdSpandate;

        [DataMember]
        public string tdSpandate
        {
            get { return m_tdSpandate; }
            set { SetValue(ref m_tdSpandate, value, "tdSpandate"); }
        }

        private string m_tdTranplus2date;

        [DataMember]
        public string tdTranplus2date
        {
            get { return m_tdTranplus2date; }
            set { SetValue(ref m_tdTranplus2date, value, "tdTranplus2date"); }
        }
    }
}

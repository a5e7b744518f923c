/*
 * Holds one editable parameter set as a bindable data contract. Each property stores its value in
 * a private m_ field and assigns it only by calling ModelBase's SetValue, with the field passed by
 * reference and the property name as a literal string. The DataContractSerializer uses the same
 * setters when reading, so loaded values also pass through SetValue. Most data is laid out as four
 * numbered slots, 11 to 14, for each kind of value: codes, names, rates and type strings, rather
 * than as a list. Range bounds travel as paired Start and End strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SubBrokerageDetailSC : ModelBase<SubBrokerageDetailSC>
    {
        /// <summary>
        /// Baseorfloor and the five members below it that end in baseorfloor are separate strings.
        /// A value set on one is not copied to the others, so each must be filled on its own.
        /// </summary>
        private string m_Baseorfloor;

        [DataMember]
        public string Baseorfloor
        {
            get { return m_Baseorfloor; }
            // SetValue gets the field by reference so it can assign it in place. The name string
            // is not tied to the property by the compiler, so renaming the property leaves it as
            // it was.
            set { SetValue(ref m_Baseorfloor, value, "Baseorfloor"); }
        }

        private string m_Futbaseorfloor;

        [DataMember]
        public string Futbaseorfloor
        {
            get { return m_Futbaseorfloor; }
            set { SetValue(ref m_Futbaseorfloor, value, "Futbaseorfloor"); }
        }

        private string m_Optbaseorfloor;

        [DataMember]
        public string Optbaseorfloor
        {
            get { return m_Optbaseorfloor; }
            set { SetValue(ref m_Optbaseorfloor, value, "Optbaseorfloor"); }
        }

        /// <summary>
        /// The three csdo members are as independent of each other as the Fut and Opt variants
        /// above; an unset one deserializes as null.
        /// </summary>
        private string m_csdoBankbaseorfloor;

        [DataMember]
        public string csdoBankbaseorfloor
        {
            get { return m_csdoBankbaseorfloor; }
            set { SetValue(ref m_csdoBankbaseorfloor, value, "csdoBankbaseorfloor"); }
        }

        private string m_csdoNiftybaseorfloor;

        [DataMember]
        public string csdoNiftybaseorfloor
        {
            get { return m_csdoNiftybaseorfloor; }
            set { SetValue(ref m_csdoNiftybaseorfloor, value, "csdoNiftybaseorfloor"); }
        }

        private string m_csdoStockBaseorfloor;

        [DataMember]
        public string csdoStockBaseorfloor
        {
            get { return m_csdoStockBaseorfloor; }
            set { SetValue(ref m_csdoStockBaseorfloor, value, "csdoStockBaseorfloor"); }
        }

        /// <summary>
        /// BusinessRule is a single free-form string; this class applies no check to its contents.
        /// </summary>
        private string m_BusinessRule;

        [DataMember]
        public string BusinessRule
        {
            get { return m_BusinessRule; }
            set { SetValue(ref m_BusinessRule, value, "BusinessRule"); }
        }

        /// <summary>
        /// Branchcode is one string, so a single branch value per object is all this member can
        /// hold as a plain code.
        /// </summary>
        private string m_Branchcode;

        [DataMember]
        public string Branchcode
        {
            get { return m_Branchcode; }
            set { SetValue(ref m_Branchcode, value, "Branchcode"); }
        }

        /// <summary>
        /// ClientList is a single string, not a collection, so any list it carries has to be
        /// encoded in its text.
        /// </summary>
        private string m_ClientList;

        [DataMember]
        public string ClientList
        {
            get { return m_ClientList; }
            set { SetValue(ref m_ClientList, value, "ClientList"); }
        }

        /// <summary>
        /// Clientcode sits beside the StartClientCode and EndClientCode pair further down. All
        /// three are independent strings, and none is derived from the others.
        /// </summary>
        private string m_Clientcode;

        [DataMember]
        public string Clientcode
        {
            get { return m_Clientcode; }
            set { SetValue(ref m_Clientcode, value, "Clientcode"); }
        }

        /// <summary>
        /// The four code slots are Csubrok11, Csubrok12, Subrok13 and Subrok14. The last two lack
        /// the C prefix, so anything that looks them up by name must use these exact spellings.
        /// </summary>
        private string m_Csubrok11;

        [DataMember]
        public string Csubrok11
        {
            get { return m_Csubrok11; }
            set { SetValue(ref m_Csubrok11, value, "Csubrok11"); }
        }

        private string m_Csubrok12;

        [DataMember]
        public string Csubrok12
        {
            get { return m_Csubrok12; }
            set { SetValue(ref m_Csubrok12, value, "Csubrok12"); }
        }

        /// <summary>
        /// Name slots 11 to 14 share suffixes with the code slots, but nothing here checks that a
        /// name slot is filled when its code slot is.
        /// </summary>
        private string m_Csubrokname11;

        [DataMember]
        public string Csubrokname11
        {
            get { return m_Csubrokname11; }
            set { SetValue(ref m_Csubrokname11, value, "Csubrokname11"); }
        }

        private string m_Csubrokname12;

        [DataMember]
        public string Csubrokname12
        {
            get { return m_Csubrokname12; }
            set { SetValue(ref m_Csubrokname12, value, "Csubrokname12"); }
        }

        private string m_Csubrokname13;

        [DataMember]
        public string Csubrokname13
        {
            get { return m_Csubrokname13; }
            set { SetValue(ref m_Csubrokname13, value, "Csubrokname13"); }
        }

        private string m_Csubrokname14;

        [DataMember]
        public string Csubrokname14
        {
            get { return m_Csubrokname14; }
            set { SetValue(ref m_Csubrokname14, value, "Csubrokname14"); }
        }

        /// <summary>
        /// Rates are doubles and read as 0 when they are not sent, so an unsent rate and an
        /// explicit zero rate look the same to the reader.
        /// </summary>
        private double m_Deliveryrate11;

        [DataMember]
        public double Deliveryrate11
        {
            get { return m_Deliveryrate11; }
            set { SetValue(ref m_Deliveryrate11, value, "Deliveryrate11"); }
        }

        private double m_Deliveryrate12;

        [DataMember]
        public double Deliveryrate12
        {
            get { return m_Deliveryrate12; }
            set { SetValue(ref m_Deliveryrate12, value, "Deliveryrate12"); }
        }

        private double m_Deliveryrate13;

        [DataMember]
        public double Deliveryrate13
        {
            get { return m_Deliveryrate13; }
            set { SetValue(ref m_Deliveryrate13, value, "Deliveryrate13"); }
        }

        private double m_Deliveryrate14;

        [DataMember]
        public double Deliveryrate14
        {
            get { return m_Deliveryrate14; }
            set { SetValue(ref m_Deliveryrate14, value, "Deliveryrate14"); }
        }

        /// <summary>
        /// Deltype11 to Deltype14 share suffixes with Deliveryrate11 to Deliveryrate14, but the two
        /// groups are stored independently and nothing links a type to its rate.
        /// </summary>
        private string m_Deltype11;

        [DataMember]
        public string Deltype11
        {
            get { return m_Deltype11; }
            set { SetValue(ref m_Deltype11, value, "Deltype11"); }
        }

        private string m_Deltype12;

        [DataMember]
        public string Deltype12
        {
            get { return m_Deltype12; }
            set { SetValue(ref m_Deltype12, value, "Deltype12"); }
        }

        private string m_Deltype13;

        [DataMember]
        public string Deltype13
        {
            get { return m_Deltype13; }
            set { SetValue(ref m_Deltype13, value, "Deltype13"); }
        }

        private string m_Deltype14;

        [DataMember]
        public string Deltype14
        {
            get { return m_Deltype14; }
            set { SetValue(ref m_Deltype14, value, "Deltype14"); }
        }

        /// <summary>
        /// EndClientCode and StartClientCode are strings. If they are compared as strings, "10"
        /// sorts before "9", because the first characters decide.
        /// </summary>
        private string m_EndClientCode;

        [DataMember]
        public string EndClientCode
        {
            get { return m_EndClientCode; }
            set { SetValue(ref m_EndClientCode, value, "EndClientCode"); }
        }

        private string m_EndFamilyCode;

        [DataMember]
        public string EndFamilyCode
        {
            get { return m_EndFamilyCode; }
            set { SetValue(ref m_EndFamilyCode, value, "EndFamilyCode"); }
        }

        /// <summary>
        /// Exchcode holds one exchange value as a string, separate from icBaseexchangestring
        /// further down.
        /// </summary>
        private string m_Exchcode;

        [DataMember]
        public string Exchcode
        {
            get { return m_Exchcode; }
            set { SetValue(ref m_Exchcode, value, "Exchcode"); }
        }

        /// <summary>
        /// Futtype11 to Futtype14 go with Futuresrate11 to Futuresrate14 only by suffix; each of
        /// the eight members is set and read separately.
        /// </summary>
        private string m_Futtype11;

        [DataMember]
        public string Futtype11
        {
            get { return m_Futtype11; }
            set { SetValue(ref m_Futtype11, value, "Futtype11"); }
        }

        private string m_Futtype12;

        [DataMember]
        public string Futtype12
        {
            get { return m_Futtype12; }
            set { SetValue(ref m_Futtype12, value, "Futtype12"); }
        }

        private string m_Futtype13;

        [DataMember]
        public string Futtype13
        {
            get { return m_Futtype13; }
            set { SetValue(ref m_Futtype13, value, "Futtype13"); }
        }

        private string m_Futtype14;

        [DataMember]
        public string Futtype14
        {
            get { return m_Futtype14; }
            set { SetValue(ref m_Futtype14, value, "Futtype14"); }
        }

        /// <summary>
        /// As binary doubles, fractional rates such as 0.1 are stored approximately, so comparing a
        /// rate with == against a literal may fail where a small tolerance would pass.
        /// </summary>
        private double m_Futuresrate11;

        [DataMember]
        public double Futuresrate11
        {
            get { return m_Futuresrate11; }
            set { SetValue(ref m_Futuresrate11, value, "Futuresrate11"); }
        }

        private double m_Futuresrate12;

        [DataMember]
        public double Futuresrate12
        {
            get { return m_Futuresrate12; }
            set { SetValue(ref m_Futuresrate12, value, "Futuresrate12"); }
        }

        private double m_Futuresrate13;

        [DataMember]
        public double Futuresrate13
        {
            get { return m_Futuresrate13; }
            set { SetValue(ref m_Futuresrate13, value, "Futuresrate13"); }
        }

        private double m_Futuresrate14;

        [DataMember]
        public double Futuresrate14
        {
            get { return m_Futuresrate14; }
            set { SetValue(ref m_Futuresrate14, value, "Futuresrate14"); }
        }

        /// <summary>
        /// Jobbingrate11 to Jobbingrate14 and Jobbingtype11 to Jobbingtype14 follow the same
        /// four-slot layout as the delivery and futures groups.
        /// </summary>
        private double m_Jobbingrate11;

        [DataMember]
        public double Jobbingrate11
        {
            get { return m_Jobbingrate11; }
            set { SetValue(ref m_Jobbingrate11, value, "Jobbingrate11"); }
        }

        private double m_Jobbingrate12;

        [DataMember]
        public double Jobbingrate12
        {
            get { return m_Jobbingrate12; }
            set { SetValue(ref m_Jobbingrate12, value, "Jobbingrate12"); }
        }

        private double m_Jobbingrate13;

        [DataMember]
        public double Jobbingrate13
        {
            get { return m_Jobbingrate13; }
            set { SetValue(ref m_Jobbingrate13, value, "Jobbingrate13"); }
        }

        private double m_Jobbingrate14;

        [DataMember]
        public double Jobbingrate14
        {
            get { return m_Jobbingrate14; }
            set { SetValue(ref m_Jobbingrate14, value, "Jobbingrate14"); }
        }

        private string m_Jobbingtype11;

        [DataMember]
        public string Jobbingtype11
        {
            get { return m_Jobbingtype11; }
            set { SetValue(ref m_Jobbingtype11, value, "Jobbingtype11"); }
        }

        private string m_Jobbingtype12;

        [DataMember]
        public string Jobbingtype12
        {
            get { return m_Jobbingtype12; }
            set { SetValue(ref m_Jobbingtype12, value, "Jobbingtype12"); }
        }

        private string m_Jobbingtype13;

        [DataMember]
        public string Jobbingtype13
        {
            get { return m_Jobbingtype13; }
            set { SetValue(ref m_Jobbingtype13, value, "Jobbingtype13"); }
        }

        private string m_Jobbingtype14;

        [DataMember]
        public string Jobbingtype14
        {
            get { return m_Jobbingtype14; }
            set { SetValue(ref m_Jobbingtype14, value, "Jobbingtype14"); }
        }

        /// <summary>
        /// Optionrate11 to Optionrate14 default to 0 like the other rate slots, so a missing option
        /// rate cannot be told apart from zero.
        /// </summary>
        private double m_Optionrate11;

        [DataMember]
        public double Optionrate11
        {
            get { return m_Optionrate11; }
            set { SetValue(ref m_Optionrate11, value, "Optionrate11"); }
        }

        private double m_Optionrate12;

        [DataMember]
        public double Optionrate12
        {
            get { return m_Optionrate12; }
            set { SetValue(ref m_Optionrate12, value, "Optionrate12"); }
        }

        private double m_Optionrate13;

        [DataMember]
        public double Optionrate13
        {
            get { return m_Optionrate13; }
            set { SetValue(ref m_Optionrate13, value, "Optionrate13"); }
        }

        private double m_Optionrate14;

        [DataMember]
        public double Optionrate14
        {
            get { return m_Optionrate14; }
            set { SetValue(ref m_Optionrate14, value, "Optionrate14"); }
        }

        /// <summary>
        /// The option type slots are Optiontype11 but Opttype12, Opttype13 and Opttype14. Any code
        /// that addresses them by name must use these spellings.
        /// </summary>
        private string m_Optiontype11;

        [DataMember]
        public string Optiontype11
        {
            get { return m_Optiontype11; }
            set { SetValue(ref m_Optiontype11, value, "Optiontype11"); }
        }

        private string m_Opttype12;

        [DataMember]
        public string Opttype12
        {
            get { return m_Opttype12; }
            set { SetValue(ref m_Opttype12, value, "Opttype12"); }
        }

        private string m_Opttype13;

        [DataMember]
        public string Opttype13
        {
            get { return m_Opttype13; }
            set { SetValue(ref m_Opttype13, value, "Opttype13"); }
        }

        private string m_Opttype14;

        [DataMember]
        public string Opttype14
        {
            get { return m_Opttype14; }
            set { SetValue(ref m_Opttype14, value, "Opttype14"); }
        }

        /// <summary>
        /// StartClientCode pairs with EndClientCode; both are null when they are not supplied, and
        /// nothing here requires one when the other is set.
        /// </summary>
        private string m_StartClientCode;

        [DataMember]
        public string StartClientCode
        {
            get { return m_StartClientCode; }
            set { SetValue(ref m_StartClientCode, value, "StartClientCode"); }
        }

        /// <summary>
        /// StartFamilyCode and EndFamilyCode form a second pair with the same rules as the client
        /// code pair: independent strings, null when unset.
        /// </summary>
        private string m_StartFamilyCode;

        [DataMember]
        public string StartFamilyCode
        {
            get { return m_StartFamilyCode; }
            set { SetValue(ref m_StartFamilyCode, value, "StartFamilyCode"); }
        }

        private string m_Subrok13;

        [DataMember]
        public string Subrok13
        {
            get { return m_Subrok13; }
            set { SetValue(ref m_Subrok13, value, "Subrok13"); }
        }

        private string m_Subrok14;

        [DataMember]
        public string Subrok14
        {
            get { return m_Subrok14; }
            set { SetValue(ref m_Subrok14, value, "Subrok14"); }
        }

        /// <summary>
        /// cvolbrok11 to cvolbrok14 are strings, unlike the double rate slots, so any numeric value
        /// in them travels as text.
        /// </summary>
        private string m_cvolbrok11;

        [DataMember]
        public string cvolbrok11
        {
            get { return m_cvolbrok11; }
            set { SetValue(ref m_cvolbrok11, value, "cvolbrok11"); }
        }

        private string m_cvolbrok12;

        [DataMember]
        public string cvolbrok12
        {
            get { return m_cvolbrok12; }
            set { SetValue(ref m_cvolbrok12, value, "cvolbrok12"); }
        }

        private string m_cvolbrok13;

        [DataMember]
        public string cvolbrok13
        {
            get { return m_cvolbrok13; }
            set { SetValue(ref m_cvolbrok13, value, "cvolbrok13"); }
        }

        private string m_cvolbrok14;

        [DataMember]
        public string cvolbrok14
        {
            get { return m_cvolbrok14; }
            set { SetValue(ref m_cvolbrok14, value, "cvolbrok14"); }
        }

        /// <summary>
        /// Not nullable: when unset, dtCutOffDt holds DateTime.MinValue, which a reader cannot tell
        /// apart from an explicit minimum date.
        /// </summary>
        private DateTime m_dtCutOffDt;

        [DataMember]
        public DateTime dtCutOffDt
        {
            get { return m_dtCutOffDt; }
            set { SetValue(ref m_dtCutOffDt, value, "dtCutOffDt"); }
        }

        /// <summary>
        /// dtvalidupto is independent of dtCutOffDt; nothing here checks how the two dates relate.
        /// </summary>
        private DateTime m_dtvalidupto;

        [DataMember]
        public DateTime dtvalidupto
        {
            get { return m_dtvalidupto; }
            set { SetValue(ref m_dtvalidupto, value, "dtvalidupto"); }
        }

        /// <summary>
        /// icBaseexchangestring is a separate string beside Exchcode; setting one does not affect
        /// the other.
        /// </summary>
        private string m_icBaseexchangestring;

        [DataMember]
        public string icBaseexchangestring
        {
            get { return m_icBaseexchangestring; }
            set { SetValue(ref m_icBaseexchangestring, value, "icBaseexchangestring"); }
        }

        /// <summary>
        /// iccallingfromsplit is a plain string, and this class attaches no meaning to its value.
        /// </summary>
        private string m_iccallingfromsplit;

        [DataMember]
        public string iccallingfromsplit
        {
            get { return m_iccallingfromsplit; }
            set { SetValue(ref m_iccallingfromsplit, value, "iccallingfromsplit"); }
        }

        /// <summary>
        /// icsubbrokerage is likewise a plain string whose contents this class neither checks nor
        /// parses.
        /// </summary>
        private string m_icsubbrokerage;

        [DataMember]
        public string icsubbrokerage
        {
            get { return m_icsubbrokerage; }
            set { SetValue(ref m_icsubbrokerage, value, "icsubbrokerage"); }
        }
    }
}

/*
 * Data contract for a risk template with twelve integer members and three strings: TemplateCode,
 * TemplateName and ConcateString. Every property stores into its private backing field only
 * through SetValue inherited from ModelBase<ModFTPrefRiskTemplate>. Each call passes the field by
 * reference and the property's name as a string. Because [DataMember] is on the properties,
 * deserialization also goes through these setters, so SetValue runs for incoming data as well as
 * for edits in code.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModFTPrefRiskTemplate : ModelBase<ModFTPrefRiskTemplate>
    {
        /// <summary>
        /// Getters read the backing fields directly, so any code in this class that writes a field
        /// without SetValue bypasses it.
        /// </summary>
        private int m_AgeingClient;

        [DataMember]
        public int AgeingClient
        {
            get { return m_AgeingClient; }
            // The literal name must be kept equal to the property name when renaming; nothing here
            // checks that they match.
            set { SetValue(ref m_AgeingClient, value, "AgeingClient"); }
        }

        private int m_AuthorizationType;

        [DataMember]
        public int AuthorizationType
        {
            get { return m_AuthorizationType; }
            set { SetValue(ref m_AuthorizationType, value, "AuthorizationType"); }
        }

        private int m_InitialMargin;

        [DataMember]
        public int InitialMargin
        {
            get { return m_InitialMargin; }
            set { SetValue(ref m_InitialMargin, value, "InitialMargin"); }
        }

        private int m_LasClient;

        [DataMember]
        public int LasClient
        {
            get { return m_LasClient; }
            set { SetValue(ref m_LasClient, value, "LasClient"); }
        }

        private int m_Margin;

        [DataMember]
        public int Margin
        {
            get { return m_Margin; }
            set { SetValue(ref m_Margin, value, "Margin"); }
        }

        private int m_MarginPlus;

        [DataMember]
        public int MarginPlus
        {
            get { return m_MarginPlus; }
            set { SetValue(ref m_MarginPlus, value, "MarginPlus"); }
        }

        private int m_NPOABENEFIT;

        [DataMember]
        public int NPOABENEFIT
        {
            get { return m_NPOABENEFIT; }
            set { SetValue(ref m_NPOABENEFIT, value, "NPOABENEFIT"); }
        }

        private int m_NriClient;

        [DataMember]
        public int NriClient
        {
            get { return m_NriClient; }
            set { SetValue(ref m_NriClient, value, "NriClient"); }
        }

        private int m_Ptst;

        [DataMember]
        public int Ptst
        {
            get { return m_Ptst; }
            set { SetValue(ref m_Ptst, value, "Ptst"); }
        }

        private int m_Applicable;

        [DataMember]
        public int Applicable
        {
            get { return m_Applicable; }
            set { SetValue(ref m_Applicable, value, "Applicable"); }
        }

        private int m_Commodity;

        [DataMember]
        public int Commodity
        {
            get { return m_Commodity; }
            set { SetValue(ref m_Commodity, value, "Commodity"); }
        }

        private int m_NROWNUMBER;

        /// <summary>
        /// NROWNUMBER is an int like the others and defaults to zero, so a template that has not
        /// been numbered reads as row zero.
        /// </summary>
        [DataMember]
        public int NROWNUMBER
        {
            get { return m_NROWNUMBER; }
            set { SetValue(ref m_NROWNUMBER, value, "NROWNUMBER"); }
        }

        private string m_TemplateCode;

        [DataMember]
        public string TemplateCode
        {
            get { return m_TemplateCode; }
            set { SetValue(ref m_TemplateCode, value, "TemplateCode"); }
        }

        private string m_ConcateString;

        /// <summary>
        /// ConcateString is a free string with no format enforced here; whatever code builds it
        /// decides its contents.
        /// </summary>
        [DataMember]
        public string ConcateString
        {
            get { return m_ConcateString; }
            set { SetValue(ref m_ConcateString, value, "ConcateString"); }
        }

        private string m_TemplateName;

        [DataMember]
        public string TemplateName
        {
            get { return m_TemplateName; }
            set { SetValue(ref m_TemplateName, value, "TemplateName"); }
        }
    }
}

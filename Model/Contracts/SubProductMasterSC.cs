/*
 * Serializable row that pairs a product code with a sub-product code and a description. It also
 * carries a row number and two free string fields, icuact and oresult.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SubProductMasterSC
    {
        /// <summary>
        /// Integer members read back as 0 when a message omits them, because none is marked
        /// IsRequired.
        /// </summary>
        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public int NSUBPRODUCTCODE { get; set; }

        [DataMember]
        public string CPRODUCTDESCRIPTION { get; set; }

        [DataMember]
        public string icuact { get; set; }

        [DataMember]
        public string oresult { get; set; }
    }
}

/*
 * Serializable data contract of fifteen members with no behaviour: nine strings, two bools, one
 * int and three doubles.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetSaveSecFirmPOAPayIn
    {
        [DataMember]
        public string ccboSelectionCriteria { get; set; }

        /// <summary>
        /// DisableCtrl and lchkIgNBFC are plain bools, so absent elements read as false.
        /// </summary>
        [DataMember]
        public bool DisableCtrl { get; set; }

        [DataMember]
        public string cccboFirm { get; set; }

        [DataMember]
        public string cleReasons { get; set; }

        [DataMember]
        public string ctxtCerSub { get; set; }

        [DataMember]
        public string ctxtDPID { get; set; }

        [DataMember]
        public string ctxtPOACode { get; set; }

        [DataMember]
        public string ctxtPOAID { get; set; }

        [DataMember]
        public string ctxtSeries { get; set; }

        [DataMember]
        public string DateSetting { get; set; }

        /// <summary>
        /// ctxtCheque is held as a double, unlike the other ctxt-prefixed members, which are
        /// strings.
        /// </summary>
        [DataMember]
        public double ctxtCheque { get; set; }

        [DataMember]
        public bool lchkIgNBFC { get; set; }

        /// <summary>
        /// An int, reading 0 when absent.
        /// </summary>
        [DataMember]
        public int ncboTranto { get; set; }

        [DataMember]
        public double nchkDedDay { get; set; }

        [DataMember]
        public double ntxtBatchNo { get; set; }
    }
}

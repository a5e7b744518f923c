using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExchSpanMarginSC
    {
        [DataMember]
        public string EXCHCODE { get; set; }

        [DataMember]
        public bool Nselect { get; set; }

        [DataMember]
        public string OPERATION { get; set; }

        [DataMember]
        public string TCEXCHMARGINFILE { get; set; }

        [DataMember]
        public string NEWFILENAME { get; set; }

        [DataMember]
        public string GROUPCODE { get; set; }

        [DataMember]
        public int VALLAN { get; set; }

        [DataMember]
        public string CDEPOSITORY { get; set; }

        [DataMember]
        public string CORDERBY { get; set; }

        [DataMember]
        public bool BVOLATILITYFILE { get; set; }

        [DataMember]
        public string CNINERESON { get; set; }

        [DataMember]
        public string GROUPNAME { get; set; }

        [DataMember]
        public string CCERTIFICATESUB { get; set; }

        [DataMember]
        public bool BBILLFILE { get; set; }

        [DataMember]
        public bool BDAILYMARGINFILE { get; set; }

        [DataMember]
        public bool BDEMATIOFILE { get; set; }

        [DataMember]
        public bool BFINANCIALPOSTING { get; set; }

        [DataMember]
        public bool BHAVALAFILE { get; set; }

        [DataMember]
        public bool BNODELIVERYFILE { get; set; }

        [DataMember]
        public bool BSAUDAFILE { get; set; }

        [DataMember]
        public bool BSHAREIOFILE { get; set; }

        [DataMember]
        public string CSEGMENTPERMITTED { get; set; }

        [DataMember]
        public string ErrorFlag { get; set; }

        [DataMember]
        public string tcMg17File { get; set; }

        [DataMember]
        public string COOWNCODE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string tcExchmarginfile2 { get; set; }

        [DataMember]
        public string tcSpecialfile { get; set; }

        [DataMember]
        public string tcOriginalPath { get; set; }

        [DataMember]
        public DateTime TDCLOSEOUT { get; set; }

        [DataMember]
        public int NSPEEDAUTOUPLOAD { get; set; }

        [DataMember]
        public string TCEXCHMARGINFILE_1 { get; set; }

        [DataMember]
        public DateTime DOPDATE { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string FileDirectry { get; set; }

        [DataMember]
        public int NCDSLPOCKENBL { get; set; }

        [DataMember]
        public int NDIRECTCDSLNSDL { get; set; }

        [DataMember]
        public int NENTIRESERIES { get; set; }

        [DataMember]
        public int NNSDLEDPM { get; set; }

        [DataMember]
        public int NREASONCODE { get; set; }

        [DataMember]
        public string cMainmember { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public DateTime DCLDATE { get; set; }

        [DataMember]
        public string DEXCUTIONDT { get; set; }

        [DataMember]
        public bool IsFileExists { get; set; }

        [DataMember]
        public int NBENACCTRANSF { get; set; }

        [DataMember]
        public int NSTOCKHOLTRANS { get; set; }

        [DataMember]
        public int Nproductcode { get; set; }

        [DataMember]
        public string TRFGROUPNAME { get; set; }

        [DataMember]
        public string TrType { get; set; }

        [DataMember]
        public string NSEGMENTNO { get; set; }

        [DataMember]
        public string TRFEXCHCODE { get; set; }

        [DataMember]
        public string cCurrentCol { get; set; }

        [DataMember]
        public string Cproddesc { get; set; }

        [DataMember]
        public string ENTRYDATE { get; set; }

        [DataMember]
        public string IgnoreBrokerage { get; set; }

        [DataMember]
        public string MemberCode { get; set; }

        [DataMember]
        public string NCLUBCOMMISIN { get; set; }

        [DataMember]
        public string NEASIFORMAT { get; set; }

        [DataMember]
        public int NENDSERIES { get; set; }

        [DataMember]
        public string NMUTUALFUNDHC { get; set; }

        [DataMember]
        public string NPHYBATCHTRF { get; set; }

        [DataMember]
        public string NPRIFXFORMAT { get; set; }

        [DataMember]
        public string NSEPERATEFILE { get; set; }

        [DataMember]
        public int NSTARTSERIES { get; set; }

        [DataMember]
        public string NUCCCOMPULSORY { get; set; }

        [DataMember]
        public string WapOperation { get; set; }

        [DataMember]
        public string ZMARGINFILE { get; set; }

        [DataMember]
        public string tcNewExchmarginfile2 { get; set; }

        [DataMember]
        public string tcNewMg17File { get; set; }

        [DataMember]
        public string tcNewSpecialfile { get; set; }

        [DataMember]
        public string CFILEPERCSELECTION { get; set; }

        [DataMember]
        public string CFILESELECTION { get; set; }

        [DataMember]
        public string CFILESELECTIONBASKET { get; set; }

        [DataMember]
        public string DMARGINDATE { get; set; }

        [DataMember]
        public int EncryptFile { get; set; }

        [DataMember]
        public string NMARGINSETNO { get; set; }

        [DataMember]
        public int NVALUFACTR { get; set; }

        [DataMember]
        public int SETTLEVALLAN { get; set; }

        [DataMember]
        public string TDTRANSACTIONDATE { get; set; }

        [DataMember]
        public int TNEXTRAMARGIN { get; set; }

        [DataMember]
        public int TRFVALLAN { get; set; }

        [DataMember]
        public string tcMainFilename { get; set; }

        [DataMember]
        public string tcMainMg17Filename { get; set; }

        [DataMember]
        public string tcMainSpecialfile { get; set; }

        [DataMember]
        public string tcMainfilename2 { get; set; }

        [DataMember]
        public string tcOption { get; set; }

        [DataMember]
        public string tcOriginalPath_1 { get; set; }

        [DataMember]
        public int tn5050logic { get; set; }

        [DataMember]
        public int tnExchangepledgestocks { get; set; }

        [DataMember]
        public int tnNewformat { get; set; }

        [DataMember]
        public int tnPeakformat { get; set; }
    }
}

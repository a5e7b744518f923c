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
        public string Nselect { get; set; }

        [DataMember]
        public string OPERATION { get; set; }

        [DataMember]
        public string TCEXCHMARGINFILE { get; set; }

        [DataMember]
        public string NEWFILENAME { get; set; }

        [DataMember]
        public string GROUPCODE { get; set; }

        [DataMember]
        public string VALLAN { get; set; }

        [DataMember]
        public string CDEPOSITORY { get; set; }

        [DataMember]
        public string CORDERBY { get; set; }

        [DataMember]
        public string BVOLATILITYFILE { get; set; }

        [DataMember]
        public string CNINERESON { get; set; }

        [DataMember]
        public string GROUPNAME { get; set; }

        [DataMember]
        public string CCERTIFICATESUB { get; set; }

        [DataMember]
        public string BBILLFILE { get; set; }

        [DataMember]
        public string BDAILYMARGINFILE { get; set; }

        [DataMember]
        public string BDEMATIOFILE { get; set; }

        [DataMember]
        public string BFINANCIALPOSTING { get; set; }

        [DataMember]
        public string BHAVALAFILE { get; set; }

        [DataMember]
        public string BNODELIVERYFILE { get; set; }

        [DataMember]
        public string BSAUDAFILE { get; set; }

        [DataMember]
        public string BSHAREIOFILE { get; set; }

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
        public string TDCLOSEOUT { get; set; }

        [DataMember]
        public string NSPEEDAUTOUPLOAD { get; set; }

        [DataMember]
        public string TCEXCHMARGINFILE_1 { get; set; }

        [DataMember]
        public string DOPDATE { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string FileDirectry { get; set; }

        [DataMember]
        public string NCDSLPOCKENBL { get; set; }

        [DataMember]
        public string NDIRECTCDSLNSDL { get; set; }

        [DataMember]
        public string NENTIRESERIES { get; set; }

        [DataMember]
        public string NNSDLEDPM { get; set; }

        [DataMember]
        public string NREASONCODE { get; set; }

        [DataMember]
        public string cMainmember { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string DCLDATE { get; set; }

        [DataMember]
        public string DEXCUTIONDT { get; set; }

        [DataMember]
        public string IsFileExists { get; set; }

        [DataMember]
        public string NBENACCTRANSF { get; set; }

        [DataMember]
        public string NSTOCKHOLTRANS { get; set; }

        [DataMember]
        public string Nproductcode { get; set; }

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
        public string NENDSERIES { get; set; }

        [DataMember]
        public string NMUTUALFUNDHC { get; set; }

        [DataMember]
        public string NPHYBATCHTRF { get; set; }

        [DataMember]
        public string NPRIFXFORMAT { get; set; }

        [DataMember]
        public string NSEPERATEFILE { get; set; }

        [DataMember]
        public string NSTARTSERIES { get; set; }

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
        public string EncryptFile { get; set; }

        [DataMember]
        public string NMARGINSETNO { get; set; }

        [DataMember]
        public string NVALUFACTR { get; set; }

        [DataMember]
        public string SETTLEVALLAN { get; set; }

        [DataMember]
        public string TDTRANSACTIONDATE { get; set; }

        [DataMember]
        public string TNEXTRAMARGIN { get; set; }

        [DataMember]
        public string TRFVALLAN { get; set; }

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
        public string tn5050logic { get; set; }

        [DataMember]
        public string tnExchangepledgestocks { get; set; }

        [DataMember]
        public string tnNewformat { get; set; }

        [DataMember]
        public string tnPeakformat { get; set; }
    }
}

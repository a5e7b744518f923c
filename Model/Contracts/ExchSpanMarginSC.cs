/*
 * Serializable settings object that holds file paths, flags, codes and dates as one contract.
 * Every property keeps a private backing field. Its setter hands that field by reference, the new
 * value and the property's own name to SetValue, which it inherits from ModelBase, and its getter
 * returns the field directly. No setter here reads or writes any other member, so properties can
 * be filled in any order. Types vary even among similar names: some flags are bool, some int and
 * some string, and some dates are DateTime while others are plain strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Derives from ModelBase closed over its own type. Each string literal passed to SetValue
    /// matches the name of the property it sits in, so a rename has to update the property and the
    /// literal together to keep that pairing.
    /// </summary>
    [DataContract]
    public class ExchSpanMarginSC : ModelBase<ExchSpanMarginSC>
    {
        /// <summary>
        /// Backing fields are written only through SetValue in the matching setter; assigning a
        /// field directly would bypass that call for the property.
        /// </summary>
        private string m_EXCHCODE;

        /// <summary>
        /// DataMember is given no Name here, so the property name is used as the serialized name,
        /// and renaming EXCHCODE or any sibling changes the wire contract.
        /// </summary>
        [DataMember]
        public string EXCHCODE
        {
            get { return m_EXCHCODE; }
            set { SetValue(ref m_EXCHCODE, value, "EXCHCODE"); }
        }

        private bool m_Nselect;

        /// <summary>
        /// Nselect is a bool, while NSelect further down is a string. The two differ only by letter
        /// case and are separate members, each with its own backing field and serialized name.
        /// </summary>
        [DataMember]
        public bool Nselect
        {
            get { return m_Nselect; }
            set { SetValue(ref m_Nselect, value, "Nselect"); }
        }

        private string m_OPERATION;

        /// <summary>
        /// The setter passes any string, null included, straight to SetValue; this class defines no
        /// allowed values for OPERATION.
        /// </summary>
        [DataMember]
        public string OPERATION
        {
            get { return m_OPERATION; }
            set { SetValue(ref m_OPERATION, value, "OPERATION"); }
        }

        private string m_TCEXCHMARGINFILE;

        /// <summary>
        /// TCEXCHMARGINFILE, TCEXCHMARGINFILE_1, tcExchmarginfile2 and tcNewExchmarginfile2 are
        /// four independent strings; setting one never updates the others.
        /// </summary>
        [DataMember]
        public string TCEXCHMARGINFILE
        {
            get { return m_TCEXCHMARGINFILE; }
            set { SetValue(ref m_TCEXCHMARGINFILE, value, "TCEXCHMARGINFILE"); }
        }

        private string m_NEWFILENAME;

        /// <summary>
        /// NEWFILENAME is not derived from any of the path members; callers set it on its own.
        /// </summary>
        [DataMember]
        public string NEWFILENAME
        {
            get { return m_NEWFILENAME; }
            set { SetValue(ref m_NEWFILENAME, value, "NEWFILENAME"); }
        }

        private string m_GROUPCODE;

        [DataMember]
        public string GROUPCODE
        {
            get { return m_GROUPCODE; }
            set { SetValue(ref m_GROUPCODE, value, "GROUPCODE"); }
        }

        private int m_VALLAN;

        /// <summary>
        /// VALLAN, SETTLEVALLAN and TRFVALLAN are separate ints. Since EmitDefaultValue is left at
        /// its default, an unset one is still serialized, as 0, rather than left out.
        /// </summary>
        [DataMember]
        public int VALLAN
        {
            get { return m_VALLAN; }
            set { SetValue(ref m_VALLAN, value, "VALLAN"); }
        }

        private string m_CDEPOSITORY;

        [DataMember]
        public string CDEPOSITORY
        {
            get { return m_CDEPOSITORY; }
            set { SetValue(ref m_CDEPOSITORY, value, "CDEPOSITORY"); }
        }

        private string m_CORDERBY;

        [DataMember]
        public string CORDERBY
        {
            get { return m_CORDERBY; }
            set { SetValue(ref m_CORDERBY, value, "CORDERBY"); }
        }

        private bool m_BVOLATILITYFILE;

        /// <summary>
        /// The B-prefixed flags, from BVOLATILITYFILE through BSHAREIOFILE, are independent bools
        /// that start as false. No setter here makes one exclude or imply another.
        /// </summary>
        [DataMember]
        public bool BVOLATILITYFILE
        {
            get { return m_BVOLATILITYFILE; }
            set { SetValue(ref m_BVOLATILITYFILE, value, "BVOLATILITYFILE"); }
        }

        private string m_CNINERESON;

        [DataMember]
        public string CNINERESON
        {
            get { return m_CNINERESON; }
            set { SetValue(ref m_CNINERESON, value, "CNINERESON"); }
        }

        private string m_GROUPNAME;

        [DataMember]
        public string GROUPNAME
        {
            get { return m_GROUPNAME; }
            set { SetValue(ref m_GROUPNAME, value, "GROUPNAME"); }
        }

        private string m_CCERTIFICATESUB;

        [DataMember]
        public string CCERTIFICATESUB
        {
            get { return m_CCERTIFICATESUB; }
            set { SetValue(ref m_CCERTIFICATESUB, value, "CCERTIFICATESUB"); }
        }

        private bool m_BBILLFILE;

        [DataMember]
        public bool BBILLFILE
        {
            get { return m_BBILLFILE; }
            set { SetValue(ref m_BBILLFILE, value, "BBILLFILE"); }
        }

        private bool m_BDAILYMARGINFILE;

        [DataMember]
        public bool BDAILYMARGINFILE
        {
            get { return m_BDAILYMARGINFILE; }
            set { SetValue(ref m_BDAILYMARGINFILE, value, "BDAILYMARGINFILE"); }
        }

        private bool m_BDEMATIOFILE;

        [DataMember]
        public bool BDEMATIOFILE
        {
            get { return m_BDEMATIOFILE; }
            set { SetValue(ref m_BDEMATIOFILE, value, "BDEMATIOFILE"); }
        }

        private bool m_BFINANCIALPOSTING;

        [DataMember]
        public bool BFINANCIALPOSTING
        {
            get { return m_BFINANCIALPOSTING; }
            set { SetValue(ref m_BFINANCIALPOSTING, value, "BFINANCIALPOSTING"); }
        }

        private bool m_BHAVALAFILE;

        [DataMember]
        public bool BHAVALAFILE
        {
            get { return m_BHAVALAFILE; }
            set { SetValue(ref m_BHAVALAFILE, value, "BHAVALAFILE"); }
        }

        private bool m_BNODELIVERYFILE;

        [DataMember]
        public bool BNODELIVERYFILE
        {
            get { return m_BNODELIVERYFILE; }
            set { SetValue(ref m_BNODELIVERYFILE, value, "BNODELIVERYFILE"); }
        }

        private bool m_BSAUDAFILE;

        [DataMember]
        public bool BSAUDAFILE
        {
            get { return m_BSAUDAFILE; }
            set { SetValue(ref m_BSAUDAFILE, value, "BSAUDAFILE"); }
        }

        private bool m_BSHAREIOFILE;

        [DataMember]
        public bool BSHAREIOFILE
        {
            get { return m_BSHAREIOFILE; }
            set { SetValue(ref m_BSHAREIOFILE, value, "BSHAREIOFILE"); }
        }

        private string m_CSEGMENTPERMITTED;

        /// <summary>
        /// CSEGMENTPERMITTED has the same name and type as the member in ExchangeMaster, so both
        /// serialize under the same member name.
        /// </summary>
        [DataMember]
        public string CSEGMENTPERMITTED
        {
            get { return m_CSEGMENTPERMITTED; }
            set { SetValue(ref m_CSEGMENTPERMITTED, value, "CSEGMENTPERMITTED"); }
        }

        private string m_ErrorFlag;

        /// <summary>
        /// ErrorFlag is a string rather than a bool, so its meaning rests on the text a caller
        /// writes; this class defines no values for it.
        /// </summary>
        [DataMember]
        public string ErrorFlag
        {
            get { return m_ErrorFlag; }
            set { SetValue(ref m_ErrorFlag, value, "ErrorFlag"); }
        }

        private string m_tcMg17File;

        /// <summary>
        /// tcMg17File, tcNewMg17File and tcMainMg17Filename form another set of unlinked strings,
        /// as do tcSpecialfile, tcNewSpecialfile and tcMainSpecialfile.
        /// </summary>
        [DataMember]
        public string tcMg17File
        {
            get { return m_tcMg17File; }
            set { SetValue(ref m_tcMg17File, value, "tcMg17File"); }
        }

        private string m_COOWNCODE;

        [DataMember]
        public string COOWNCODE
        {
            get { return m_COOWNCODE; }
            set { SetValue(ref m_COOWNCODE, value, "COOWNCODE"); }
        }

        private string m_CSCRIPCODE;

        /// <summary>
        /// CSCRIPCODE and CSCRIPNAME are stored separately; nothing here keeps a name consistent
        /// with its code.
        /// </summary>
        [DataMember]
        public string CSCRIPCODE
        {
            get { return m_CSCRIPCODE; }
            set { SetValue(ref m_CSCRIPCODE, value, "CSCRIPCODE"); }
        }

        private string m_tcExchmarginfile2;

        [DataMember]
        public string tcExchmarginfile2
        {
            get { return m_tcExchmarginfile2; }
            set { SetValue(ref m_tcExchmarginfile2, value, "tcExchmarginfile2"); }
        }

        private string m_tcSpecialfile;

        [DataMember]
        public string tcSpecialfile
        {
            get { return m_tcSpecialfile; }
            set { SetValue(ref m_tcSpecialfile, value, "tcSpecialfile"); }
        }

        private string m_tcOriginalPath;

        /// <summary>
        /// tcOriginalPath and tcOriginalPath_1 are distinct members, and the _1 suffix is part of
        /// the serialized name.
        /// </summary>
        [DataMember]
        public string tcOriginalPath
        {
            get { return m_tcOriginalPath; }
            set { SetValue(ref m_tcOriginalPath, value, "tcOriginalPath"); }
        }

        private DateTime m_TDCLOSEOUT;

        /// <summary>
        /// TDCLOSEOUT, DOPDATE, DCLDATE and DEXCUTIONDT are non-nullable DateTime values. An unset
        /// one holds DateTime.MinValue, so comparing with that value is the only way to tell that
        /// no date was given.
        /// </summary>
        [DataMember]
        public DateTime TDCLOSEOUT
        {
            get { return m_TDCLOSEOUT; }
            set { SetValue(ref m_TDCLOSEOUT, value, "TDCLOSEOUT"); }
        }

        private int m_NSPEEDAUTOUPLOAD;

        [DataMember]
        public int NSPEEDAUTOUPLOAD
        {
            get { return m_NSPEEDAUTOUPLOAD; }
            set { SetValue(ref m_NSPEEDAUTOUPLOAD, value, "NSPEEDAUTOUPLOAD"); }
        }

        private string m_TCEXCHMARGINFILE_1;

        [DataMember]
        public string TCEXCHMARGINFILE_1
        {
            get { return m_TCEXCHMARGINFILE_1; }
            set { SetValue(ref m_TCEXCHMARGINFILE_1, value, "TCEXCHMARGINFILE_1"); }
        }

        private DateTime m_DOPDATE;

        [DataMember]
        public DateTime DOPDATE
        {
            get { return m_DOPDATE; }
            set { SetValue(ref m_DOPDATE, value, "DOPDATE"); }
        }

        private string m_FIBSACCT;

        [DataMember]
        public string FIBSACCT
        {
            get { return m_FIBSACCT; }
            set { SetValue(ref m_FIBSACCT, value, "FIBSACCT"); }
        }

        private string m_FileDirectry;

        /// <summary>
        /// The spelling FileDirectry is shared by the property, its field and the SetValue literal.
        /// Changing it in one place only breaks that match, and changing the property name also
        /// changes the serialized name.
        /// </summary>
        [DataMember]
        public string FileDirectry
        {
            get { return m_FileDirectry; }
            set { SetValue(ref m_FileDirectry, value, "FileDirectry"); }
        }

        private int m_NCDSLPOCKENBL;

        /// <summary>
        /// Int switches such as NCDSLPOCKENBL, NDIRECTCDSLNSDL, NNSDLEDPM, NENTIRESERIES,
        /// NBENACCTRANSF and NSTOCKHOLTRANS take any int here; no limit to 0 or 1 is applied before
        /// SetValue.
        /// </summary>
        [DataMember]
        public int NCDSLPOCKENBL
        {
            get { return m_NCDSLPOCKENBL; }
            set { SetValue(ref m_NCDSLPOCKENBL, value, "NCDSLPOCKENBL"); }
        }

        private int m_NDIRECTCDSLNSDL;

        [DataMember]
        public int NDIRECTCDSLNSDL
        {
            get { return m_NDIRECTCDSLNSDL; }
            set { SetValue(ref m_NDIRECTCDSLNSDL, value, "NDIRECTCDSLNSDL"); }
        }

        private int m_NENTIRESERIES;

        [DataMember]
        public int NENTIRESERIES
        {
            get { return m_NENTIRESERIES; }
            set { SetValue(ref m_NENTIRESERIES, value, "NENTIRESERIES"); }
        }

        private int m_NNSDLEDPM;

        [DataMember]
        public int NNSDLEDPM
        {
            get { return m_NNSDLEDPM; }
            set { SetValue(ref m_NNSDLEDPM, value, "NNSDLEDPM"); }
        }

        private int m_NREASONCODE;

        [DataMember]
        public int NREASONCODE
        {
            get { return m_NREASONCODE; }
            set { SetValue(ref m_NREASONCODE, value, "NREASONCODE"); }
        }

        private string m_cMainmember;

        /// <summary>
        /// cMainmember and MemberCode are separate strings; setting one does not fill the other.
        /// </summary>
        [DataMember]
        public string cMainmember
        {
            get { return m_cMainmember; }
            set { SetValue(ref m_cMainmember, value, "cMainmember"); }
        }

        private string m_CSCRIPNAME;

        [DataMember]
        public string CSCRIPNAME
        {
            get { return m_CSCRIPNAME; }
            set { SetValue(ref m_CSCRIPNAME, value, "CSCRIPNAME"); }
        }

        private DateTime m_DCLDATE;

        [DataMember]
        public DateTime DCLDATE
        {
            get { return m_DCLDATE; }
            set { SetValue(ref m_DCLDATE, value, "DCLDATE"); }
        }

        private DateTime m_DEXCUTIONDT;

        [DataMember]
        public DateTime DEXCUTIONDT
        {
            get { return m_DEXCUTIONDT; }
            set { SetValue(ref m_DEXCUTIONDT, value, "DEXCUTIONDT"); }
        }

        private bool m_IsFileExists;

        /// <summary>
        /// IsFileExists is only a stored bool. Setting or reading it never touches the file system,
        /// so it is only as current as the last value assigned.
        /// </summary>
        [DataMember]
        public bool IsFileExists
        {
            get { return m_IsFileExists; }
            set { SetValue(ref m_IsFileExists, value, "IsFileExists"); }
        }

        private int m_NBENACCTRANSF;

        [DataMember]
        public int NBENACCTRANSF
        {
            get { return m_NBENACCTRANSF; }
            set { SetValue(ref m_NBENACCTRANSF, value, "NBENACCTRANSF"); }
        }

        private int m_NSTOCKHOLTRANS;

        [DataMember]
        public int NSTOCKHOLTRANS
        {
            get { return m_NSTOCKHOLTRANS; }
            set { SetValue(ref m_NSTOCKHOLTRANS, value, "NSTOCKHOLTRANS"); }
        }

        private int m_Nproductcode;

        /// <summary>
        /// Nproductcode is an int and Cproddesc holds text; neither is computed from the other.
        /// </summary>
        [DataMember]
        public int Nproductcode
        {
            get { return m_Nproductcode; }
            set { SetValue(ref m_Nproductcode, value, "Nproductcode"); }
        }

        private string m_TRFGROUPNAME;

        [DataMember]
        public string TRFGROUPNAME
        {
            get { return m_TRFGROUPNAME; }
            set { SetValue(ref m_TRFGROUPNAME, value, "TRFGROUPNAME"); }
        }

        private string m_TrType;

        [DataMember]
        public string TrType
        {
            get { return m_TrType; }
            set { SetValue(ref m_TrType, value, "TrType"); }
        }

        private string m_NSEGMENTNO;

        /// <summary>
        /// NSEGMENTNO, NCLUBCOMMISIN, NMUTUALFUNDHC, NMARGINSETNO and several other N-prefixed
        /// members are strings despite the prefix. Leading zeros survive, for example "007" stays
        /// "007", and no numeric parse happens in this class.
        /// </summary>
        [DataMember]
        public string NSEGMENTNO
        {
            get { return m_NSEGMENTNO; }
            set { SetValue(ref m_NSEGMENTNO, value, "NSEGMENTNO"); }
        }

        private string m_TRFEXCHCODE;

        /// <summary>
        /// TRFEXCHCODE, EXCHCODE and EXCHANGE are three separate strings; none is copied into
        /// another.
        /// </summary>
        [DataMember]
        public string TRFEXCHCODE
        {
            get { return m_TRFEXCHCODE; }
            set { SetValue(ref m_TRFEXCHCODE, value, "TRFEXCHCODE"); }
        }

        private string m_cCurrentCol;

        [DataMember]
        public string cCurrentCol
        {
            get { return m_cCurrentCol; }
            set { SetValue(ref m_cCurrentCol, value, "cCurrentCol"); }
        }

        private string m_Cproddesc;

        [DataMember]
        public string Cproddesc
        {
            get { return m_Cproddesc; }
            set { SetValue(ref m_Cproddesc, value, "Cproddesc"); }
        }

        private string m_ENTRYDATE;

        /// <summary>
        /// ENTRYDATE is a string, unlike the DateTime members. Together with DMARGINDATE,
        /// TDTRANSACTIONDATE, OP_DATE, PAYOUT_DATE_S, SELECTCLDATE and SELECTOPDATE, it keeps
        /// whatever text and format the caller supplies, and it stays null when unset.
        /// </summary>
        [DataMember]
        public string ENTRYDATE
        {
            get { return m_ENTRYDATE; }
            set { SetValue(ref m_ENTRYDATE, value, "ENTRYDATE"); }
        }

        private string m_IgnoreBrokerage;

        /// <summary>
        /// IgnoreBrokerage is text, not a bool; this class does no parsing of it into true or
        /// false.
        /// </summary>
        [DataMember]
        public string IgnoreBrokerage
        {
            get { return m_IgnoreBrokerage; }
            set { SetValue(ref m_IgnoreBrokerage, value, "IgnoreBrokerage"); }
        }

        private string m_MemberCode;

        [DataMember]
        public string MemberCode
        {
            get { return m_MemberCode; }
            set { SetValue(ref m_MemberCode, value, "MemberCode"); }
        }

        private string m_NCLUBCOMMISIN;

        [DataMember]
        public string NCLUBCOMMISIN
        {
            get { return m_NCLUBCOMMISIN; }
            set { SetValue(ref m_NCLUBCOMMISIN, value, "NCLUBCOMMISIN"); }
        }

        private string m_NEASIFORMAT;

        [DataMember]
        public string NEASIFORMAT
        {
            get { return m_NEASIFORMAT; }
            set { SetValue(ref m_NEASIFORMAT, value, "NEASIFORMAT"); }
        }

        private int m_NENDSERIES;

        [DataMember]
        public int NENDSERIES
        {
            get { return m_NENDSERIES; }
            set { SetValue(ref m_NENDSERIES, value, "NENDSERIES"); }
        }

        private string m_NMUTUALFUNDHC;

        [DataMember]
        public string NMUTUALFUNDHC
        {
            get { return m_NMUTUALFUNDHC; }
            set { SetValue(ref m_NMUTUALFUNDHC, value, "NMUTUALFUNDHC"); }
        }

        private string m_NPHYBATCHTRF;

        [DataMember]
        public string NPHYBATCHTRF
        {
            get { return m_NPHYBATCHTRF; }
            set { SetValue(ref m_NPHYBATCHTRF, value, "NPHYBATCHTRF"); }
        }

        private string m_NPRIFXFORMAT;

        [DataMember]
        public string NPRIFXFORMAT
        {
            get { return m_NPRIFXFORMAT; }
            set { SetValue(ref m_NPRIFXFORMAT, value, "NPRIFXFORMAT"); }
        }

        private string m_NSEPERATEFILE;

        [DataMember]
        public string NSEPERATEFILE
        {
            get { return m_NSEPERATEFILE; }
            set { SetValue(ref m_NSEPERATEFILE, value, "NSEPERATEFILE"); }
        }

        private int m_NSTARTSERIES;

        /// <summary>
        /// NSTARTSERIES, NENDSERIES and NENTIRESERIES are stored independently. This class never
        /// checks the start against the end, so a start of 10 with an end of 5 is kept as given.
        /// </summary>
        [DataMember]
        public int NSTARTSERIES
        {
            get { return m_NSTARTSERIES; }
            set { SetValue(ref m_NSTARTSERIES, value, "NSTARTSERIES"); }
        }

        private string m_NUCCCOMPULSORY;

        [DataMember]
        public string NUCCCOMPULSORY
        {
            get { return m_NUCCCOMPULSORY; }
            set { SetValue(ref m_NUCCCOMPULSORY, value, "NUCCCOMPULSORY"); }
        }

        private string m_WapOperation;

        /// <summary>
        /// WapOperation is independent of OPERATION; both are free strings.
        /// </summary>
        [DataMember]
        public string WapOperation
        {
            get { return m_WapOperation; }
            set { SetValue(ref m_WapOperation, value, "WapOperation"); }
        }

        private string m_ZMARGINFILE;

        [DataMember]
        public string ZMARGINFILE
        {
            get { return m_ZMARGINFILE; }
            set { SetValue(ref m_ZMARGINFILE, value, "ZMARGINFILE"); }
        }

        private string m_tcNewExchmarginfile2;

        [DataMember]
        public string tcNewExchmarginfile2
        {
            get { return m_tcNewExchmarginfile2; }
            set { SetValue(ref m_tcNewExchmarginfile2, value, "tcNewExchmarginfile2"); }
        }

        private string m_tcNewMg17File;

        [DataMember]
        public string tcNewMg17File
        {
            get { return m_tcNewMg17File; }
            set { SetValue(ref m_tcNewMg17File, value, "tcNewMg17File"); }
        }

        private string m_tcNewSpecialfile;

        [DataMember]
        public string tcNewSpecialfile
        {
            get { return m_tcNewSpecialfile; }
            set { SetValue(ref m_tcNewSpecialfile, value, "tcNewSpecialfile"); }
        }

        private string m_CFILEPERCSELECTION;

        /// <summary>
        /// CFILEPERCSELECTION, CFILESELECTION and CFILESELECTIONBASKET are independent selection
        /// strings; setting one does not clear the others.
        /// </summary>
        [DataMember]
        public string CFILEPERCSELECTION
        {
            get { return m_CFILEPERCSELECTION; }
            set { SetValue(ref m_CFILEPERCSELECTION, value, "CFILEPERCSELECTION"); }
        }

        private string m_CFILESELECTION;

        [DataMember]
        public string CFILESELECTION
        {
            get { return m_CFILESELECTION; }
            set { SetValue(ref m_CFILESELECTION, value, "CFILESELECTION"); }
        }

        private string m_CFILESELECTIONBASKET;

        [DataMember]
        public string CFILESELECTIONBASKET
        {
            get { return m_CFILESELECTIONBASKET; }
            set { SetValue(ref m_CFILESELECTIONBASKET, value, "CFILESELECTIONBASKET"); }
        }

        private string m_DMARGINDATE;

        [DataMember]
        public string DMARGINDATE
        {
            get { return m_DMARGINDATE; }
            set { SetValue(ref m_DMARGINDATE, value, "DMARGINDATE"); }
        }

        private int m_EncryptFile;

        /// <summary>
        /// EncryptFile is an int, not a bool, so values other than 0 and 1 pass through unchanged.
        /// </summary>
        [DataMember]
        public int EncryptFile
        {
            get { return m_EncryptFile; }
            set { SetValue(ref m_EncryptFile, value, "EncryptFile"); }
        }

        private string m_NMARGINSETNO;

        [DataMember]
        public string NMARGINSETNO
        {
            get { return m_NMARGINSETNO; }
            set { SetValue(ref m_NMARGINSETNO, value, "NMARGINSETNO"); }
        }

        private int m_NVALUFACTR;

        [DataMember]
        public int NVALUFACTR
        {
            get { return m_NVALUFACTR; }
            set { SetValue(ref m_NVALUFACTR, value, "NVALUFACTR"); }
        }

        private int m_SETTLEVALLAN;

        [DataMember]
        public int SETTLEVALLAN
        {
            get { return m_SETTLEVALLAN; }
            set { SetValue(ref m_SETTLEVALLAN, value, "SETTLEVALLAN"); }
        }

        private string m_TDTRANSACTIONDATE;

        [DataMember]
        public string TDTRANSACTIONDATE
        {
            get { return m_TDTRANSACTIONDATE; }
            set { SetValue(ref m_TDTRANSACTIONDATE, value, "TDTRANSACTIONDATE"); }
        }

        private int m_TNEXTRAMARGIN;

        /// <summary>
        /// TNEXTRAMARGIN is an int, so a fractional amount cannot be held.
        /// </summary>
        [DataMember]
        public int TNEXTRAMARGIN
        {
            get { return m_TNEXTRAMARGIN; }
            set { SetValue(ref m_TNEXTRAMARGIN, value, "TNEXTRAMARGIN"); }
        }

        private int m_TRFVALLAN;

        [DataMember]
        public int TRFVALLAN
        {
            get { return m_TRFVALLAN; }
            set { SetValue(ref m_TRFVALLAN, value, "TRFVALLAN"); }
        }

        private string m_tcMainFilename;

        /// <summary>
        /// tcMainFilename and tcMainfilename2 differ in letter case as well as suffix, and both
        /// spellings are part of their serialized names.
        /// </summary>
        [DataMember]
        public string tcMainFilename
        {
            get { return m_tcMainFilename; }
            set { SetValue(ref m_tcMainFilename, value, "tcMainFilename"); }
        }

        private string m_tcMainMg17Filename;

        [DataMember]
        public string tcMainMg17Filename
        {
            get { return m_tcMainMg17Filename; }
            set { SetValue(ref m_tcMainMg17Filename, value, "tcMainMg17Filename"); }
        }

        private string m_tcMainSpecialfile;

        [DataMember]
        public string tcMainSpecialfile
        {
            get { return m_tcMainSpecialfile; }
            set { SetValue(ref m_tcMainSpecialfile, value, "tcMainSpecialfile"); }
        }

        private string m_tcMainfilename2;

        [DataMember]
        public string tcMainfilename2
        {
            get { return m_tcMainfilename2; }
            set { SetValue(ref m_tcMainfilename2, value, "tcMainfilename2"); }
        }

        private string m_tcOption;

        [DataMember]
        public string tcOption
        {
            get { return m_tcOption; }
            set { SetValue(ref m_tcOption, value, "tcOption"); }
        }

        private string m_tcOriginalPath_1;

        [DataMember]
        public string tcOriginalPath_1
        {
            get { return m_tcOriginalPath_1; }
            set { SetValue(ref m_tcOriginalPath_1, value, "tcOriginalPath_1"); }
        }

        private int m_tn5050logic;

        /// <summary>
        /// tn5050logic, tnExchangepledgestocks, tnNewformat and tnPeakformat are each stored
        /// exactly as given and read as 0 until assigned.
        /// </summary>
        [DataMember]
        public int tn5050logic
        {
            get { return m_tn5050logic; }
            set { SetValue(ref m_tn5050logic, value, "tn5050logic"); }
        }

        private int m_tnExchangepledgestocks;

        [DataMember]
        public int tnExchangepledgestocks
        {
            get { return m_tnExchangepledgestocks; }
            set { SetValue(ref m_tnExchangepledgestocks, value, "tnExchangepledgestocks"); }
        }

        private int m_tnNewformat;

        [DataMember]
        public int tnNewformat
        {
            get { return m_tnNewformat; }
            set { SetValue(ref m_tnNewformat, value, "tnNewformat"); }
        }

        private int m_tnPeakformat;

        [DataMember]
        public int tnPeakformat
        {
            get { return m_tnPeakformat; }
            set { SetValue(ref m_tnPeakformat, value, "tnPeakformat"); }
        }

        private string m_BOOKTYPE;

        /// <summary>
        /// BOOKTYPE is a string, even though the other B-prefixed members are bools.
        /// </summary>
        [DataMember]
        public string BOOKTYPE
        {
            get { return m_BOOKTYPE; }
            set { SetValue(ref m_BOOKTYPE, value, "BOOKTYPE"); }
        }

        private string m_EXCHANGE;

        [DataMember]
        public string EXCHANGE
        {
            get { return m_EXCHANGE; }
            set { SetValue(ref m_EXCHANGE, value, "EXCHANGE"); }
        }

        private string m_NSelect;

        /// <summary>
        /// NSelect is the string counterpart of the bool Nselect above. They share no storage, so
        /// setting one leaves the other as it was.
        /// </summary>
        [DataMember]
        public string NSelect
        {
            get { return m_NSelect; }
            set { SetValue(ref m_NSelect, value, "NSelect"); }
        }

        private string m_OP_DATE;

        [DataMember]
        public string OP_DATE
        {
            get { return m_OP_DATE; }
            set { SetValue(ref m_OP_DATE, value, "OP_DATE"); }
        }

        private string m_PAYOUT_DATE_S;

        [DataMember]
        public string PAYOUT_DATE_S
        {
            get { return m_PAYOUT_DATE_S; }
            set { SetValue(ref m_PAYOUT_DATE_S, value, "PAYOUT_DATE_S"); }
        }

        private string m_SEGMENT;

        [DataMember]
        public string SEGMENT
        {
            get { return m_SEGMENT; }
            set { SetValue(ref m_SEGMENT, value, "SEGMENT"); }
        }

        private string m_SELECTCLDATE;

        [DataMember]
        public string SELECTCLDATE
        {
            get { return m_SELECTCLDATE; }
            set { SetValue(ref m_SELECTCLDATE, value, "SELECTCLDATE"); }
        }

        private string m_SELECTOPDATE;

        [DataMember]
        public string SELECTOPDATE
        {
            get { return m_SELECTOPDATE; }
            set { SetValue(ref m_SELECTOPDATE, value, "SELECTOPDATE"); }
        }

        private string m_SETTLEMENT_NO;

        [DataMember]
        public string SETTLEMENT_NO
        {
            get { return m_SETTLEMENT_NO; }
            set { SetValue(ref m_SETTLEMENT_NO, value, "SETTLEMENT_NO"); }
        }

        private string m_SETTLEMENT_NO_NEXT;

        /// <summary>
        /// SETTLEMENT_NO_NEXT is not computed from SETTLEMENT_NO; the caller sets both as plain
        /// strings.
        /// </summary>
        [DataMember]
        public string SETTLEMENT_NO_NEXT
        {
            get { return m_SETTLEMENT_NO_NEXT; }
            set { SetValue(ref m_SETTLEMENT_NO_NEXT, value, "SETTLEMENT_NO_NEXT"); }
        }

        private string m_cmbCloseout;

        /// <summary>
        /// cmbCloseout is a string and TDCLOSEOUT is a DateTime; nothing here keeps the two in
        /// step.
        /// </summary>
        [DataMember]
        public string cmbCloseout
        {
            get { return m_cmbCloseout; }
            set { SetValue(ref m_cmbCloseout, value, "cmbCloseout"); }
        }
    }
}

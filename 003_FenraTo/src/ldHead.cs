/*
 * Holds shared string, numeric and message constants; the class has no methods or state, and
 * callers read each value as ldHead.NAME. Const values are copied at compile time into every
 * assembly that uses them, so changing one here means rebuilding each dependent assembly. Many
 * codes are fixed-width: the SYS account codes are padded with trailing spaces to ten characters,
 * and the transaction-type markers are two characters. A comparison against stored data therefore
 * succeeds only when the padding matches exactly.
 */
using System;
using System.IO;

namespace FenraTo {
    public class ldHead {
        /// <summary>
        /// This value is lower-case, unlike the prefixes below. String comparison with == is
        /// case-sensitive, so the casing must match wherever it is compared.
        /// </summary>
        public const string MASTERSEEK     = "master"  ;
        /// <summary>
        /// Each code prefix is three characters ending in a hyphen. LASTBROKERCODE below is
        /// BROKER_CODE followed by seven digits, ten characters in all, the same width as the
        /// padded SYS codes.
        /// </summary>
        public const string ACCOUNTCODE    = "Fa-";   
        public const string CLIENTCODE    = "In-";
        public const string BROKER_CODE    = "Br-";   
        public const string SCRIP_CODE     = "Co-";   
        public const string DP_CODE     = "Dp-";

        /// <summary>
        /// Each of these is five characters plus five trailing spaces, ten in total. Trimming the
        /// stored side before comparing, or writing these values without the spaces, makes an
        /// equality check fail.
        /// </summary>
        public const string BOMBAYCODE     = "SYS14     " ;
        public const string NATIONCODE     = "SYS18     " ;
        public const string CUSTODYCODE     = "SYS27     " ;
        public const string AHMEDABADCODE  = "SYS17     " ;
        public const string CALCUTTACODE   = "SYS22     " ;
        public const string BANGALORECODE  = "SYS28     " ;
        public const string OTCCODE        = "SYS29     " ;
        public const string INTERCODE      = "SYS30     " ;
        public const string POONACODE      = "SYS16     " ;
        public const string DEMATMAIN      = "SYS19     " ;
        public const string DIRECTPAYOUT   = "SYS20     " ;
        public const string COCHINCODE     = "SYS50     " ;
        public const string HYDERABADCODE     = "SYS52     " ;
        public const string DELHICODE     = "SYS53     " ;
        /// <summary>
        /// This value is nine characters with no trailing spaces, so it compares equal only to text
        /// in that same unpadded form.
        /// </summary>
        public const string NSDLPOOLTOPOOL = "SYSPOOL62" ;

        /// <summary>
        /// These follow the same ten-character padding, so the comparison rule above applies to
        /// them too.
        /// </summary>
        public const string NCDEXCODE      = "SYS65     " ;
        public const string ACDEXCODE      = "SYS67     " ;
        public const string MCDEXCODE      = "SYS68     " ;
        public const string DGCXCODE       = "SYS69     " ;
        public const string NIGCODE        = "SYS70     " ;
        public const string ICEXCODE       = "SYS71     " ;
        public const string GBOTCODE       = "SYS72     " ;
        public const string USECODE        = "SYS73     " ;
        public const string ACECODE        = "SYS74     " ;
        public const string KENYACODE      = "SYS75     " ;
        public const string PROLOSSHARE    = "SYS51     ";
        public const string DAILYMARGINACCOUNT    = "SYS46     ";
        public const string DAILYVOLATILEACCNT    = "SYS47     ";                   

        

        
        /// <summary>
        /// Because the number is zero-padded to seven digits, ordinal string order matches numeric
        /// order; for example "Br-0000009" sorts before "Br-0000032".
        /// </summary>
        public const string LASTBROKERCODE = "Br-0000032" ;

        /// <summary>
        /// Single-letter types are padded with one space, as in "N " and "C ", so every marker in
        /// this group is exactly two characters wide, like "EX" or "AS".
        /// </summary>
        public const string NORMALSAUDATYPE = "N " ;
        public const string CUSTODIANSAUDA  = "C " ;
        /// <summary>
        /// These are the same strings that StringToColorConverNotional and StringToColorConvertTxn
        /// test for. Those converters compare against their own literals, so changing these
        /// constants does not change their behaviour.
        /// </summary>
        public const string EXCERCISEDSAUDA = "EX" ;
        public const string ASSIGNEDSAUDA   = "AS" ;
        public const string BROUGHTFORWARD  = "B/" ;
        public const string CARRYFORWARD    = "C/" ;
        public const string COMPULSORYCARRY = "CC" ;
        public const string MARGINSAUDA     = "M/" ;
        public const string MARGINTRADING   = "T/" ;
        public const string MARGINTRADINGREVERSE = "TR" ;
        public const string INTERESTINDICATOR    = "IT" ;
        public const string BADLASAUDA      = "BA";
        /// <summary>
        /// The purchase and sales lock markers are mirror images of each other, so a test must
        /// compare both characters rather than merely look for a tilde.
        /// </summary>
        public const string PURCHASE_LOCK  = "/~";
        public const string SALES_LOCK     = "~/";
        public const string CLIENT_INACTIVE = "::";
        public const string DELIVERYMARK     = "D*";
        /// <summary>
        /// The bill codes use the same ten-character padding; SYS1, SYS3 and SYS4 carry six
        /// trailing spaces because their numbers have one digit.
        /// </summary>
        public const string BILLBROKERAGE    = "SYS1      ";
        public const string BILLCONTROL      = "SYS3      ";
        public const string BILLSERVICE      = "SYS12     ";
        public const string BILLTURNOVER     = "SYS24     ";
        public const string BILLSTAMP        = "SYS25     ";
        public const string BILLOTHER        = "SYS26     ";
        public const string BILLMARGIN       = "SYS4      ";
        public const string ORACLEBACKEND    = "Oracle";
        public const string ONEBROKSIGN      = "%";
        public const string MANDIBADLA       = "MANDIBADLA";
        public const string ALBMGROUPCODE    = "NL";
        public const string PROTAXPL         = "SYS54     ";
        public const string PROTAXBS         = "SYS55     ";
        public const string PCSPANMARGINAC   = "SYS57     ";
        public const string MARTRADINTEREST  = "SYS58     ";
        /// <summary>
        /// These markers also use tildes, so a tilde alone does not show which marker a value
        /// holds.
        /// </summary>
        public const string ALBMPREVBF       = "A~";
        public const string ALBMCURRCF       = "~~";
        public const string PROUSORDERCODE   = "Codewise";
        public const string OPTIONPREMIUMINDICATOR    = "P/";
        /// <summary>
        /// From here the SYS-prefixed charge codes carry no padding and range from five characters,
        /// as in SYS61, to ten, as in SYSPROCCHG. They match only unpadded or trimmed text.
        /// </summary>
        public const string MTMARGIN          = "SYS61";
        public const string EXTRABROKCHARGE   = "SYSEXBROK";
        public const string EXTRACASHTURNCHARGE   = "SYSEXCTURN";
        public const string EXTRAFUTTURNCHARGE   = "SYSEXCFUT";
        public const string EXTRAOPTTURNCHARGE   = "SYSEXCOPT";
        public const string EXTRAOPTSTRIKECHARGE = "SYSEXCSTR";
        public const string EXTRAOPTPREMIUMCHARGE = "SYSEXCPRE";
        public const string EXTRADELFROMCHARGE = "SYSDELFRM";
        public const string EXTRADELTOCHARGE = "SYSDELTO";
        public const string EXTRASTTTRDCASH   = "SYSCASHTR";
        public const string EXTRASTTTRDDEL    = "SYSCASHDEL";
        public const string EXTRASTTFUTCASH   = "SYSFUTTR";
        public const string EXTRACESS         = "SYSCESS";
        public const string EXTRADEMPDEL      = "SYSDMPDEL";
        public const string EXTRADEMSDEL      = "SYSDMSDEL";
        public const string EXTRAPROCESSCHARGE   = "SYSPROCCHG";

        /// <summary>
        /// This width and MAXLIMITDAYS are int, while the other limits in this group are double.
        /// </summary>
        public const int WHITEWIDTHLESS = 9;
        /// <summary>
        /// The two limits differ only in precision: both allow six integer digits, but MAXLIMITRS
        /// keeps four decimal places and DELLIMITRS two.
        /// </summary>
        public const double MAXLIMITRS = 999999.9999;
        public const double DELLIMITRS = 999999.99;
        public const int    MAXLIMITDAYS = 99999;
        /// <summary>
        /// This value has ten integer digits and two decimals, twelve significant digits that a
        /// double stores only approximately. A range check against it should compare with &lt; or
        /// &gt; rather than rely on exact equality.
        /// </summary>
        public const double MAXTURRS = 9999999999.99;
        /// <summary>
        /// This value is declared double although it is a whole number. Ten nines are stored
        /// exactly, since a double represents every integer up to 2^53.
        /// </summary>
        public const double MAXCOMQTY = 9999999999 ;
        public const double MAX_BROK_ALLOW = 2.5;
        public const double MAX_BROK_NIGERIA_ALLOW = 1.35;

        public const double MAX_BROK_INIT  = 2.4; 

        /// <summary>
        /// The cast turns the int literal into a double, so the value is 100.0 and arithmetic with
        /// it is floating-point.
        /// </summary>
        public const double MAXCONTBROKERAGE = (double)100;

        /// <summary>
        /// The day names are upper-case English, so they equal DayOfWeek names only after
        /// upper-casing; DayOfWeek.Monday.ToString().ToUpper() gives "MONDAY", while "Monday" does
        /// not match with ==.
        /// </summary>
        public const string BSTARTDAY = "MONDAY";
        public const string NSTARTDAY = "WEDNESDAY";
        public const string PSTARTDAY = "MONDAY";
        public const string GSTARTDAY = "WEDNESDAY";
        public const string ISTARTDAY = "WEDNESDAY";
        public const string OSTARTDAY = "FRIDAY";
        public const string CSTARTDAY = "THURSDAY";
        public const string ASTARTDAY = "FRIDAY";
        public const int  VARDAYS = 1;
        // DateTime ..
        public const string BROKBEGINDATE = "01/04/1980";
        /// <summary>
        /// Both range ends are written day/month/year with a four-digit year, and BROKLAST1DATE is
        /// the day before BROKLASTDATE. Parsing them needs that day-first order, because a
        /// month-first format rejects a day value above twelve.
        /// </summary>
        public const string BROKLASTDATE = "31/12/2999";
        public const string BROKLAST1DATE = "30/12/2999";

        // Updation UnitBatch..
        public const int CUR_BATCH = 1;
        public const int REPSECOND = 5;

        /// <summary>
        /// These are plain user-facing texts with no format placeholders, so any detail a caller
        /// wants to show has to be concatenated onto them.
        /// </summary>
        public const string MSG_SAVE       = "Save Data";
        public const string MSG_PERM       = "Permanent Data Store";
        public const string MSG_DELE       = "Delete Data";
        public const string MSG_ODBCCOMMIT = "Data on Server could not be committed. Run Check Client Existence in General Utilities";
        public const string MSG_ODBCCOMMIT1 = "Data on Server could not be committed. Run Check Company Existence in General Utilities";
        public const string MSG_SERVERDATA = "Server Data Problem";
        public const string MSG_EDITLOCK  = "Record is in Use by another User. Cannot Edit";
        public const string MSG_DELELOCK  = "Record is in Use by another User. Cannot Delete";
        public const string MSG_MODIFIED  = "Record has been modified by another User";
        public const string MSG_CDXCORRUPT= "Index Files are Corrupted. Please Reindex all Files";
        public const string MSG_NOFILE    = "Master Data File is not accessible to the User";
        public const string PRINTOUTPUT   = "Report Printing Completed";
        /// <summary>
        /// This holds the same text as the message part of OLE10 below. The two are separate
        /// constants, so editing one leaves the other unchanged.
        /// </summary>
        public const string ITEMSMAXLIMIT = "Items Selected or deselected in Range or Uds cannot exceed 1024";
        public const string MSG_CANCEL    = "Cancel Data Edition";
        public const string ADDCLIENTOPERATOR = "Addition of any details pertainning to Account Selected is not possible";
        public const string EDITCLIENTOPERATOR = "Edition of any details pertainning to Account Selected is not possible";
        public const string ADDEDITCLIENTOPERATOR = "Addition or Edition of any details pertainning to Account Selected is not possible";
        public const string DELETECLIENTOPERATOR = "Deletion of any details pertainning to Account Selected is not possible";

        public const string FILEOUTPUT    = "File";
        public const string MSG_AUTERROR  = "Error # 9431 Corruption at Core Level Or Virus Present";
        public const string SQL_UNIQUEERROR = "Unique Key Violation on Sql Server. Please Contact System Support.";
        /// <summary>
        /// These printer instructions are display text only; the column counts inside them are part
        /// of the wording and are not held as numbers here.
        /// </summary>
        public const string PAPERTYPE80   = "Insert 80 Column Paper in the Printer";
        public const string PAPERCONDENSE = "Insert 80 Column Paper and set Printer to condense mode";
        public const string PAPERTYPE8090 = "Insert 80 Column Paper in the Printer ( 90 Column Report )";
        public const string PAPERTYPE132  = "Insert 132 Column Paper and set Printer to condense mode";
        public const string PAPERDOS132   = "Insert 132 Column Paper in the Printer";

        /// <summary>
        /// Each OLE string packs three fields separated by '|': a one-character marker, a code,
        /// then the message. Splitting OLE3 on '|' gives "$", "-3" and "Data Directory Supplied is
        /// Invalid". OLE4 uses '#' as its marker instead of '$', so the first field can differ
        /// between entries.
        /// </summary>
        public const string OLE0          = "$|0|Authentication File Check Failed";
        public const string OLE1          = "$|-1|Parameters Supplied are not of Correct Data Type";
        public const string OLE2          = "$|-2|Active Connection not Established. Establish using Initconnection method";
        public const string OLE3          = "$|-3|Data Directory Supplied is Invalid";
        public const string OLE4          = "#|-4|No Details exist for Criteria Selected";
        public const string OLE5          = "$|-5|File does not exist";
        public const string OLE6          = "$|-6|Parent Function should be invoked before calling Child Function";
        public const string OLE7          = "$|-7|Report File could not be Generated";
        /// <summary>
        /// This message, like OLE26 to OLE28 and OLE32, ends in a word followed by a space, so it
        /// reads as a prefix with a name appended after it.
        /// </summary>
        public const string OLE8          = "$|-8|Ldvar.mem File does not exist in ";
        public const string OLE9          = "$|-9|UDS Should have at least 1 Selection";
        public const string OLE10         = "$|-10|Items Selected or deselected in Range or Uds cannot exceed 1024";
        public const string OLE11         = "$|-11|Preprinted Setup has not been Done";
        public const string OLE12         = "$|-12|Bill Financial Posting has not taken Place";
        public const string OLE13         = "$|-13|Branch/H.O. Security Check not Enabled";
        public const string OLE14         = "$|-14|Connection to ORACLE Database could not be Established";
        public const string OLE15         = "$|-15|ASP has not been enabled";
        /// <summary>
        /// The message field here is empty, so splitting on '|' still yields three parts, the last
        /// of them an empty string.
        /// </summary>
        public const string OLE17         = "$|-16|";
        /// <summary>
        /// These codes are eight characters long, for example "-9999996", so parsing the code field
        /// must not assume a fixed width.
        /// </summary>
        public const string OLE9999996    = "$|-9999996|Security code not Found";
        public const string OLE9999997    = "$|-9999997|Client code not Found";
        public const string OLE9999998    = "$|-9999998|Branch code not Found";
        public const string OLE9999995    = "$|-9999995|Account Group Type not Found";
        public const string OLE9999994    = "$|-9999994|Account Group Code not Found";
        public const string OLE9999993    = "$|-9999993|Account Type does not Exit";
        public const string OLE16         = "$|-16|Logon IP Address Security Check Failed";
        public const string OLE18         = "$|-18|Base Version of ASP Software does not Permit access to this module";
        public const string OLE19         = "$|-19|Standard Version of ASP Software does not Permit access to this module";
        public const string OLE20         = "$|-20|Table Privilege Granted. ASP logon cannot proceed";
        public const string OLE21         = "$|-21|Roles exceed Allowable for Standard Version of the Software";
        public const string OLE22         = "$|-22|Roles to be granted contains extra privileges";
        public const string OLE23         = "$|-23|Excessive Menu Security Rights Given";
        public const string OLE24         = "$|-24|Menu Level Security has not been enabled";
        public const string OLE25         = "$|-25|License for Branch to be activated has not been purchased";
        public const string OLE26         = "$|-26|Jobbing Brokerage Master does not contain ";
        public const string OLE27         = "$|-27|Delivery Brokerage Master does not contain ";
        public const string OLE28         = "$|-28|Option Writer Brokerage Master does not contain ";
        public const string OLE29         = "$|-29|Branch Code Cannot be Left Empty";
        public const string OLE30         = "$|-30|Detail Record does not exist";
        public const string OLE31         = "$|-31|Contract Generation has not taken place at H.O.";
        public const string OLE32         = "$|-32|Contract Generation has not taken place for ";
        public const string OLE33         = "$|-33|Contact Generation Parameter not properly Set at H.O. Please Contact H.O.";
        /// <summary>
        /// As with the others, splitting this entry on '|' yields the marker "$", the code "-34"
        /// and the message text.
        /// </summary>
        public const string OLE34         = "$|-34|Option not enabled for Diet Version";
     }
}

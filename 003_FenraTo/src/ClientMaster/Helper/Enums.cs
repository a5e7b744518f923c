/*
 * Holds the fixed choice lists for the client master screens. Each member carries a
 * System.ComponentModel Description attribute that holds its label or code text. None of these
 * enums sets explicit numbers, so each member's value is its position counted from zero, and
 * inserting or reordering members shifts the values of every member after it. Where a member name
 * is a placeholder such as One, Two or a single letter, the Description is the only readable text.
 * That text can also differ from the name, as when RC holds "R-C".
 */
using System;
using System.ComponentModel;

namespace FenraTo.ClientMaster.Helper
{
    public enum AccountType
    {
        [Description("Savings")]
        Savings,
        [Description("Current")]
        Current,
        [Description("Others")]
        Others
    }

    public enum ClientStatus
    {
        [Description("Active")]
        Active,
        [Description("Closed")]
        Closed,
        [Description("Dormant")]
        Dormant,
        [Description("Sqroff")]
        Sqroff,
        [Description("Suspended")]
        Suspended,
        [Description("NONKRA")]
        NONKRA,
        [Description("Hold")]
        Hold
    }


    /// <summary>
    /// The Description holds a hyphen, "R-C", which an identifier cannot contain, so member RC
    /// stands for it.
    /// </summary>
    public enum ClientPayCategory
    {
        [Description("B2B")]
        B2B,
        [Description("R-C")]
        RC
    }

    /// <summary>
    /// The members run in the same order as the first four of FatherSpousePrefix, so Mr through
    /// Miss have values 0 to 3 in both enums.
    /// </summary>
    public enum Prefix
    {
        [Description("Mr")]
        Mr,
        [Description("M/s")]
        Ms,
        [Description("Mrs")]
        Mrs,
        [Description("Miss")]
        Miss
    }

    /// <summary>
    /// The values are one less than the names suggest: One is Father with value 0, and Two is
    /// Spouse with value 1.
    /// </summary>
    public enum FatherSpouseFlag
    {
        [Description("Father")]
        One,
        [Description("Spouse")]
        Two
    }

    public enum FatherSpousePrefix
    {
        [Description("Mr")]
        Mr,
        [Description("M/s")]
        Ms,
        [Description("Mrs")]
        Mrs,
        [Description("Miss")]
        Miss,
        /// <summary>
        /// Master is value 4 and has no counterpart in Prefix, so a Master value converted to
        /// Prefix by number is not a defined member.
        /// </summary>
        [Description("Master")]
        Master
    }

    public enum UCCService
    {
        [Description("None")]
        None,
        [Description("SMS")]
        SMS,
        [Description("Email")]
        Email,
        /// <summary>
        /// SmsEmail is value 3 and carries the combined text "Sms+Email".
        /// </summary>
        [Description("Sms+Email")]
        SmsEmail
    }

    public enum DefaultMode
    {
        [Description("Cheque")]
        Cheque,
        [Description("Transfer")]
        Transfer,
        [Description("RTGS")]
        RTGS,
        [Description("NEFT")]
        NEFT,
        [Description("DD")]
        DD,
        [Description("PGP")]
        PGP
    }

    /// <summary>
    /// Y is 0 and N is 1, the same values as in FlagAll, so these two members line up by number
    /// between the two enums.
    /// </summary>
    public enum Flag
    {
        [Description("Y")]
        Y,
        [Description("N")]
        N
    }

    public enum FlagAll
    {
        [Description("Y")]
        Y,
        [Description("N")]
        N,
        /// <summary>
        /// A is value 2 and exists only in FlagAll, so it has no Flag member to map onto.
        /// </summary>
        [Description("A")]
        A
    }

    public enum BuyTrade
    {
        [Description("P")]
        P,
        /// <summary>
        /// Minus is labelled "/" rather than "-", so its text does not match its name.
        /// </summary>
        [Description("/")]
        Minus,
        [Description("+")]
        Plus
    }

    /// <summary>
    /// The member letters are H and L, while the Descriptions hold the full words "High" and "Low".
    /// </summary>
    public enum Orderperc
    {
        [Description("High")]
        H,
        [Description("Low")]
        L
    }

    public enum OneSideOn
    {
        [Description("A")]
        A,
        [Description("P")]
        P,
        [Description("H")]
        H,
        [Description("S")]
        S
    }

    public enum FinancialPickup
    {
        [Description("Ledger Balance")]
        LedgerBalance,

        [Description("Approved Scrips")]
        ApprovedScrips
    }

    /// <summary>
    /// Both comes first, with value 0 and the label "Ben+POA". Empty is value 3, and its
    /// Description is a single space rather than an empty string.
    /// </summary>
    public enum SpanInterest
    {
        [Description("Ben+POA")]
        Both,
        [Description("Ben")]
        Ben,
        [Description("POA")]
        POA,
        [Description(" ")]
        Empty
    }

    public enum SpanInterestOn
    {
        [Description("Initial+MVM")]
        InitMvm,
        [Description("Initial")]
        Initial
    }

    /// <summary>
    /// The members are numbered by name only. Four, with value 3, carries a single space as its
    /// text.
    /// </summary>
    public enum CorpServices
    {
        [Description("Foreign Exchange / Money Changer Services")]
        One,
        [Description("Gaming / Gambling / Lottery Services")]
        Two,
        [Description("Money laundering / Pawning")]
        Three,
        [Description(" ")]
        Four
    }

    public enum AuthorizationType
    {
        [Description("Quarterly")]
        Quarterly,
        [Description("Monthly")]
        Monthly,
        [Description("Daily")]
        Daily,
        [Description("Half Year")]
        HalfYear
    }

    public enum Nationality
    {
        [Description("INDIAN")]
        Indian,
        [Description("OTHERS")]
        Others
    }

    public enum CGender
    {
        [Description("MALE")]
        Male,
        [Description("FEMALE")]
        Female,
        /// <summary>
        /// The member named Trustee, with value 2, carries the text "TRANSGENDER". Code that works
        /// from the Description sees that label, and code that works from the name sees Trustee.
        /// </summary>
        [Description("TRANSGENDER")]
        Trustee,
        [Description(" ")]
        Blank
    }

    public enum MaritalStatus
    {
        [Description("SINGLE")]
        Single,
        [Description("MARRIED")]
        Married,
        [Description(" ")]
        Blank
    }

    /// <summary>
    /// Reception through Postal have values 0 to 3, the same as in BillDelivery. BTD is value 4
    /// here, which pushes Blank to 5, while Blank is 4 in BillDelivery.
    /// </summary>
    public enum ContractDelivery
    {
        [Description("Reception")]
        Reception,
        [Description("Courier")]
        Courier,
        [Description("Hand Delivery")]
        Hand,
        [Description("Postal")]
        Postal,
        [Description("BTD")]
        BTD,
        [Description(" ")]
        Blank
    }


    public enum BillDelivery
    {
        [Description("Reception")]
        Reception,
        [Description("Courier")]
        Courier,
        [Description("Hand Delivery")]
        Hand,
        [Description("Postal")]
        Postal,
        [Description(" ")]
        Blank
    }

    public enum RsPer
    {
        [Description("Rs.")]
        Rs,
        [Description("%")]
        Per
    }

    public enum BrokID
    {
        [Description("I")]
        I,
        [Description("D")]
        D
    }


    /// <summary>
    /// The single-letter names map to the texts BSE, NSE and Others, with values 0, 1 and 2.
    /// </summary>
    public enum ExchangeName
    {
        [Description("BSE")]
        B,
        [Description("NSE")]
        N,
        [Description("Others")]
        O
    }

    public enum NatureBusiness
    {
        [Description("Active NFE")]
        A,
        [Description("Passive NFE")]
        P
    }

    /// <summary>
    /// One is High with value 0 and Three is Low with value 2, so a larger value means a lower risk
    /// label.
    /// </summary>
    public enum RiskCategory
    {
        [Description("High")]
        One,
        [Description("Medium")]
        Two,
        [Description("Low")]
        Three
    }

    public enum IdentificationType
    {
        [Description("CIN (Company Identification Number)")]
        C
        ,
        [Description("Global Entity Identification Number (EIN)")]
        E,
        [Description("US GIIN")]
        G
        ,
        [Description("TIN")]
        T
        ,
        [Description("Others")]
        O
    }


    /// <summary>
    /// Each letter A, B and C carries the full reason sentence as its Description text.
    /// </summary>
    public enum ReasonMaster
    {
        [Description("The country where the controlling person is liable to pay tax does not issue TINs to its residents")]
        A,
        [Description("The Account Holder is otherwise unable to obtain a TIN or equivalent number (Please explain why you are unable to obtain a TIN in the below table if you have selected this reason)")]
        B,
        [Description("No TIN is required. (Note: Only select this reason if the authorities of the country of residence for tax purposes entered below do not require the TIN to be disclosed)")]
        C
    }

    /// <summary>
    /// FFI and NFFI carry descriptive labels here. The related NonIndFFIFlag uses the short codes
    /// FI and NFE instead.
    /// </summary>
    public enum NonIndEntityType
    {
        [Description("Financial Institutions")]
        FFI,
        [Description("Non-Financial Entities")]
        NFFI
    }

    public enum GIINCode
    {
        [Description("Applied for")]
        AF,
        [Description("Not required to apply for")]
        NR,
        [Description("Not obtained - Non-participating FI")]
        NO
    }

    public enum NonIndFFIFlag
    {
        [Description("FI")]
        FI,
        [Description("NFE")]
        NFE
    }

    /// <summary>
    /// This enum has five categories with values 0 to 4. Its NA member is labelled "Not
    /// Applicable", while NA in FFIFlag carries the plain text "NA".
    /// </summary>
    public enum NFFECategory
    {
        [Description("Listed entity")]
        L,
        [Description("Related to listed entity")]
        RL,
        [Description("Active NFFE")]
        A,
        [Description("Passive NFFE")]
        P,
        [Description("Not Applicable")]
        NA
    }

    public enum HolderTypeFlag
    {
        [Description("US Reportable")]
        One,
        [Description("Other Reportable")]
        Two
    }

    public enum FFIFlag
    {
        [Description("FFI")]
        FFI,
        [Description("DRNFE")]
        DRNFE,
        [Description("NA")]
        NA
    }

    /// <summary>
    /// One to Three map to values 0 to 2 and to the Normal, Small and Simplified labels.
    /// </summary>
    public enum AccountTypeHolder
    {
        [Description("Normal")]
        One,
        [Description("Small")]
        Two,
        [Description("Simplified (for low risk customers)")]
        Three
    }

    /// <summary>
    /// One to Five map to values 0 to 4. For example, Four, labelled "Registered Office", has value
    /// 3.
    /// </summary>
    public enum AddressType
    {
        [Description("Residential or Business")]
        One,
        [Description("Residential")]
        Two,
        [Description("Business")]
        Three,
        [Description("Registered Office")]
        Four,
        [Description("Unspecified")]
        Five
    }

    public enum Interestfrequency
    {
        [Description("Daily")]
        Daily,
        [Description("Weekly")]
        Weekly,
        [Description("Fortnightly")]
        Fortnightly,
        [Description("Monthly")]
        Monthly,
        [Description("Quarterly")]
        Quarterly
    }

    public enum ContactType
    {
        [Description("Telephone")]
        Telephone,
        [Description("Mobile")]
        Mobile,
        [Description("Both")]
        Both
    }

    public enum BankCMS
    {
        [Description("HDFC")]
        HDFC,
        [Description("UTI")]
        UTI,
        [Description("CITI")]
        CITI,
        [Description("ICICI")]
        ICICI,
        [Description("SCB")]
        SCB,
        [Description("IDBI")]
        IDBI,
        [Description("YES")]
        YES,
        /// <summary>
        /// Blank is value 7, after the seven bank codes, and it carries a single space as its text.
        /// </summary>
        [Description(" ")]
        Blank
    }

    /// <summary>
    /// The grades start at D, so D is 0 and Z is 22. Each value is the letter's alphabet position
    /// minus four; for example, G is 3.
    /// </summary>
    public enum PriorityGrade
    {
        [Description("D")]
        D,
        [Description("E")]
        E,
        [Description("F")]
        F,
        [Description("G")]
        G,
        [Description("H")]
        H,
        [Description("I")]
        I,
        [Description("J")]
        J,
        [Description("K")]
        K,
        [Description("L")]
        L,
        [Description("M")]
        M,
        [Description("N")]
        N,
        [Description("O")]
        O,
        [Description("P")]
        P,
        [Description("Q")]
        Q,
        [Description("R")]
        R,
        [Description("S")]
        S,
        [Description("T")]
        T,
        [Description("U")]
        U,
        [Description("V")]
        V,
        [Description("W")]
        W,
        [Description("X")]
        X,
        [Description("Y")]
        Y,
        [Description("Z")]
        Z
    }

    public enum StpProvider
    {
        [Description("FTIL")]
        FTIL,
        [Description("NSDL")]
        NSDL,
        /// <summary>
        /// NSEIT carries the dotted text "NSE.IT", which cannot appear in an identifier.
        /// </summary>
        [Description("NSE.IT")]
        NSEIT
    }

    public enum PayoutStatus
    {
        [Description("AH")]
        AH,
        [Description("AR")]
        AR,
        [Description("AF")]
        AF,
        [Description("CH")]
        CH
    }

    /// <summary>
    /// E is 0 and P is 1, and each member's text is the same single letter as its name.
    /// </summary>
    public enum DataSource
    {
        [Description("E")]
        E,
        [Description("P")]
        P
    }
}

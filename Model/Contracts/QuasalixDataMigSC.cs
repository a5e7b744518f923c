/*
 * Holds one flat record of client data in over three hundred members, every one a string, under a
 * single data contract. Nothing here parses, validates or links values: dates, amounts, flags and
 * pin codes all travel as the text they were set to, and related members such as the numbered
 * contact slots or the address line triples are independent properties. Members are declared in
 * ordinal name order, which is the order the serializer writes them in when no Order is given, so
 * the listing matches the serialized layout.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class QuasalixDataMigSC
    {
        /// <summary>
        /// Strings are reference types, so a member absent from an incoming message stays null
        /// while one sent empty becomes an empty string; code reading these members has to treat
        /// the two apart or normalise them. With EmitDefaultValue left at its default, an unset
        /// member is still written as a nil element, so every serialized instance carries all the
        /// member names.
        /// </summary>
        [DataMember]
        public string Account_Type { get; set; }

        [DataMember]
        public string Address_Proof { get; set; }

        /// <summary>
        /// Date-named members such as this one, Cheque_Date or Date_Of_Birth are plain text, so no
        /// format is imposed and two records can hold the same date written differently; ordered as
        /// strings they are not chronological, for example "10/01" sorts before "9/12" because '1'
        /// precedes '9'.
        /// </summary>
        [DataMember]
        public string Agreement_Date { get; set; }

        /// <summary>
        /// Amounts are text as well, so totals need a parse first, and that parse must decide how
        /// to handle null, empty and culture-specific separators; compared as strings, "1000" sorts
        /// ahead of "200".
        /// </summary>
        [DataMember]
        public string Amount_Rs { get; set; }

        [DataMember]
        public string Anticipated_Activity { get; set; }

        [DataMember]
        public string Anticipated_Activity_Strategy { get; set; }

        [DataMember]
        public string Any_Action_Taken { get; set; }

        [DataMember]
        public string Any_Other_Information { get; set; }

        [DataMember]
        public string Attn_Person { get; set; }

        /// <summary>
        /// Ordinal order puts upper case before lower case, which gives the sequence BCC_To,
        /// BP_Cust_ID, Bank_Branch_Code: after the shared 'B', 'C' (0x43) precedes 'P' (0x50),
        /// which precedes 'a' (0x61). Inserting a new member in its ordinal slot keeps the
        /// declaration in step with the serialized order.
        /// </summary>
        [DataMember]
        public string BCC_To { get; set; }

        [DataMember]
        public string BP_Cust_ID { get; set; }

        [DataMember]
        public string Bank_Branch_Code { get; set; }

        [DataMember]
        public string Bank_Category { get; set; }

        [DataMember]
        public string Bank_Code { get; set; }

        [DataMember]
        public string Brokerage_Plan { get; set; }

        [DataMember]
        public string CC_To { get; set; }

        /// <summary>
        /// Flag-named members such as CIN_Flag, PAN_Copy_Flag or UCC_Upload_Flag are strings rather
        /// than bools, so they are not limited to two states; values differing only in case or
        /// surrounding spaces count as different under a plain string comparison.
        /// </summary>
        [DataMember]
        public string CIN_Flag { get; set; }

        [DataMember]
        public string CIN_No { get; set; }

        [DataMember]
        public string Category { get; set; }

        [DataMember]
        public string Channels { get; set; }

        [DataMember]
        public string Cheque_Date { get; set; }

        [DataMember]
        public string Cheque_No { get; set; }

        /// <summary>
        /// City, Location_City and the City members of each address block are separate strings;
        /// filling one leaves the others as they were.
        /// </summary>
        [DataMember]
        public string City { get; set; }

        [DataMember]
        public string Client_Code_at_other_TM { get; set; }

        [DataMember]
        public string Client_Dividend_Paymode { get; set; }

        [DataMember]
        public string Client_Group { get; set; }

        /// <summary>
        /// Client_ID, BP_Cust_ID and Exch_UCC_ID are separate text identifiers; nothing here checks
        /// that they refer to the same record or that any is set.
        /// </summary>
        [DataMember]
        public string Client_ID { get; set; }

        [DataMember]
        public string Client_Status { get; set; }

        [DataMember]
        public string Client_dealing_Sub_Broker { get; set; }

        [DataMember]
        public string Collateral_Scheme { get; set; }

        [DataMember]
        public string Communication_Mode { get; set; }

        [DataMember]
        public string Company_Status { get; set; }

        [DataMember]
        public string Company_Status_Others { get; set; }

        /// <summary>
        /// Contact persons occupy three fixed slots of six members each rather than a collection,
        /// so at most three can be carried; a fourth would need six new members, and an unused slot
        /// is just a set of null or empty strings.
        /// </summary>
        [DataMember]
        public string Contact_Person_1_Address { get; set; }

        [DataMember]
        public string Contact_Person_1_Contact_No { get; set; }

        [DataMember]
        public string Contact_Person_1_Designation { get; set; }

        [DataMember]
        public string Contact_Person_1_Email_ID { get; set; }

        [DataMember]
        public string Contact_Person_1_Name { get; set; }

        [DataMember]
        public string Contact_Person_1_PAN { get; set; }

        [DataMember]
        public string Contact_Person_2_Address { get; set; }

        [DataMember]
        public string Contact_Person_2_Contact_No { get; set; }

        [DataMember]
        public string Contact_Person_2_Designation { get; set; }

        [DataMember]
        public string Contact_Person_2_Email_ID { get; set; }

        [DataMember]
        public string Contact_Person_2_Name { get; set; }

        [DataMember]
        public string Contact_Person_2_PAN { get; set; }

        [DataMember]
        public string Contact_Person_3_Address { get; set; }

        [DataMember]
        public string Contact_Person_3_Contact_No { get; set; }

        [DataMember]
        public string Contact_Person_3_Designation { get; set; }

        [DataMember]
        public string Contact_Person_3_Email_ID { get; set; }

        [DataMember]
        public string Contact_Person_3_Name { get; set; }

        [DataMember]
        public string Contact_Person_3_PAN { get; set; }

        /// <summary>
        /// The trailing underscore is part of the member name and therefore of the serialized
        /// element name, so it has to stay for messages using that name to keep mapping onto this
        /// property; the three numbered slots follow the same fixed-count pattern as the contact
        /// persons.
        /// </summary>
        [DataMember]
        public string Corporate_Person_1_Din_ { get; set; }

        [DataMember]
        public string Corporate_Person_2_Din_ { get; set; }

        [DataMember]
        public string Corporate_Person_3_Din_ { get; set; }

        /// <summary>
        /// Wire names are the property names exactly as spelled, since no DataMember Name is given;
        /// renaming Corporate_Tye, Intraducer_Name or PermanenAddresSProofDate would change the
        /// element name, and a message still using the old name would leave the renamed member
        /// null.
        /// </summary>
        [DataMember]
        public string Corporate_Tye { get; set; }

        /// <summary>
        /// Two naming styles sit side by side, and ordinal order separates them:
        /// CorrespondenceAddressProofDate through CorrespondenceState come first, then
        /// Correspondence_Address1 to Correspondence_Address_Proof, because upper-case letters
        /// (0x41 to 0x5A) sort before the underscore (0x5F). The same split shows in the Office,
        /// Karta and Permanent groups.
        /// </summary>
        [DataMember]
        public string CorrespondenceAddressProofDate { get; set; }

        [DataMember]
        public string CorrespondenceCity { get; set; }

        [DataMember]
        public string CorrespondenceCountry { get; set; }

        [DataMember]
        public string CorrespondencePinCode { get; set; }

        [DataMember]
        public string CorrespondenceState { get; set; }

        [DataMember]
        public string Correspondence_Address1 { get; set; }

        [DataMember]
        public string Correspondence_Address2 { get; set; }

        [DataMember]
        public string Correspondence_Address3 { get; set; }

        [DataMember]
        public string Correspondence_Address_Proof { get; set; }

        [DataMember]
        public string Country { get; set; }

        [DataMember]
        public string Crn_Number { get; set; }

        [DataMember]
        public string DOB_of_Nominee { get; set; }

        [DataMember]
        public string DSA_Code { get; set; }

        [DataMember]
        public string DSE_Code { get; set; }

        [DataMember]
        public string Date_Of_Birth { get; set; }

        [DataMember]
        public string Date_Of_Commencement { get; set; }

        [DataMember]
        public string Deals_Via_Other_TM { get; set; }

        [DataMember]
        public string Declaration_Obtained { get; set; }

        /// <summary>
        /// DefaultMailingAddressFlag and Default_Flag are separate members with separate wire
        /// names; setting one leaves the other untouched, and nothing here keeps them consistent.
        /// </summary>
        [DataMember]
        public string DefaultMailingAddressFlag { get; set; }

        [DataMember]
        public string Default_Flag { get; set; }

        [DataMember]
        public string Default_Holding_Mode { get; set; }

        [DataMember]
        public string Designation { get; set; }

        [DataMember]
        public string Details_of_any_action { get; set; }

        [DataMember]
        public string Dispatch_Mode { get; set; }

        [DataMember]
        public string Document_Submitted { get; set; }

        [DataMember]
        public string Does_Investment_Objective { get; set; }

        /// <summary>
        /// Drv and the Drv_ members, like Eq and the Eq_ members, form groups by name prefix only;
        /// they are not nested objects, so the serializer writes each member on its own and a whole
        /// group cannot be null as a unit.
        /// </summary>
        [DataMember]
        public string Drv { get; set; }

        [DataMember]
        public string Drv_Brokerage_Scheme { get; set; }

        [DataMember]
        public string Drv_Dealer_ID { get; set; }

        [DataMember]
        public string Drv_Exposure_Margin { get; set; }

        [DataMember]
        public string Drv_Future_Brok_Scheme_Date { get; set; }

        [DataMember]
        public string Drv_Future_Brokerage_Scheme { get; set; }

        /// <summary>
        /// Issue and expiry dates, here and for the passport members, are unrelated strings;
        /// nothing checks that one falls before the other or that either is set when the other is.
        /// </summary>
        [DataMember]
        public string Drv_License_Expiry_date { get; set; }

        [DataMember]
        public string Drv_License_Issue_Date { get; set; }

        [DataMember]
        public string Drv_License_Number { get; set; }

        [DataMember]
        public string Drv_License_Photo_verified { get; set; }

        [DataMember]
        public string Drv_License_Place_Of_Issue { get; set; }

        [DataMember]
        public string Drv_Margin_Client_Adhoc { get; set; }

        [DataMember]
        public string Drv_Margin_Contract_Adhoc { get; set; }

        /// <summary>
        /// E_Margin_Max_Limit, MLB_Max_Limit and SPOT_Max_Limit are text, so no upper or lower
        /// bound is enforced and a non-numeric value is held as is.
        /// </summary>
        [DataMember]
        public string E_Margin_Max_Limit { get; set; }

        /// <summary>
        /// Email and Email_ID are distinct members; a record may fill either, both or neither, and
        /// each is serialized under its own name.
        /// </summary>
        [DataMember]
        public string Email { get; set; }

        [DataMember]
        public string Email_ID { get; set; }

        [DataMember]
        public string Employed_With { get; set; }

        [DataMember]
        public string Employee_Type { get; set; }

        [DataMember]
        public string Employer { get; set; }

        /// <summary>
        /// Each address block offers exactly three line members plus separate city, state, country
        /// and pin members; a longer address has no fourth line to spill into, and nothing joins
        /// the lines.
        /// </summary>
        [DataMember]
        public string Employer_Address1 { get; set; }

        [DataMember]
        public string Employer_Address2 { get; set; }

        [DataMember]
        public string Employer_Address3 { get; set; }

        [DataMember]
        public string Employer_City { get; set; }

        [DataMember]
        public string Employer_Country { get; set; }

        [DataMember]
        public string Employer_Pincode { get; set; }

        [DataMember]
        public string Employer_State { get; set; }

        [DataMember]
        public string Eq { get; set; }

        [DataMember]
        public string Eq_Brokerage_Scheme { get; set; }

        [DataMember]
        public string Eq_Client_Adhoc_Buy { get; set; }

        [DataMember]
        public string Eq_Client_Adhoc_Sell { get; set; }

        [DataMember]
        public string Eq_Dealer_ID { get; set; }

        [DataMember]
        public string Eq_Future_Brok_Scheme_Date { get; set; }

        [DataMember]
        public string Eq_Future_Brokerage_Scheme { get; set; }

        [DataMember]
        public string Eq_Margin { get; set; }

        [DataMember]
        public string Eq_Margin_Types { get; set; }

        /// <summary>
        /// The Estimated_ figures are strings too, so the same parsing concerns as Amount_Rs apply
        /// before any comparison or arithmetic.
        /// </summary>
        [DataMember]
        public string Estimated_Liquid_Net_Worth { get; set; }

        [DataMember]
        public string Estimated_Total_Annual_Income { get; set; }

        [DataMember]
        public string Estimated_Total_Net_Worth { get; set; }

        [DataMember]
        public string Exch { get; set; }

        [DataMember]
        public string Exch_UCC_ID { get; set; }

        [DataMember]
        public string FDI_Authority { get; set; }

        [DataMember]
        public string FDI_Issue_Date { get; set; }

        [DataMember]
        public string FDI_Place_Of_Issue { get; set; }

        [DataMember]
        public string FDI_Registration_No { get; set; }

        [DataMember]
        public string FOS_Profile_ID { get; set; }

        [DataMember]
        public string FOS_Upload { get; set; }

        [DataMember]
        public string Family_ID { get; set; }

        [DataMember]
        public string Father_Husband_Name { get; set; }

        /// <summary>
        /// Fax and phone numbers are split into ISD, STD and number members stored separately;
        /// nothing here combines them or checks that the parts of one number are all present.
        /// </summary>
        [DataMember]
        public string Fax_ISD_No { get; set; }

        [DataMember]
        public string Fax_No_1 { get; set; }

        [DataMember]
        public string Fax_No_2 { get; set; }

        [DataMember]
        public string Fax_STD_No { get; set; }

        [DataMember]
        public string First_Name { get; set; }

        [DataMember]
        public string Form_Type { get; set; }

        [DataMember]
        public string Full_Funds_Payout { get; set; }

        [DataMember]
        public string Full_Name { get; set; }

        [DataMember]
        public string Funds_Auto_Payout { get; set; }

        [DataMember]
        public string Funds_Payout_Mode { get; set; }

        [DataMember]
        public string Gender { get; set; }

        /// <summary>
        /// Guardian and Name_of_Gurdian are separate members that can hold different values, since
        /// nothing ties them.
        /// </summary>
        [DataMember]
        public string Guardian { get; set; }

        [DataMember]
        public string Guardian_Pan { get; set; }

        [DataMember]
        public string HRT_Allowed_For { get; set; }

        [DataMember]
        public string House_Bldg_Block { get; set; }

        [DataMember]
        public string Household_CYAdv_Tax { get; set; }

        /// <summary>
        /// Household_Start_Date and Household_End_Date are text, so a range with the end before the
        /// start, or with only one end set, is accepted unchanged.
        /// </summary>
        [DataMember]
        public string Household_End_Date { get; set; }

        [DataMember]
        public string Household_Gross_Income { get; set; }

        [DataMember]
        public string Household_IT_Returns { get; set; }

        [DataMember]
        public string Household_Net_Income { get; set; }

        [DataMember]
        public string Household_Start_Date { get; set; }

        [DataMember]
        public string Household_Tax_Paid { get; set; }

        [DataMember]
        public string ID_Proof { get; set; }

        [DataMember]
        public string ISD_Phone_No_1 { get; set; }

        [DataMember]
        public string ISD_Phone_No_2 { get; set; }

        [DataMember]
        public string InPersonVerificationProofDate { get; set; }

        [DataMember]
        public string In_Person_Verification { get; set; }

        [DataMember]
        public string Interest_Scheme { get; set; }

        [DataMember]
        public string Internal_Branch_id { get; set; }

        [DataMember]
        public string Internal_Reference_Number { get; set; }

        [DataMember]
        public string Internal_dealer_Id { get; set; }

        [DataMember]
        public string Internet_Login_ID { get; set; }

        [DataMember]
        public string Internet_Type { get; set; }

        [DataMember]
        public string Interviewed_By { get; set; }

        /// <summary>
        /// Intraducer_Name and Introduced_By are separate members; setting either does not fill the
        /// other.
        /// </summary>
        [DataMember]
        public string Intraducer_Name { get; set; }

        [DataMember]
        public string Introduced_By { get; set; }

        [DataMember]
        public string Investment_Objectives { get; set; }

        [DataMember]
        public string Is_Equity_Option_Suitable { get; set; }

        [DataMember]
        public string KYC_Compliance { get; set; }

        [DataMember]
        public string KYC_E_proof_type_fl { get; set; }

        [DataMember]
        public string KartaCity { get; set; }

        [DataMember]
        public string KartaCountry { get; set; }

        [DataMember]
        public string KartaPin_Code { get; set; }

        [DataMember]
        public string KartaState { get; set; }

        [DataMember]
        public string Karta_Address1 { get; set; }

        [DataMember]
        public string Karta_Address2 { get; set; }

        [DataMember]
        public string Karta_Address3 { get; set; }

        [DataMember]
        public string Last_Name { get; set; }

        [DataMember]
        public string Locality { get; set; }

        [DataMember]
        public string Location_City { get; set; }

        [DataMember]
        public string Lot_Batch_No { get; set; }

        [DataMember]
        public string MAPIN { get; set; }

        [DataMember]
        public string MFSS_Dealer_Id { get; set; }

        [DataMember]
        public string MIS_Branch_Code { get; set; }

        [DataMember]
        public string MLB_Interest_Scheme { get; set; }

        [DataMember]
        public string MLB_Max_Limit { get; set; }

        [DataMember]
        public string MLB_Scheme { get; set; }

        [DataMember]
        public string Marital_Status { get; set; }

        [DataMember]
        public string Master_PAN { get; set; }

        [DataMember]
        public string Middle_Name { get; set; }

        [DataMember]
        public string Mobile_ISD_No { get; set; }

        [DataMember]
        public string Mobile_No { get; set; }

        [DataMember]
        public string Mother_Maiden_Name { get; set; }

        [DataMember]
        public string NRIResidentialStatusProof { get; set; }

        [DataMember]
        public string NRI_Account_Type { get; set; }

        [DataMember]
        public string NSE_Derv_CP_Code { get; set; }

        [DataMember]
        public string Name_Over_Cheque { get; set; }

        [DataMember]
        public string Name_of_Gurdian { get; set; }

        [DataMember]
        public string Name_of_Nominee { get; set; }

        [DataMember]
        public string Name_of_TM_Director { get; set; }

        [DataMember]
        public string Namesofpersonsauthorized { get; set; }

        [DataMember]
        public string Namesofpromotors { get; set; }

        [DataMember]
        public string Nationality { get; set; }

        [DataMember]
        public string Nature_Of_Business { get; set; }

        [DataMember]
        public string Nature_of_whole_time_directors { get; set; }

        [DataMember]
        public string Networth_Amount { get; set; }

        [DataMember]
        public string Networth_Date { get; set; }

        [DataMember]
        public string Nomination_Required { get; set; }

        [DataMember]
        public string Occupation { get; set; }

        [DataMember]
        public string OfficeCity { get; set; }

        [DataMember]
        public string OfficeCountry { get; set; }

        [DataMember]
        public string OfficePin_Code { get; set; }

        [DataMember]
        public string OfficeState { get; set; }

        [DataMember]
        public string Office_Address1 { get; set; }

        [DataMember]
        public string Office_Address2 { get; set; }

        [DataMember]
        public string Office_Address3 { get; set; }

        [DataMember]
        public string Office_FAX_No { get; set; }

        [DataMember]
        public string Office_Phone_No { get; set; }

        [DataMember]
        public string Orn_Number { get; set; }

        [DataMember]
        public string Others { get; set; }

        /// <summary>
        /// PAN, Master_PAN, Guardian_Pan, PAN_of_Nominee, PAN_of_Promoters_Others and the contact
        /// persons' PAN members are all separate strings with no format check, so a value of any
        /// length or case is accepted.
        /// </summary>
        [DataMember]
        public string PAN { get; set; }

        [DataMember]
        public string PAN_Copy_Flag { get; set; }

        [DataMember]
        public string PAN_Exempt_Flag { get; set; }

        [DataMember]
        public string PAN_of_Nominee { get; set; }

        [DataMember]
        public string PAN_of_Promoters_Others { get; set; }

        [DataMember]
        public string PEP_or_Related_to_PEP { get; set; }

        [DataMember]
        public string PIS_Authority { get; set; }

        [DataMember]
        public string PIS_Issue_Date { get; set; }

        [DataMember]
        public string PIS_Place_Of_Issue { get; set; }

        [DataMember]
        public string PIS_Registration_No { get; set; }

        [DataMember]
        public string Pan_Exempt_Category { get; set; }

        [DataMember]
        public string Pan_Exempt_Place_of_Proof { get; set; }

        [DataMember]
        public string Pan_Exempt_Proof { get; set; }

        [DataMember]
        public string Pan_Exempt_Proof_Date { get; set; }

        [DataMember]
        public string Pan_Exempt_Proof_Number { get; set; }

        [DataMember]
        public string Pan_Exempt_Proof_Type { get; set; }

        [DataMember]
        public string Passport_Expiry_date { get; set; }

        [DataMember]
        public string Passport_Issue_Date { get; set; }

        [DataMember]
        public string Passport_Number { get; set; }

        [DataMember]
        public string Passport_Place_Of_Issue { get; set; }

        [DataMember]
        public string PermanenAddresSProofDate { get; set; }

        [DataMember]
        public string PermanentCity { get; set; }

        [DataMember]
        public string PermanentCountry { get; set; }

        [DataMember]
        public string PermanentForeignReferenceId { get; set; }

        [DataMember]
        public string PermanentPin_Code { get; set; }

        [DataMember]
        public string PermanentState { get; set; }

        [DataMember]
        public string Permanent_Address1 { get; set; }

        [DataMember]
        public string Permanent_Address2 { get; set; }

        [DataMember]
        public string Permanent_Address3 { get; set; }

        [DataMember]
        public string Phone_No_1 { get; set; }

        [DataMember]
        public string Phone_No_2 { get; set; }

        /// <summary>
        /// Pin codes are text, so leading zeros survive and a value such as "000123" round-trips
        /// intact, where a numeric member would turn it into 123.
        /// </summary>
        [DataMember]
        public string Pin_Code { get; set; }

        [DataMember]
        public string Place_Of_Incorporation { get; set; }

        [DataMember]
        public string Prior_Trading_Exp { get; set; }

        [DataMember]
        public string Products_Applicable { get; set; }

        [DataMember]
        public string Profile_Plan { get; set; }

        [DataMember]
        public string Qualification { get; set; }

        [DataMember]
        public string RDA_Accepted_Date { get; set; }

        [DataMember]
        public string Ration_Card_Issue_Date { get; set; }

        [DataMember]
        public string Ration_Card_Number { get; set; }

        [DataMember]
        public string Ration_Card_Place_Of_Issue { get; set; }

        [DataMember]
        public string Reason { get; set; }

        [DataMember]
        public string Receipt_Date { get; set; }

        [DataMember]
        public string Registration_Date { get; set; }

        [DataMember]
        public string Related_Exposed_Person { get; set; }

        [DataMember]
        public string Relation_with_Director { get; set; }

        [DataMember]
        public string Relationship { get; set; }

        [DataMember]
        public string Relationship_Manager { get; set; }

        [DataMember]
        public string RelationshipwithApplicant { get; set; }

        [DataMember]
        public string Relative_Of_Director { get; set; }

        [DataMember]
        public string Report_Mode { get; set; }

        [DataMember]
        public string Report_charges { get; set; }

        [DataMember]
        public string Reporting_Month { get; set; }

        /// <summary>
        /// Reporting_Month and Reporting_Year are separate strings, so a month of "13" or a
        /// non-numeric year is held without complaint.
        /// </summary>
        [DataMember]
        public string Reporting_Year { get; set; }

        [DataMember]
        public string Res_Status { get; set; }

        [DataMember]
        public string Residence_Office_FAX_No { get; set; }

        [DataMember]
        public string Residence_Office_Phone_No { get; set; }

        [DataMember]
        public string ResidentialAddressauthorized { get; set; }

        [DataMember]
        public string ResidentialAddressdirectors { get; set; }

        [DataMember]
        public string ResidentialAddressofpromotors { get; set; }

        [DataMember]
        public string Retain_Sec_Payout { get; set; }

        [DataMember]
        public string Risk_Tolerance { get; set; }

        /// <summary>
        /// RowId is text like everything else, so using it as a key means comparing strings, where
        /// "10" and "010" are different values.
        /// </summary>
        [DataMember]
        public string RowId { get; set; }

        [DataMember]
        public string Running_Amount { get; set; }

        [DataMember]
        public string SEBI_Authority { get; set; }

        [DataMember]
        public string SEBI_Issue_Date { get; set; }

        [DataMember]
        public string SEBI_Place_Of_Issue { get; set; }

        [DataMember]
        public string SEBI_Registration_No { get; set; }

        /// <summary>
        /// SEBI_Registration_No and SEBI_Registration_Number are two members; ordinal order places
        /// No first since 'o' (0x6F) precedes 'u' (0x75), and the serializer fills each only from
        /// an element of its own name.
        /// </summary>
        [DataMember]
        public string SEBI_Registration_Number { get; set; }

        [DataMember]
        public string SMS { get; set; }

        [DataMember]
        public string SPOT_Max_Limit { get; set; }

        [DataMember]
        public string STD_Phone_No_1 { get; set; }

        [DataMember]
        public string STD_Phone_No_2 { get; set; }

        [DataMember]
        public string STP_UCC_MAPIN { get; set; }

        [DataMember]
        public string STT_Chargeable { get; set; }

        [DataMember]
        public string Segment { get; set; }

        /// <summary>
        /// Segment and Segments are distinct members, Segment written first because a name sorts
        /// ahead of any longer name it prefixes; a value in one is not reflected in the other.
        /// </summary>
        [DataMember]
        public string Segments { get; set; }

        [DataMember]
        public string Service_Executive_Agent { get; set; }

        [DataMember]
        public string Sharing_Brokerage { get; set; }

        [DataMember]
        public string Short_Code { get; set; }

        [DataMember]
        public string Signature { get; set; }

        [DataMember]
        public string SoltaRix_calls_SMS { get; set; }

        [DataMember]
        public string State { get; set; }

        [DataMember]
        public string Status { get; set; }

        [DataMember]
        public string Street { get; set; }

        [DataMember]
        public string Sub_Broker_Name { get; set; }

        [DataMember]
        public string Switch_Charge { get; set; }

        [DataMember]
        public string TM_Code { get; set; }

        [DataMember]
        public string TM_Name { get; set; }

        /// <summary>
        /// Temp_Approve_Till_Dt is a date held as text, so nothing here compares it with the
        /// current date or checks its format.
        /// </summary>
        [DataMember]
        public string Temp_Approve_Till_Dt { get; set; }

        [DataMember]
        public string Template_Client { get; set; }

        [DataMember]
        public string Title { get; set; }

        [DataMember]
        public string Trade_Category { get; set; }

        [DataMember]
        public string Type_of_Facility { get; set; }

        [DataMember]
        public string UCC_Upload_Flag { get; set; }

        [DataMember]
        public string UDN_Application_No { get; set; }

        [DataMember]
        public string UID_No { get; set; }

        [DataMember]
        public string Updation_Flag { get; set; }

        [DataMember]
        public string Voter_ID_Issue_Date { get; set; }

        [DataMember]
        public string Voter_ID_Number { get; set; }

        [DataMember]
        public string Voter_ID_Place_Of_Issue { get; set; }

        [DataMember]
        public string Ward_Circle { get; set; }

        /// <summary>
        /// The only member starting with a lower-case letter, which is why it is declared last:
        /// lower-case letters (0x61 and up) sort after every upper-case one, so the serializer also
        /// writes it last.
        /// </summary>
        [DataMember]
        public string sameaspercorr { get; set; }
    }
}

/*
 * Copies the client's permanent or correspondence address into a minor's nominee or guardian
 * entry, or clears that entry, depending on a checkbox state. Each of the two address methods
 * branches three ways. Option picks the nominee or guardian path, _chkFlag picks copy or clear,
 * and tabname picks the target. For "Nominee_2" and "Nominee_3" the target is the matching
 * on-screen controls or objects; for any other tab value it is MinorNomineeContext or
 * MinorGuardianContext. ClearMinorGuardian is shared by both methods for clearing
 * MinorGuardianContext, and each handled branch ends by setting the shared field _chkSelectedindex
 * to false.
 */
using Model;
using System.Windows;
using System.Windows.Controls;

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for MinorDetails.xaml
    /// </summary>
    public partial class MinorDetails : AppControls.BaseControl
    {
        /// <summary>
        /// Reads the "per" properties of ClientDataContext. For example, Option "Nominee" with
        /// _chkFlag true and a tabname such as null or "Nominee_1" falls through both tab checks
        /// into the else branch, which fills MinorNomineeContext. An Option other than "Nominee" or
        /// "Minor" changes nothing, and then _chkSelectedindex keeps its old value.
        /// </summary>
        private void PerManentAddress(bool _chkFlag, string Option, string tabname)
        {
            // String == is an ordinal, case-sensitive comparison, so "nominee" matches neither
            // this check nor the "Minor" one.
            if (Option == "Nominee")
            {
                // _chkFlag is a bool, so the true branch and the false branch below between them
                // handle every call that reaches here.
                if (_chkFlag == true)
                {

                    // This check and the "Nominee_2" check below form an else-if chain, so only a
                    // tab value other than "Nominee_2" or "Nominee_3" writes MinorNomineeContext.
                    if (tabname == "Nominee_3")
                    {
                        // ThirdNominee's first address line is set to null before the
                        // third-nominee controls are filled, and no other ThirdNominee property is
                        // written in this file.
                        ThirdNominee.C3rdnomineeaddress1 = null;
                        ctxtadd13.EditValue = ClientDataContext.Address1per;
                        ctxtadd223.EditValue = ClientDataContext.Address2per;
                        ctxtadd323.EditValue = ClientDataContext.Address3per;
                        // The pincode goes to Text as a string through ToString, while the clear
                        // branch below resets it through EditValue.
                        npincode23.Text = ClientDataContext.Pincodeper.ToString();
                        cbcnomineecountry23.EditValue = ClientDataContext.Countryper;
                        cbcnomineecity23.EditValue = ClientDataContext.Cityper;
                        cbcnomineeState23.EditValue = ClientDataContext.Stateper;
                        Mobile223.EditValue = ClientDataContext.Mobilenoper;
                        Tel123.EditValue = ClientDataContext.Telphone1per;
                        Tel223.EditValue = ClientDataContext.Telphone2per;
                    }
                    else if (tabname == "Nominee_2")
                    {
                        // The second-nominee controls take the same ten permanent fields that the
                        // Nominee_3 branch writes into the third-nominee controls.
                        ctxtadd12.EditValue = ClientDataContext.Address1per;
                        ctxtadd22.EditValue = ClientDataContext.Address2per;
                        ctxtadd32.EditValue = ClientDataContext.Address3per;
                        npincode2.Text = ClientDataContext.Pincodeper.ToString();
                        cbcnomineecountry2.EditValue = ClientDataContext.Countryper;
                        cbcnomineeState2.EditValue = ClientDataContext.Stateper;
                        cbcnomineecity2.EditValue = ClientDataContext.Cityper;
                        Mobile22.EditValue = ClientDataContext.Mobilenoper;
                        Tel12.EditValue = ClientDataContext.Telphone1per;
                        Tel22.EditValue = ClientDataContext.Telphone2per;
                    }
                    else
                    {
                        // Writes the model object instead of controls. Of the nominee branches,
                        // this is the only one that also copies Telphone3per and Faxnoper.
                        MinorNomineeContext.Cnomineeaddress1 = ClientDataContext.Address1per;
                        MinorNomineeContext.Cnomineeaddress2 = ClientDataContext.Address2per;
                        MinorNomineeContext.Cnomineeaddress3 = ClientDataContext.Address3per;
                        // The pincode is assigned without conversion, and the clear branch later
                        // resets it to 0 rather than null.
                        MinorNomineeContext.Nnomineepincode = ClientDataContext.Pincodeper;
                        MinorNomineeContext.Cnomineecountry = ClientDataContext.Countryper;
                        MinorNomineeContext.Cnomineestate = ClientDataContext.Stateper;
                        MinorNomineeContext.Cnomineecity = ClientDataContext.Cityper;
                        MinorNomineeContext.Cnomineetel1 = ClientDataContext.Telphone1per;
                        MinorNomineeContext.Cnomineetel2 = ClientDataContext.Telphone2per;
                        MinorNomineeContext.Cnomineetel3 = ClientDataContext.Telphone3per;
                        MinorNomineeContext.Cnomineemobile1 = ClientDataContext.Mobilenoper;
                        MinorNomineeContext.Cnomineefaxno = ClientDataContext.Faxnoper;
                    }
                    // Set after the copy whichever tab was chosen.
                    _chkSelectedindex = false;
                }
                else if (_chkFlag == false)
                {
                    // Clearing mirrors the copy above, with the same else-if chain.
                    if (tabname == "Nominee_3")
                    {
                        // Every third-nominee control written by the copy branch is reset here,
                        // including npincode23, which the copy filled through Text.
                        ctxtadd13.EditValue = null;
                        ctxtadd223.EditValue = null;
                        ctxtadd323.EditValue = null;
                        npincode23.EditValue = null;
                        cbcnomineecountry23.EditValue = null;
                        cbcnomineecity23.EditValue = null;
                        cbcnomineeState23.EditValue = null;
                        Mobile223.EditValue = null;
                        Tel123.EditValue = null;
                        Tel223.EditValue = null;
                    }
                    else if (tabname == "Nominee_2")
                    {
                        ctxtadd12.EditValue = null;
                        ctxtadd22.EditValue = null;
                        ctxtadd32.EditValue = null;
                        npincode2.EditValue = null;
                        cbcnomineecountry2.EditValue = null;
                        cbcnomineeState2.EditValue = null;
                        cbcnomineecity2.EditValue = null;
                        Mobile22.EditValue = null;
                        Tel12.EditValue = null;
                        Tel22.EditValue = null;
                    }
                    else
                    {
                        // Only the address lines, pincode, country, state and city are reset. The
                        // telephone, mobile and fax properties set by the copy branch keep the
                        // values copied from the client.
                        MinorNomineeContext.Cnomineeaddress1 = null;
                        MinorNomineeContext.Cnomineeaddress2 = null;
                        MinorNomineeContext.Cnomineeaddress3 = null;
                        MinorNomineeContext.Nnomineepincode = 0;
                        MinorNomineeContext.Cnomineecountry = null;
                        MinorNomineeContext.Cnomineestate = null;
                        MinorNomineeContext.Cnomineecity = null;
                    }
                    // Set after the clear just as after the copy.
                    _chkSelectedindex = false;
                }
            }
            else if (Option == "Minor")
            {
                // The guardian path reads the same ClientDataContext "per" properties as the
                // nominee path.
                if (_chkFlag == true)
                {
                    if (tabname == "Nominee_2")
                    {
                        // Unlike the nominee branch, the pincode is passed to EditValue as it is,
                        // with no string conversion.
                        ctxtguardianadd12.EditValue = ClientDataContext.Address1per;
                        ctxtguardianadd22.EditValue = ClientDataContext.Address2per;
                        ctxtguardianadd32.EditValue = ClientDataContext.Address3per;
                        cbcguardiancity2.EditValue = ClientDataContext.Cityper;
                        cbcguardiancountry2.EditValue = ClientDataContext.Countryper;
                        cbcguardianstate2.EditValue = ClientDataContext.Stateper;
                        nguardianpincode2.EditValue = ClientDataContext.Pincodeper;
                        ctxtguardianmob2.EditValue = ClientDataContext.Mobilenoper;
                        ctxtguardiantel12.EditValue = ClientDataContext.Telphone1per;
                        ctxtguardiantel123.EditValue = ClientDataContext.Telphone2per;
                    }
                    // This is an else-if on the check above, so only a tab value other than
                    // "Nominee_2" or "Nominee_3" writes MinorGuardianContext.
                    else if (tabname == "Nominee_3")
                    {
                        ctxtguardianadd123.EditValue = ClientDataContext.Address1per;
                        ctxtguardianadd223.EditValue = ClientDataContext.Address2per;
                        ctxtguardianadd323.EditValue = ClientDataContext.Address3per;
                        cbcguardiancity2.EditValue = ClientDataContext.Cityper;
                        cbcguardiancountry2.EditValue = ClientDataContext.Countryper;
                        cbcguardianstate2.EditValue = ClientDataContext.Stateper;
                        nguardianpincode2.EditValue = ClientDataContext.Pincodeper;
                        ctxtguardianmob2.EditValue = ClientDataContext.Mobilenoper;
                        ctxtguardiantel12.EditValue = ClientDataContext.Telphone1per;
                        ctxtguardiantel123.EditValue = ClientDataContext.Telphone2per;
                    }
                    else
                    {
                        // This copy writes twelve MinorGuardianContext properties, and
                        // ClearMinorGuardian resets exactly these twelve.
                        MinorGuardianContext.Cguardianaddress1 = ClientDataContext.Address1per;
                        MinorGuardianContext.Cguardianaddress2 = ClientDataContext.Address2per;
                        MinorGuardianContext.Cguardianaddress3 = ClientDataContext.Address3per;
                        MinorGuardianContext.Cguardianpincode = ClientDataContext.Pincodeper;
                        MinorGuardianContext.Cguardiancountry = ClientDataContext.Countryper;
                        MinorGuardianContext.Cguardianstate = ClientDataContext.Stateper;
                        MinorGuardianContext.Cguardiancity = ClientDataContext.Cityper;
                        MinorGuardianContext.Cguardiantel1 = ClientDataContext.Telphone1per;
                        MinorGuardianContext.Cguardiantel2 = ClientDataContext.Telphone2per;
                        MinorGuardianContext.Cguardiantel3 = ClientDataContext.Telphone3per;
                        MinorGuardianContext.Cguardianmobile1 = ClientDataContext.Mobilenoper;
                        MinorGuardianContext.Cguardianfaxno = ClientDataContext.Faxnoper;
                    }
                    // Set after the guardian copy for every tab value.
                    _chkSelectedindex = false;
                }
                else if (_chkFlag == false)
                {
                    // Unticking for a minor clears only the guardian that tabname picks. Each
                    // property is reset to null or 0.
                    if (tabname == "Nominee_2")
                    {
                        // This clear resets SecondGurd's properties, not the ctxtguardian controls
                        // that the copy branch filled. Those controls keep the copied text unless
                        // something else resets them.
                        SecondGurd.c2ndgudianaddress1 = null;
                        SecondGurd.c2ndgudianaddress2 = null;
                        SecondGurd.c2ndgudianaddress3 = null;
                        SecondGurd.C2ndguardianpincode = 0;
                        SecondGurd.c2ndgudiancity = null;
                        SecondGurd.c2ndgudiancountry = null;
                        SecondGurd.c2ndgudianstate = null;
                        SecondGurd.c2ndgudiantel1 = null;
                        SecondGurd.c2ndgudiantel2 = null;
                        SecondGurd.c2ndgudiantel3 = null;
                        SecondGurd.c2ndgudianmobile1 = null;
                        SecondGurd.c2ndgudianfaxno = null;
                    }
                    else if (tabname == "Nominee_3")
                    {
                        // Thirdgurd is reset in the same order and to the same null or 0 values as
                        // SecondGurd above.
                        Thirdgurd.c3rdgudianaddress1 = null;
                        Thirdgurd.c3rdgudianaddress2 = null;
                        Thirdgurd.c3rdgudianaddress3 = null;
                        Thirdgurd.C3rdguardianpincode = 0;
                        Thirdgurd.c3rdgudiancity = null;
                        Thirdgurd.c3rdgudiancountry = null;
                        Thirdgurd.c3rdgudianstate = null;
                        Thirdgurd.c3rdgudiantel1 = null;
                        Thirdgurd.c3rdgudiantel2 = null;
                        Thirdgurd.c3rdgudiantel3 = null;
                        Thirdgurd.c3rdgudianmobile1 = null;
                        Thirdgurd.c3rdgudianfaxno = null;
                    }
                    else
                    {
                        // Shared with CorresPondenceAddress, so a change there changes both
                        // clears.
                        ClearMinorGuardian();
                    }
                    // Set after the guardian clear for every tab value.
                    _chkSelectedindex = false;
                }
            }

        }

        /// <summary>
        /// Clears the first guardian's address. The pincode is reset to 0, while the other
        /// guardian fields become null.
        /// </summary>
        private void ClearMinorGuardian()
        {
            // The copy in PerManentAddress writes these same twelve properties, so copying and
            // then clearing leaves none of them holding client data. The copy in
            // CorresPondenceAddress writes ten of them, and this method still resets the telephone
            // 3 and fax properties as well.
            MinorGuardianContext.Cguardianaddress1 = null;
            MinorGuardianContext.Cguardianaddress2 = null;
            MinorGuardianContext.Cguardianaddress3 = null;
            MinorGuardianContext.Cguardianpincode = 0;
            MinorGuardianContext.Cguardiancity = null;
            MinorGuardianContext.Cguardiancountry = null;
            MinorGuardianContext.Cguardianstate = null;
            MinorGuardianContext.Cguardiantel1 = null;
            MinorGuardianContext.Cguardiantel2 = null;
            MinorGuardianContext.Cguardiantel3 = null;
            MinorGuardianContext.Cguardianmobile1 = null;
            MinorGuardianContext.Cguardianfaxno = null;
        }

        /// <summary>
        /// Has the same shape as PerManentAddress but reads the "cor" properties of
        /// ClientDataContext. It differs in three ways: the pincode always goes through EditValue,
        /// Nominee_2 is tested first, and the context copies leave out Telphone3cor and Faxnocor.
        /// Its guardian clear resets the controls rather than SecondGurd or Thirdgurd.
        /// </summary>
        private void CorresPondenceAddress(bool _chkFlag, string Option, string tabname)
        {
            // Here too, an Option that matches neither "Nominee" nor "Minor" changes nothing,
            // including _chkSelectedindex.
            if (Option == "Nominee")
            {
                // The copy and clear branches cover both values of the bool.
                if (_chkFlag == true)
                {
                    // Here "Nominee_2" is tested before "Nominee_3". The checks form an else-if
                    // chain, so only a tab value other than these two writes MinorNomineeContext.
                    if (tabname == "Nominee_2")
                    {
                        // Pincodecor is assigned to EditValue directly, whereas the permanent copy
                        // wrote a string to Text.
                        ctxtadd12.EditValue = ClientDataContext.Address1cor;
                        ctxtadd22.EditValue = ClientDataContext.Address2cor;
                        ctxtadd32.EditValue = ClientDataContext.Address3cor;
                        npincode2.EditValue = ClientDataContext.Pincodecor;
                        cbcnomineecountry2.EditValue = ClientDataContext.Countrycor;
                        cbcnomineeState2.EditValue = ClientDataContext.Statecor;
                        cbcnomineecity2.EditValue = ClientDataContext.Citycor;
                        Mobile22.EditValue = ClientDataContext.Mobilenocor;
                        Tel12.EditValue = ClientDataContext.Telphone1cor;
                        Tel22.EditValue = ClientDataContext.Telphone2cor;
                    }
                    else if (tabname == "Nominee_3")
                    {
                        // The third-nominee controls take the same ten correspondence fields as
                        // the second-nominee controls above.
                        ctxtadd13.EditValue = ClientDataContext.Address1cor;
                        ctxtadd223.EditValue = ClientDataContext.Address2cor;
                        ctxtadd323.EditValue = ClientDataContext.Address3cor;
                        npincode23.EditValue = ClientDataContext.Pincodecor;
                        cbcnomineecountry23.EditValue = ClientDataContext.Countrycor;
                        cbcnomineecity23.EditValue = ClientDataContext.Citycor;
                        cbcnomineeState23.EditValue = ClientDataContext.Statecor;
                        Mobile223.EditValue = ClientDataContext.Mobilenocor;
                        Tel123.EditValue = ClientDataContext.Telphone1cor;
                        Tel223.EditValue = ClientDataContext.Telphone2cor;
                    }
                    else
                    {
                        // Cnomineetel3 and Cnomineefaxno are not written here. After a permanent
                        // copy followed by this correspondence copy, those two properties still
                        // hold Telphone3per and Faxnoper.
                        MinorNomineeContext.Cnomineeaddress1 = ClientDataContext.Address1cor;
                        MinorNomineeContext.Cnomineeaddress2 = ClientDataContext.Address2cor;
                        MinorNomineeContext.Cnomineeaddress3 = ClientDataContext.Address3cor;
                        MinorNomineeContext.Nnomineepincode = ClientDataContext.Pincodecor;
                        MinorNomineeContext.Cnomineecountry = ClientDataContext.Countrycor;
                        MinorNomineeContext.Cnomineestate = ClientDataContext.Statecor;
                        MinorNomineeContext.Cnomineecity = ClientDataContext.Citycor;
                        MinorNomineeContext.Cnomineetel1 = ClientDataContext.Telphone1cor;
                        MinorNomineeContext.Cnomineetel2 = ClientDataContext.Telphone2cor;
                        MinorNomineeContext.Cnomineemobile1 = ClientDataContext.Mobilenocor;
                    }
                    // Set after the copy for every tab value.
                    _chkSelectedindex = false;
                }
                else if (_chkFlag == false)
                {
                    // The clear follows the same order and else-if chain as the copy.
                    if (tabname == "Nominee_2")
                    {
                        // Each second-nominee control filled by the copy is reset to null, the
                        // pincode included.
                        ctxtadd12.EditValue = null;
                        ctxtadd22.EditValue = null;
                        ctxtadd32.EditValue = null;
                        npincode2.EditValue = null;
                        cbcnomineecountry2.EditValue = null;
                        cbcnomineeState2.EditValue = null;
                        cbcnomineecity2.EditValue = null;
                        Mobile22.EditValue = null;
                        Tel12.EditValue = null;
                        Tel22.EditValue = null;
                    }
                    else if (tabname == "Nominee_3")
                    {
                        // The third-nominee controls are reset in the same order in which the copy
                        // filled them.
                        ctxtadd13.EditValue = null;
                        ctxtadd223.EditValue = null;
                        ctxtadd323.EditValue = null;
                        npincode23.EditValue = null;
                        cbcnomineecountry23.EditValue = null;
                        cbcnomineecity23.EditValue = null;
                        cbcnomineeState23.EditValue = null;
                        Mobile223.EditValue = null;
                        Tel123.EditValue = null;
                        Tel223.EditValue = null;
                    }
                    else
                    {
                        // As in the permanent clear, only the address lines, pincode, city,
                        // country and state are reset, and the telephone and mobile properties
                        // keep their copied values.
                        MinorNomineeContext.Cnomineeaddress1 = null;
                        MinorNomineeContext.Cnomineeaddress2 = null;
                        MinorNomineeContext.Cnomineeaddress3 = null;
                        MinorNomineeContext.Nnomineepincode = 0;
                        MinorNomineeContext.Cnomineecity = null;
                        MinorNomineeContext.Cnomineecountry = null;
                        MinorNomineeContext.Cnomineestate = null;
                    }
                    // Set after the clear for every tab value.
                    _chkSelectedindex = false;
                }
            }
            else if (Option == "Minor")
            {
                // The guardian copy fills the same controls as the permanent version but from the
                // "cor" properties.
                if (_chkFlag == true)
                {
                    if (tabname == "Nominee_2")
                    {
                        // Pincodecor is passed to the guardian pincode control's EditValue without
                        // conversion.
                        ctxtguardianadd12.EditValue = ClientDataContext.Address1cor;
                        ctxtguardianadd22.EditValue = ClientDataContext.Address2cor;
                        ctxtguardianadd32.EditValue = ClientDataContext.Address3cor;
                        cbcguardiancity2.EditValue = ClientDataContext.Citycor;
                        cbcguardiancountry2.EditValue = ClientDataContext.Countrycor;
                        cbcguardianstate2.EditValue = ClientDataContext.Statecor;
                        nguardianpincode2.EditValue = ClientDataContext.Pincodecor;
                        ctxtguardianmob2.EditValue = ClientDataContext.Mobilenocor;
                        ctxtguardiantel12.EditValue = ClientDataContext.Telphone1cor;
                        ctxtguardiantel123.EditValue = ClientDataContext.Telphone2cor;
                    }
                    // This else-if sends every tab value other than "Nominee_2" and "Nominee_3"
                    // into the else branch that writes MinorGuardianContext.
                    else if (tabname == "Nominee_3")
                    {
                        // The three address lines go to the ctxtguardianadd123/223/323 controls,
                        // and the other fields are written as in the Nominee_2 branch.
                        ctxtguardianadd123.EditValue = ClientDataContext.Address1cor;
                        ctxtguardianadd223.EditValue = ClientDataContext.Address2cor;
                        ctxtguardianadd323.EditValue = ClientDataContext.Address3cor;
                        cbcguardiancity2.EditValue = ClientDataContext.Citycor;
                        cbcguardiancountry2.EditValue = ClientDataContext.Countrycor;
                        cbcguardianstate2.EditValue = ClientDataContext.Statecor;
                        nguardianpincode2.EditValue = ClientDataContext.Pincodecor;
                        ctxtguardianmob2.EditValue = ClientDataContext.Mobilenocor;
                        ctxtguardiantel12.EditValue = ClientDataContext.Telphone1cor;
                        ctxtguardiantel123.EditValue = ClientDataContext.Telphone2cor;
                    }
                    else
                    {
                        // Cguardiantel3 and Cguardianfaxno are not copied here, so they keep
                        // whatever value they held before. For example, after a permanent copy
                        // they still hold Telphone3per and Faxnoper.
                        MinorGuardianContext.Cguardianaddress1 = ClientDataContext.Address1cor;
                        MinorGuardianContext.Cguardianaddress2 = ClientDataContext.Address2cor;
                        MinorGuardianContext.Cguardianaddress3 = ClientDataContext.Address3cor;
                        MinorGuardianContext.Cguardianpincode = ClientDataContext.Pincodecor;
                        MinorGuardianContext.Cguardiancountry = ClientDataContext.Countrycor;
                        MinorGuardianContext.Cguardianstate = ClientDataContext.Statecor;
                        MinorGuardianContext.Cguardiancity = ClientDataContext.Citycor;
                        MinorGuardianContext.Cguardiantel1 = ClientDataContext.Telphone1cor;
                        MinorGuardianContext.Cguardiantel2 = ClientDataContext.Telphone2cor;
                        MinorGuardianContext.Cguardianmobile1 = ClientDataContext.Mobilenocor;
                    }
                    // Set after the guardian copy for every tab value.
                    _chkSelectedindex = false;
                }
                else if (_chkFlag == false)
                {
                    // The "Nominee_3" check below is an else-if, so a "Nominee_2" clear skips the
                    // else branch.
                    if (tabname == "Nominee_2")
                    {
                        // Unlike PerManentAddress, which resets SecondGurd for this tab, this
                        // clear nulls the second guardian's controls directly.
                        ctxtguardianadd12.EditValue = null;
                        ctxtguardianadd22.EditValue = null;
                        ctxtguardianadd32.EditValue = null;
                        cbcguardiancity2.EditValue = null;
                        cbcguardiancountry2.EditValue = null;
                        cbcguardianstate2.EditValue = null;
                        nguardianpincode2.EditValue = null;
                        ctxtguardianmob2.EditValue = null;
                        ctxtguardiantel12.EditValue = null;
                        ctxtguardiantel123.EditValue = null;
                    }
                    else if (tabname == "Nominee_3")
                    {
                        // The controls nulled here are those that the Nominee_3 copy above filled.
                        ctxtguardianadd123.EditValue = null;
                        ctxtguardianadd223.EditValue = null;
                        ctxtguardianadd323.EditValue = null;
                        cbcguardiancity2.EditValue = null;
                        cbcguardiancountry2.EditValue = null;
                        cbcguardianstate2.EditValue = null;
                        nguardianpincode2.EditValue = null;
                        ctxtguardianmob2.EditValue = null;
                        ctxtguardiantel12.EditValue = null;
                        ctxtguardiantel123.EditValue = null;
                    }
                    else
                    {
                        // ClearMinorGuardian also resets Cguardiantel3 and Cguardianfaxno, which
                        // this method's copy branch does not write.
                        ClearMinorGuardian();
                    }
                    // Set after the guardian clear for every tab value.
                    _chkSelectedindex = false;
                }
            }
        }
    }
}

/*
 * Checks PAN and mobile entries on the minor and nominee details screen when an editor loses
 * focus, and only while UserAction.CrudState is "Inserted" or "Updated". Each handler reads the
 * editor text and checks it. When that text has a "*" after its first character, the handler
 * checks the value already held in MinorNomineeContext, SecondNominee, ThirdNominee or
 * MinorGuardianContext instead. A value that passes is written back to that same context property.
 * A failed PAN check shows a message and clears the box, while a failed mobile check shows a
 * message and leaves the stored value as it was.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Editors.Validation.Native;

namespace FenraTo.ClientMaster
{
    /// <summary>
    /// Interaction logic for MinorDetails.xaml
    /// </summary>
    public partial class MinorDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Checks up to three nominee PAN boxes in one pass, each on its own: a rejected first box
        /// is cleared, but the second and third are still checked, and a context property changes
        /// only when Helper.Panvalidation accepts its value.
        /// </summary>
        private void ctxtpanno_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // A null or empty CrudState means no insert or update is under way, so nothing is
            // checked or stored.
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                string panno = string.Empty;
                // The non-short-circuit | binds tighter than &&, so this reads as (Inserted or
                // Updated) and the update came from LostFocus.
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated" && e.UpdateSource.ToString() == "LostFocus")
                {

                    if (!string.IsNullOrWhiteSpace(ctxtpanno.Text))
                    {
                        // IndexOf returns 0 for a leading "*" and -1 for none, so only a "*" at
                        // index 1 or later swaps in the stored Cnomineepanno; otherwise the typed
                        // text itself is validated.
                        if (ctxtpanno.Text.IndexOf("*") > 0)
                            panno = MinorNomineeContext.Cnomineepanno;
                        else
                            panno = ctxtpanno.Text;
                        if (FenraTo.Helper.Panvalidation(panno))
                        {
                            MinorNomineeContext.Cnomineepanno = panno;
                        }
                        else
                        {
                            AppControls.MessageHelper.Show("Invalid PAN Number", "Messagebox", ctxtpanno);
                            // Clearing the box does not touch Cnomineepanno, which keeps its
                            // earlier value.
                            ctxtpanno.Text = string.Empty;
                        }
                    }
                    if (!string.IsNullOrWhiteSpace(ctxtpanno2.Text))
                    {
                        // Reset so a value from the first box can never carry into the second
                        // box's check.
                        panno = string.Empty;
                        if (ctxtpanno2.Text.IndexOf("*") > 0)
                            panno = SecondNominee.C2ndnomineepanno;
                        else
                            panno = ctxtpanno2.Text;
                        if (FenraTo.Helper.Panvalidation(panno))
                        {
                            SecondNominee.C2ndnomineepanno = panno;
                        }
                        else
                        {
                            AppControls.MessageHelper.Show("Invalid PAN Number", "Messagebox", ctxtpanno2);
                            ctxtpanno2.Text = string.Empty;
                        }
                    }
                    if (!string.IsNullOrWhiteSpace(ctxtpanno3.Text))
                    {
                        panno = string.Empty;
                        if (ctxtpanno3.Text.IndexOf("*") > 0)
                            panno = ThirdNominee.C3rdnomineepanno;
                        else
                            panno = ctxtpanno3.Text;

                        if (FenraTo.Helper.Panvalidation(panno))
                        {
                            ThirdNominee.C3rdnomineepanno = panno;
                        }
                        else
                        {
                            AppControls.MessageHelper.Show("Invalid PAN Number", "Messagebox", ctxtpanno3);
                            ctxtpanno3.Text = string.Empty;
                        }
                    }

                }
            }
        }
        /// <summary>
        /// Follows the same steps as the nominee PAN handler, for the single guardian box against
        /// MinorGuardianContext.Cguardianpanno.
        /// </summary>
        private void ctxtguardianpan_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                string panno = string.Empty;
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated" && e.UpdateSource.ToString() == "LostFocus")
                {

                    if (!string.IsNullOrWhiteSpace(ctxtguardianpan.Text))
                    {
                        if (ctxtguardianpan.Text.IndexOf("*") > 0)
                            panno = MinorGuardianContext.Cguardianpanno;
                        else
                            panno = ctxtguardianpan.Text;
                        if (FenraTo.Helper.Panvalidation(panno))
                        {
                            MinorGuardianContext.Cguardianpanno = panno;
                        }
                        else
                        {
                            AppControls.MessageHelper.Show("Invalid PAN Number", "Messagebox", ctxtguardianpan);
                            ctxtguardianpan.Text = string.Empty;
                        }
                    }

                }
            }
        }
        /// <summary>
        /// Checks the first nominee mobile and stores it in MinorNomineeContext.Cnomineemobile1
        /// unless it is too short.
        /// </summary>
        private void Mobile2_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        { 
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                string mobileno = string.Empty;
                // These mobile checks run on LostFocus, so the warning appears only after the
                // user leaves the box.
                if (e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                    {
                        
                            // Unlike the guardian handler, there is no blank check before this, so
                            // an empty box still reaches the assignment at the end.
                            if (Mobile2.Text.IndexOf("*") > 0)
                            {
                                mobileno = MinorNomineeContext.Cnomineemobile1;
                            }
                            else
                            {
                                mobileno = Mobile2.Text;
                            }
                            // A blank value skips the length check and is stored as it is, so an
                            // empty box clears Cnomineemobile1.
                            if (!string.IsNullOrWhiteSpace(mobileno))
                            {
                                string mobile = Convert.ToString(mobileno);
                                int length = mobile.Length;
                                // Only length is checked: "12345" has 5 characters and is
                                // rejected, while any text of 10 or more characters, such as a
                                // 12-character one, passes with no digit check.
                                if (length < 10)
                                {                                    
                                    AppControls.MessageHelper.Show("Mobile Number has to be 10 digits in length", "Messagebox",Mobile2);
                                    // Returning here skips the assignment below, so
                                    // Cnomineemobile1 keeps its previous value.
                                    return;
                                }
                            }
                            MinorNomineeContext.Cnomineemobile1 = mobileno;

                        
                    }
                }
            }
        }
        /// <summary>
        /// Checks the guardian mobile and stores it in MinorGuardianContext.Cguardianmobile1 unless
        /// it is too short.
        /// </summary>
        private void ctxtguardianmob2_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null && UserAction.CrudState != "")
            {
                string mobileno = string.Empty;
                if (e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated")
                    {

                        // When the box is blank, mobileno stays string.Empty and the assignment
                        // below clears Cguardianmobile1.
                        if (!string.IsNullOrWhiteSpace(ctxtguardianmob2.Text))
                        {
                            if (ctxtguardianmob2.Text.IndexOf("*") > 0)
                            {
                                mobileno = MinorGuardianContext.Cguardianmobile1;
                            }
                            else
                            {
                                mobileno = ctxtguardianmob2.Text;
                            }
                            // Only matters on the "*" path: a blank stored Cguardianmobile1 skips
                            // the length check and is stored back unchanged.
                            if (!string.IsNullOrWhiteSpace(mobileno))
                            {
                                string mobile1 = Convert.ToString(mobileno);
                                int length = mobile1.Length;
                                if (length < 10)
                                {

                                    AppControls.MessageHelper.Show("Mobile Number has to be 10 digits in length", "Messagebox",ctxtguardianmob2);
                                    return;
                                }
                            }
                        }
                        
                        // Runs both for a value that passed the length check and for a blank box.
                        MinorGuardianContext.Cguardianmobile1 = mobileno;
                    }
                }
            }
        }
        /// <summary>
        /// Returns a fixed heading for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Minor & Nominee Details";
        }
        /// <summary>
        /// Returns cbcnomineeprefix as the control this screen exposes for first focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return cbcnomineeprefix;
            }
        }


    }
}

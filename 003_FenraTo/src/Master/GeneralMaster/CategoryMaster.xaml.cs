/*
 * A single master screen that works in one of three modes, chosen by the option string given to
 * the constructor: a category list, a head-office approval-person list, or a cheque return status
 * list. All three modes share the same five text boxes, the default checkbox, the pager and the
 * CRUD button bar. The constructor relabels and masks those boxes for the mode. FillViewData then
 * requests a container list from the master service, and the completion handler decodes the list
 * for the mode from its own container index (0, 1 or 2), sets up the pager and shows the first
 * record. The CRUD callbacks record the action in CurrCRUDState. Save and delete send that action
 * to the service, and their completion handlers either reload the data or restart add mode. Browse
 * and Excel build MyBrowseWindow grids over whichever list the mode uses.
 */
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using TalteTra;
using FenraTo;
using FenraTo.CustomControl;
using Model;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using FenraTo.LDErrorWriter;
using FenraTo.AddonProxy;
using FenraTo.MasterProxy;
using ButtonType = AppControls.ButtonType;

namespace FenraTo.Master.GeneralMaster
{
    public partial class CategoryMaster : BaseControl, IBaseControl
    {

        #region Global Declaration

        /// <summary>
        /// Add-on service client used only to log browse and Excel clicks; a new client replaces it
        /// on each logged click.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Master service client, created anew for every load, save and delete. Each completion
        /// handler unsubscribes through this field, so it expects the field to still hold the
        /// client that raised the event.
        /// </summary>
        MasterServiceClient mClient = null;
        DXTabItem myTabItem = new DXTabItem();
        /// <summary>
        /// Browse grid window. Browse replaces it with a new window, and Excel swaps it for a
        /// temporary one and restores it afterwards, because the Enter and double-click handlers
        /// and Dispose all read this field.
        /// </summary>
        MyBrowseWindow mSearchBox = new MyBrowseWindow();

        /// <summary>
        /// Index of the record shown on the form, set from the pager, from the browse grid and from
        /// the search lookup; reset to 0 after each load.
        /// </summary>
        int ln_RecNo = 0;
        /// <summary>
        /// Record count of the list for the current mode, used only to initialise the pager after a
        /// load.
        /// </summary>
        int ln_MaxRecNo = 0;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or empty. Save and delete send its first letter
        /// (I, U or D) to the service, and success messages use the whole word. It must be
        /// non-empty whenever Assign or a save or delete call runs, since those take Substring(0,
        /// 1).
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Mode string passed to the constructor; nearly every method branches on it.
        /// </summary>
        string OptionTyp = string.Empty;

        /// <summary>
        /// Category-mode records, filled by the load handler; the search lookup also uses this list
        /// as its item source.
        /// </summary>
        List<CategoryMasterSC> _Categorylist = null;
        /// <summary>
        /// Approval-person records for the HO approval mode, read from container index 1.
        /// </summary>
        List<ModApprovedpersonSC> _ApprPers = null;
        /// <summary>
        /// Cheque return status records, read from container index 2.
        /// </summary>
        List<ModChequeStatusSC> listChequeStatus = null;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Parameter object built by Assign for the category save and delete call; it is rebuilt on
        /// every call.
        /// </summary>
        CategoryParam CatParam = null;
        /// <summary>
        /// Decoded container list from the last load; it is cleared before each decode so that a
        /// failed decode does not leave stale entries.
        /// </summary>
        List<ListContainer> mContainer = null;

        #endregion Global Declaration

        /// <summary>
        /// OptionTyp must be set before the layout branches run, and those branches need
        /// InitializeComponent to have created the controls. FillViewData starts the asynchronous
        /// load, so the form stays empty until the completion handler fills it.
        /// </summary>
        public CategoryMaster(string OptionName)
        {
            OptionTyp = OptionName;

            base.AllowMultipleInstance = false;
            InitializeComponent();
            #region Temporary Option Handler

            // Cheque return mode shows the Final Status row and the default checkbox, and renames
            // the five boxes to a return code and four statuses.
            if (OptionTyp.Equals("brGeneralMas2295"))
            {
                layoutGroup1.Header = "Cheque Return Status";
                layoutCtxtCode.Label = "Return Code ";
                layoutItem3.Label = "Status I";
                layoutItem4.Label = "Status II";
                layoutItem5.Label = "Status III";
                layoutItem6.Visibility = System.Windows.Visibility.Visible;
                layoutItem6.Label = "Final Status";
                layoutGroup2.Header = "Cheque Return Status Master";
                lytitmDefStus.Visibility = System.Windows.Visibility.Visible;
                ctxtCatcode.Width = 125;
                ctxtCatcode.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                chkDefStat.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                chkDefStat.Width = 120;

                // The regex mask accepts 1 to 1000 characters drawn from A to Z, space and 0 to 9.
                // For example "RET 01" is accepted, but lowercase "ret" is rejected. MaxLength
                // matches the upper bound of the mask.
                ctxtSubCat.Mask = "[A-Z 0-9]{1,1000}";
                ctxtSubCat.MaskType = MaskType.RegEx;
                ctxtSubCat.MaxLength = 1000;

                ctxtschmcode.Mask = "[A-Z 0-9]{1,1000}";
                ctxtschmcode.MaskType = MaskType.RegEx;
                ctxtschmcode.MaxLength = 1000;

                ctxtDescript.Mask = "[A-Z 0-9]{1,1000}";
                ctxtDescript.MaskType = MaskType.RegEx;
                ctxtDescript.MaxLength = 1000;

                ctxtDelHead.Mask = "[A-Z 0-9]{1,1000}";
                ctxtDelHead.MaskType = MaskType.RegEx;
                ctxtDelHead.MaxLength = 1000;

                ctxtCatcode.SetToolTip("Enter Return Code");
                ctxtSubCat.SetToolTip("Enter Status I");
                ctxtschmcode.SetToolTip("Enter Status II");
                ctxtDescript.SetToolTip("Enter Status III");
                ctxtDelHead.SetToolTip("Enter Final Status");

                // Explicit tab order puts the default checkbox right after the return code, before
                // the four status boxes.
                ctxtCatcode.TabIndex = 0;
                chkDefStat.TabIndex = 1;
                ctxtSubCat.TabIndex = 2;
                ctxtschmcode.TabIndex = 3;
                ctxtDescript.TabIndex = 4;
                ctxtDelHead.TabIndex = 5;
            }

            // This test starts a new if rather than continuing the cheque test above. The mode
            // strings differ, so at most one of these blocks runs for a given mode.
            if (OptionTyp.Equals("brGeneralMas2292"))
            {
                layoutGroup1.Header = "HO Approval";
                layoutCtxtCode.Label = "Option Provider";
                layoutItem3.Label = "Region Head";
                layoutItem4.Label = "RMC Head";
                layoutItem5.Label = "CEO Name";
                layoutItem6.Visibility = System.Windows.Visibility.Visible;
                layoutGroup2.Header = "HO Approval Master";
                // A numeric mask on the provider box, because save and delete convert its
                // EditValue with Convert.ToInt32. The name boxes below allow 1 to 50 uppercase
                // letters, digits or spaces.
                ctxtCatcode.Mask = "###;";
                ctxtCatcode.MaskType = MaskType.Numeric;
                ctxtCatcode.Width = 140;
                ctxtCatcode.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                ctxtCatcode.SetToolTip("Enter Option Provider");
                ctxtSubCat.Mask = "[A-Z 0-9]{1,50}";
                ctxtSubCat.MaskType = MaskType.RegEx;
                ctxtSubCat.MaxLength = 50;
                ctxtSubCat.SetToolTip("Enter Region Head");
                ctxtschmcode.Mask = "[A-Z 0-9]{1,50}";
                ctxtschmcode.MaskType = MaskType.RegEx;
                ctxtschmcode.MaxLength = 50;
                ctxtschmcode.SetToolTip("Enter RMC Head");
                ctxtDescript.Mask = "[A-Z 0-9]{1,50}";
                ctxtDescript.MaskType = MaskType.RegEx;
                ctxtDescript.MaxLength = 50;
                ctxtDescript.SetToolTip("Enter CEO Head");
                ctxtDelHead.Mask = "[A-Z 0-9]{1,50}";
                ctxtDelHead.MaskType = MaskType.RegEx;
                ctxtDelHead.MaxLength = 50;
                ctxtDelHead.SetToolTip("Enter Delivery Head");
            }
            else if (OptionTyp.Equals("brGeneralMas1934"))
            {
                // Category mode only narrows and left-aligns three boxes; it sets no masks, so any
                // text is accepted there.
                layoutGroup1.Header = "Category Master";
                ctxtCatcode.Width = 140;
                ctxtCatcode.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                ctxtSubCat.Width = 140;
                ctxtSubCat.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                ctxtschmcode.Width = 140;
                ctxtschmcode.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
            }
            #endregion
            _CurrCRUDControl = btnBasic;

            // Loading is asynchronous. The pager, the CRUD button roles and the first record are
            // set up later, in mClient_getCategoryDetailsCompleted.
            FillViewData();

            CrudNavigation();
            ShortCutBind();
        }

        #region UserDefinedFunction

        //Fill View Menu
        private void FillViewData()
        {
            // Clearing the state here puts the form back in view mode after Cancel and after every
            // non-insert save, because both paths call this method.
            CurrCRUDState = string.Empty;
            // A new client is created for every load, and the handler is attached before the async
            // call so the completion cannot be missed.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getCategoryDetailsCompleted += mClient_getCategoryDetailsCompleted;
            mClient.getCategoryDetailsAsync(OptionTyp, null);
            base.IsLoading = true;
        }

        //Crud Function Assign
        private void CrudNavigation()
        {
            //Assign Crud Funtions
            btnBasic.AddFunc = () => { CurrCRUDState = "Inserted"; btnBasic_AddClick(); return true; }; //Add
            // Every callback returns true. Add, Edit and Delete store their action before calling
            // the worker, so Save, which does not touch the state, sends whichever action the user
            // started last.
            btnBasic.EditFunc = () => { CurrCRUDState = "Updated"; btnBasic_EditClick(); return true; }; //Edit
            btnBasic.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnBasic_DeleteClick(); return true; }; //Delete
            btnBasic.SaveFunc = () => { btnBasic_SaveClick(); return true; }; //Save
            btnBasic.ExcelFunc = () => { btnBasic_ExcelClick(); return true; }; //Excel
            btnBasic.BrowseFunc = () => { btnBasic_BrowseClick(); return true; }; //Browse
            // Search clears the state, so the browse grid's selection guard no longer treats the
            // form as being in add or edit mode.
            btnBasic.SearchFunc = () => { CurrCRUDState = string.Empty; btnBasic_SearchClick(); return true; }; //Search
            // Cancel reloads from the server instead of restoring fields locally. That reload
            // resets the state, locks the boxes and shows the first record again.
            btnBasic.CancelFunc = () => { FillViewData(); return true; }; //Cancel
            btnBasic.InfoFunc = () => { InfoClick(); return true; }; //Info
        }

        // Function To Open Shortcut Key Infomation
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        //Shortcut Key Bind 
        private void ShortCutBind()
        {
            // Builds the rows of the shortcut help grid: action name, key combination,
            // description, and for Add, Edit and Delete only, a per-mode key in STr4. The nested
            // ternaries pick the category key or the cheque key, and any other mode falls through
            // to the HO approval key.
            lstShortcutInfo = new List<tbllds>();
            //Add 
            lstShortcutInfo.Add(new tbllds
            {
                STr1 = "Add",
                STr2 = "Alt + A",
                STr3 = "Add new Data",
                STr4 = OptionTyp.Equals("brGeneralMas1934") ? "CATEGORYMASTERADD" : OptionTyp.Equals("brGeneralMas2295") ? "CHEQUERETURNMASTERADD" : "HOAPPROVEPERSONADD"
            });
            //Edit 
            lstShortcutInfo.Add(new tbllds
            {
                STr1 = "Edit",
                STr2 = "Alt + E",
                STr3 = "Edit Previous Data",
                STr4 = OptionTyp.Equals("brGeneralMas1934") ? "CATEGORYMASTEREDIT" : OptionTyp.Equals("brGeneralMas2295") ? "CHEQUERETURNMASTEREDIT" : "HOAPPROVEPERSONEDIT"
            });
            //Delete 
            lstShortcutInfo.Add(new tbllds
            {
                STr1 = "Delete",
                STr2 = "Alt + X",
                STr3 = "Delete Data",
                STr4 = OptionTyp.Equals("brGeneralMas1934") ? "CATEGORYMASTERDEL" : OptionTyp.Equals("brGeneralMas2295") ? "CHEQUERETURNMASTERDEL" : "HOAPPROVEPERSONDELETE"
            });
            //Save 
            lstShortcutInfo.Add(new tbllds
            {
                STr1 = "Save",
                STr2 = "Alt + S",
                STr3 = "Save Data"
            });
            //Search 
            if (!OptionTyp.Equals("brGeneralMas2295"))
            {
                // Cheque return mode omits the Search row; every other mode lists it.
                lstShortcutInfo.Add(new tbllds
                {
                    STr1 = "Search",
                    STr2 = "Alt + F",
                    STr3 = "Search Data"
                });
            }
            //Cancel 
            lstShortcutInfo.Add(new tbllds
            {
                STr1 = "Cancel",
                STr2 = "Alt + C",
                STr3 = "Cancel Data"
            });
            //Browse 
            lstShortcutInfo.Add(new tbllds
            {
                STr1 = "Browse",
                STr2 = "Alt + B",
                STr3 = "Browse Data"
            });
            //Excel 
            lstShortcutInfo.Add(new tbllds
            {
                STr1 = "Excel",
                STr2 = "Alt + Q",
                STr3 = "Export to Excel"
            });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        //Assign Values in Param
        private CategoryParam Assign()
        {
            // Builds the category save and delete parameters from the form. The firm number and
            // financial year come from CurrentCompany, and the year is cut to its first four
            // characters, so that string must be at least four characters long.
            CatParam = new Model.CategoryParam();
            CatParam.icfirmnumber = CurrentCompany.Firmnumber;
            CatParam.infinancialyear = CurrentCompany.FinancialYear.Substring(0, 4);
            CatParam.iccategorycode = ctxtCatcode.Text;
            CatParam.icsubcategorycode = ctxtSubCat.Text;
            // An empty scheme is sent as a single space, because the scheme box is the one
            // category field that save does not require. Whitespace-only text is sent as typed.
            CatParam.icscheme = ctxtschmcode.Text == string.Empty ? " " : ctxtschmcode.Text;
            CatParam.iccategorydescription = ctxtDescript.Text;
            // The action code is the first letter of the state, for example "Deleted" gives "D".
            // An empty state would make Substring throw here.
            CatParam.icuact = Convert.ToString(CurrCRUDState).Substring(0, 1); 
            return CatParam;
        }

        //Add Ap
        private void AddFunction()
        {
            // The pager is disabled so that paging cannot overwrite the form while a new record is
            // typed. It is enabled again only by the load handler.
            myPager.IsEnabled = false;
            ctxtCatcode.IsReadOnly = ctxtSubCat.IsReadOnly = ctxtschmcode.IsReadOnly = ctxtDescript.IsReadOnly = ctxtDelHead.IsReadOnly = false;
            chkDefStat.IsChecked = false;
            ctxtCatcode.Text = ctxtSubCat.Text = ctxtschmcode.Text = ctxtDescript.Text = ctxtDelHead.Text = string.Empty;

            // Focus is queued on the dispatcher so that it runs after the current input and layout
            // work, once the boxes are editable.
            Dispatcher.BeginInvoke(() =>
            {
                ctxtCatcode.Focus();
            });
            #region Temporary Option Handler Cheque Return Status
            // The load handler disables every input in cheque return mode, so add mode must enable
            // them again before anything can be typed.
            if (OptionTyp.Equals("brGeneralMas2295"))
            {
                ctxtCatcode.IsEnabled = ctxtSubCat.IsEnabled = ctxtschmcode.IsEnabled = ctxtDescript.IsEnabled = ctxtDelHead.IsEnabled = chkDefStat.IsEnabled = true;
            }
            #endregion
        }

        private void btnBasic_AddClick()
        {
            AddFunction();
        }

        //Edit Ap
        private void EditFunction()
        {
            // The pager is disabled before the empty-list check, so it stays disabled even when
            // the "No Data Found" message is shown.
            myPager.IsEnabled = false;
            #region CategoryMasterEdit
            // Category mode locks the three key fields (code, sub-category and scheme) and leaves
            // only the description editable. That matches DefaultFocusableControl, which returns
            // the description box outside add mode.
            if (OptionTyp.Equals("brGeneralMas1934"))
            {
                if (_Categorylist != null && _Categorylist.Count > 0)
                {
                    ctxtCatcode.IsReadOnly = ctxtSubCat.IsReadOnly = ctxtschmcode.IsReadOnly = true;
                    ctxtDescript.IsReadOnly = false;
                    ctxtDescript.Focus();
                }
                else
                {
                    MessageHelper.Show("No Data Found For Edit", "No Data");
                }
            }
            #endregion
            #region HO Approval Edit
            else if (OptionTyp.Equals("brGeneralMas2292"))
            {
                // HO approval mode locks only the provider number, which identifies the record;
                // the four names stay editable.
                if (_ApprPers != null && _ApprPers.Count > 0)
                {
                    ctxtCatcode.IsReadOnly = true;
                    ctxtSubCat.IsReadOnly = ctxtschmcode.IsReadOnly = ctxtDescript.IsReadOnly = ctxtDelHead.IsReadOnly = false;
                    ctxtSubCat.Focus();
                }
                else
                {
                    MessageHelper.Show("No Data Found For Edit", "No Data");
                }
            }
            #endregion
            #region Cheque Return Status Edit
            else if (OptionTyp.Equals("brGeneralMas2295"))
            {
                // Cheque return mode both locks and disables the return code, enables the rest,
                // and starts at the default checkbox.
                if (listChequeStatus != null && listChequeStatus.Count > 0)
                {
                    ctxtCatcode.IsReadOnly = true;
                    ctxtSubCat.IsReadOnly = ctxtschmcode.IsReadOnly = ctxtDescript.IsReadOnly = ctxtDelHead.IsReadOnly = false;
                    ctxtCatcode.IsEnabled = false;
                    ctxtSubCat.IsEnabled = ctxtschmcode.IsEnabled = ctxtDescript.IsEnabled = ctxtDelHead.IsEnabled = chkDefStat.IsEnabled = true;
                    chkDefStat.Focus();
                }
                else
                {
                    MessageHelper.Show("No Data Found For Edit", "No Data");
                }
            }
            #endregion 
        }

        private void btnBasic_EditClick()
        {
            EditFunction();
        }

        //Save Ap
        private void btnBasic_SaveClick()
        {
            #region CategoryMaster
            // Category save requires code, sub-category and description, checked in that order.
            // The first one missing cancels the button transaction and shows a message that points
            // at that box; scheme may be blank.
            if (OptionTyp.Equals("brGeneralMas1934"))
            {
                if (string.IsNullOrWhiteSpace(ctxtCatcode.Text))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Category Code cannot be Left Empty", "Category Code Problem", ctxtCatcode);
                }
                else if (string.IsNullOrWhiteSpace(ctxtSubCat.Text))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Sub Category Code cannot be Left Empty", "Sub Category Code Problem", ctxtSubCat);
                }
                else if (string.IsNullOrWhiteSpace(ctxtDescript.Text))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Category Description cannot be Left Empty", "Category Description Problem", ctxtDescript);
                }
                else
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.ExProcCategoryMastCompleted += mProcMaster_ExProcCategoryMastCompleted;
                    // The same procedure call serves insert, update and delete. The action reaches
                    // it twice: as icuact inside Assign and as the full state word in the second
                    // argument.
                    mClient.ExProcCategoryMastAsync(Assign(), Convert.ToString(CurrCRUDState), null);
                    base.IsLoading = true;
                }
            }
            #endregion
            #region HO Approval Mastet
            else if (OptionTyp.Equals("brGeneralMas2292"))
            {
                // HO approval save requires only the provider number; the other four boxes may be
                // blank.
                if (string.IsNullOrWhiteSpace(ctxtCatcode.Text))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Option Provider code cannot be Left Empty", "Option Provider Code Problem", ctxtCatcode);
                }
                else
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.InsertUpdateAppPersonCompleted += mClient_InsertUpdateAppPersonCompleted;
                    // Blank names are sent as one space, and the state is cut to its first letter.
                    // For example, an empty region head with state "Updated" is sent as " " with
                    // action "U".
                    mClient.InsertUpdateAppPersonAsync(Convert.ToInt32(ctxtCatcode.EditValue), ctxtSubCat.Text == string.Empty ? " " : ctxtSubCat.Text, ctxtschmcode.Text == string.Empty ? " " : ctxtschmcode.Text, ctxtDescript.Text == string.Empty ? " " : ctxtDescript.Text, ctxtDelHead.Text == string.Empty ? " " : ctxtDelHead.Text, Convert.ToString(CurrCRUDState.Substring(0, 1)), null);
                    base.IsLoading = true;
                }
            }
            #endregion
            #region Cheque Return Status Master
            else if (OptionTyp.Equals("brGeneralMas2295"))
            {
                // Cheque return save requires all five boxes, checked from return code to final
                // status; the first empty one stops the save.
                if (string.IsNullOrWhiteSpace(ctxtCatcode.Text))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Cheque return Code cannot be Left Empty", "Cheque return Code Problem", ctxtCatcode);
                }
                else if (string.IsNullOrWhiteSpace(ctxtSubCat.Text))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("First Status cannot be Left Empty", "First Status Problem", ctxtSubCat);
                }
                else if (string.IsNullOrWhiteSpace(ctxtschmcode.Text))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Second Status cannot be Left Empty", "Second Status Problem", ctxtschmcode);
                }
                else if (string.IsNullOrWhiteSpace(ctxtDescript.Text))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Third Status cannot be Left Empty", "Third Status Problem", ctxtDescript);
                }
                else if (string.IsNullOrWhiteSpace(ctxtDelHead.Text))
                {
                    btnBasic.CancelTransaction();
                    MessageHelper.Show("Final Status cannot be Left Empty", "Final Status Problem", ctxtDelHead);
                }
                else
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.InsertUpdateChqRetMasterCompleted += mClient_InsertUpdateChqRetMasterCompleted;
                    // The default checkbox is sent as an Int16: checked gives 1, and unchecked or
                    // unset gives 0.
                    mClient.InsertUpdateChqRetMasterAsync(ctxtCatcode.Text == string.Empty ? "" : ctxtCatcode.Text, ctxtSubCat.Text == string.Empty ? "" : ctxtSubCat.Text, ctxtschmcode.Text == string.Empty ? "" : ctxtschmcode.Text, ctxtDescript.Text == string.Empty ? "" : ctxtDescript.Text, ctxtDelHead.Text == string.Empty ? "" : ctxtDelHead.Text, Convert.ToInt16(chkDefStat.IsChecked == true ? 1 : 0), Convert.ToString(CurrCRUDState.Substring(0, 1)),null);
                    base.IsLoading = true;
                }
            }
           #endregion
        }

        // Fetching To Control For Cheque Return
        private void FetchingRecordChqRec(int nRecordNo)
        {
            #region Temporary Option Handler For Cheque Return Status
            // Reads a zero-based index from the browse grid, unlike the cheque branch of
            // FetchingRecord, which reads a one-based pager value. An index at or past Count, for
            // example 3 with three records, shows the last-record message instead.
            if (nRecordNo < listChequeStatus.Count)
            {
                    ctxtCatcode.EditValue = listChequeStatus[nRecordNo].CCHQRETCODE;
                    ctxtSubCat.Text = listChequeStatus[nRecordNo].CFIRSTSTATUS;
                    ctxtschmcode.Text = listChequeStatus[nRecordNo].CSECONDSTATUS;
                    ctxtDescript.Text = listChequeStatus[nRecordNo].CTHIRDSTATUS;
                    ctxtDelHead.Text = listChequeStatus[nRecordNo].CFINALSTATUS;
                    // Only NDEFAULT equal to 1 checks the box; any other value clears it.
                    chkDefStat.IsChecked = listChequeStatus[nRecordNo].NDEFAULT == 1 ? true : false;
            }
            else
            {
                MessageHelper.Show("You are at last record pointer", "Record Navigation");
            }
            #endregion
        }

        //Fetching Record
        private void FetchingRecord(int nRecordNo)
        {
            #region Temp Option Handler For Category,Schemecode
            // Category and HO approval branches use nRecordNo directly as a zero-based index. With
            // 4 records, indexes 0 to 3 load a record and 4 shows the last-record message.
            if (OptionTyp.Equals("brGeneralMas1934"))
            {
                // Only the upper bound is checked; callers are relied on to pass a non-negative
                // index.
                if (nRecordNo < _Categorylist.Count)
                {
                    ctxtCatcode.Text = _Categorylist[nRecordNo].CCATEGORYCODE;
                    ctxtSubCat.Text = _Categorylist[nRecordNo].CSUBCATEGORYCODE;
                    ctxtschmcode.Text = _Categorylist[nRecordNo].CSCHEME;
                    ctxtDescript.Text = _Categorylist[nRecordNo].CCATEGORYDESCRIPTION;
                }
                else
                {
                    MessageHelper.Show("You are at last record pointer", "Record Navigation");
                }
            }
            #endregion
            #region HO Approval Master Fetching
            else if (OptionTyp.Equals("brGeneralMas2292"))
            {

                if (nRecordNo < _ApprPers.Count)
                {
                    // The provider is set through EditValue rather than Text, because the box uses
                    // a numeric mask and save reads EditValue back as an integer.
                    ctxtCatcode.EditValue = _ApprPers[nRecordNo].NOPTIONPROVIDER;
                    ctxtSubCat.Text = _ApprPers[nRecordNo].CREGIONHEAD;
                    ctxtschmcode.Text = _ApprPers[nRecordNo].CRMCHEAD;
                    ctxtDescript.Text = _ApprPers[nRecordNo].CCEOHEAD;
                    ctxtDelHead.Text = _ApprPers[nRecordNo].CSTOCKHEAD;
                }
                else
                {
                    MessageHelper.Show("You are at last record pointer", "Record Navigation");
                }
            }
            #endregion
            #region Cheque Return Status Fetching For Master
            else if (OptionTyp.Equals("brGeneralMas2295"))
            {
                // This branch treats nRecordNo as one-based and reads nRecordNo - 1, unlike the
                // Category and HO branches, which read nRecordNo directly. The test is <= so that
                // nRecordNo equal to Count still reaches the last element. The pager reports 0
                // before it has moved (Up pressed first), which is taken as the first record.
                if (nRecordNo == 0) nRecordNo = 1;
                if (nRecordNo <= listChequeStatus.Count)
                {
                    ctxtCatcode.EditValue = listChequeStatus[nRecordNo - 1].CCHQRETCODE;
                    ctxtSubCat.Text = listChequeStatus[nRecordNo - 1].CFIRSTSTATUS;
                    ctxtschmcode.Text = listChequeStatus[nRecordNo - 1].CSECONDSTATUS;
                    ctxtDescript.Text = listChequeStatus[nRecordNo - 1].CTHIRDSTATUS;
                    ctxtDelHead.Text = listChequeStatus[nRecordNo - 1].CFINALSTATUS;
                    chkDefStat.IsChecked = listChequeStatus[nRecordNo - 1].NDEFAULT == 1 ? true : false;
                }
                else
                {
                    MessageHelper.Show("You are at last record pointer", "Record Navigation");
                }
            }
            #endregion
        }

        //Generate BrowseWindow
        private void GenerateBrowseWindow()
        {
            // Configures mSearchBox for the current mode and must run after a new window is
            // created and before GenerateGridColumns. The header, width, type, field-name,
            // visibility and summary arrays run in parallel, one entry per column in the same
            // order, and the field names must match property names of the list bound later.
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.KeepPosition = false;
            #region Temporary Addon Option Handler
            if (OptionTyp.Equals("brGeneralMas1934"))
            {
                mSearchBox.SetTitle("Browse Category Master");
                // Four columns for category mode; each array below must keep exactly four entries.
                mSearchBox.SetFieldHeader(new string[] { "Category Code", "Sub-Category Code", "Scheme Code", "Description" });
                mSearchBox.SetColumnWidth(new string[] { "110", "140", "100", "180" });
                mSearchBox.SetDataType(new string[] { "C", "C", "C", "C" });
                mSearchBox.SetFieldName(new string[] { "CCATEGORYCODE", "CSUBCATEGORYCODE", "CSCHEME", "CCATEGORYDESCRIPTION" });
                mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y" });
                mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N" });
            }
            else if (OptionTyp.Equals("brGeneralMas2292"))
            {
                mSearchBox.SetTitle("Browse HO Approval Master");
                mSearchBox.SetFieldHeader(new string[] { "Option Provider", "Resion Head", "RMC Head", "CEO Name", "Delivery Head" });
                mSearchBox.SetColumnWidth(new string[] { "110", "130", "130", "130", "130" });
                mSearchBox.SetDataType(new string[] { "N", "C", "C", "C", "C" });
                mSearchBox.SetFieldName(new string[] { "NOPTIONPROVIDER", "CREGIONHEAD", "CRMCHEAD", "CCEOHEAD", "CSTOCKHEAD" });
                mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y" });
                mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N" });
            }
            else if (OptionTyp.Equals("brGeneralMas2295"))
            {
                mSearchBox.SetTitle("Browse Cheque Return Status Master");
                // Only cheque return mode sets a report code on the window.
                mSearchBox.SetReportCode("513");
                mSearchBox.SetFieldHeader(new string[] { "Cheque Code", "First Status", "Second Status", "Third Status", "Final Status", "Default Code" });
                mSearchBox.SetColumnWidth(new string[] { "100", "130", "130", "130", "130", "100" });
                mSearchBox.SetDataType(new string[] { "C", "C", "C", "C", "C", "N" });
                mSearchBox.SetFieldName(new string[] { "CCHQRETCODE", "CFIRSTSTATUS", "CSECONDSTATUS", "CTHIRDSTATUS", "CFINALSTATUS","NDEFAULT" });
                mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y" });
                mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N","N" });
            }
            #endregion
            // The loading panel is turned on here, and the browse path turns it off again once the
            // items are bound.
            mSearchBox.GridControl.ShowLoadingPanel = true;
        }

        //Search 
        private void btnBasic_SearchClick()
        {

            // In cheque return mode the search goes on only if the status list has records, and
            // the lookup is still filled from the category list. With an empty status list the
            // method returns before the shared block below.
            if (OptionTyp.Equals("brGeneralMas2295"))
            {
                if (listChequeStatus != null && listChequeStatus.Count > 0)
                {
                    lookupCatCode.ClosePopup();
                    layoutCtxtCode.Visibility = System.Windows.Visibility.Collapsed;
                    layoutLookupCode.Visibility = System.Windows.Visibility.Visible;
                    lookupCatCode.Text = ctxtCatcode.Text;
                    // The lookup is seeded with the code currently shown so that it opens on the
                    // same value.
                    lookupCatCode.ItemsSource = _Categorylist.ToList();
                    Dispatcher.BeginInvoke(() => { lookupCatCode.Focus(); });
                    lookupCatCode.PopupClosed += lookupCatCode_PopupClosed;
                }
                else
                {
                    MessageHelper.Show("No Record For Search", "No Record");
                    return;
                }
            }

            // This block runs for every mode that gets this far, including cheque return mode
            // after the branch above.
            if (_Categorylist != null && _Categorylist.Count > 0)
            {
                lookupCatCode.ClosePopup();
                layoutCtxtCode.Visibility = System.Windows.Visibility.Collapsed;
                layoutLookupCode.Visibility = System.Windows.Visibility.Visible;
                lookupCatCode.Text = ctxtCatcode.Text;
                // ToList gives the lookup its own list but the same element objects, so the popup
                // handler can map the chosen item back with IndexOf on _Categorylist.
                lookupCatCode.ItemsSource = _Categorylist.ToList();
                Dispatcher.BeginInvoke(() => { lookupCatCode.Focus(); });
                // The handler is attached on each search and removes itself as soon as it runs, so
                // each popup close is handled once.
                lookupCatCode.PopupClosed += lookupCatCode_PopupClosed;
            }
            else
            {
                MessageHelper.Show("No Record For Search", "No Record");
            }
        }

        //Browse
        private void btnBasic_BrowseClick()
        {
            #region CategoryMaster
            // Each branch logs the click through the add-on service; that call's result is ignored
            // and its handler only unsubscribes. It then either opens a new browse tab bound to
            // the mode's list or reuses an open one.
            if (OptionTyp.Equals("brGeneralMas1934"))
            {
                if (_Categorylist != null && _Categorylist.Count > 0)
                {
                    base.IsLoading = true;
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                    mOptionHistory.OptionHistoryAsync("Masters", "General Master II - Category Master - Browser Click", 1934, null);
                    // The browse tab is found by its title, TitleHint followed by "-Browse
                    // Window". If it exists, the else branch selects tab index 1, which assumes
                    // the browse tab sits right after the main window tab.
                    if (!base.ContainsTab(string.Format("{0}-Browse Window", TitleHint)))
                    {
                        mSearchBox = new MyBrowseWindow();
                        mSearchBox.GridRowDoubleClicked += mSearchBox_GridRowDoubleClicked;
                        mSearchBox.GridEnterClicked += new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
                        GenerateBrowseWindow();
                        // Columns are generated only after GenerateBrowseWindow has set the
                        // headers, widths and field names.
                        mSearchBox.GenerateGridColumns();
                        // The grid is bound to the list itself, not a copy, so grid list indexes
                        // match the indexes FetchingRecord uses.
                        mSearchBox.ItemsSource = _Categorylist;
                        base.AddTabItem((FrameworkElement)mSearchBox, string.Format("{0}-Browse Window", TitleHint));
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        base.IsLoading = false;
                    }
                    else { base.IsLoading = false; base.SelectedTabIndex = 1; }
                }
                else
                {
                    MessageHelper.Show("No Data For Browse", "No Data");
                }
            }
            #endregion
            #region HO Approval Browse
            else if (OptionTyp.Equals("brGeneralMas2292"))
            {
                if (_ApprPers != null && _ApprPers.Count > 0)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                    mOptionHistory.OptionHistoryAsync("Masters", "General Master II - HO Approval Master - Browser Click", 2292, null);
                    if (!base.ContainsTab(string.Format("{0}-Browse Window", TitleHint)))
                    {
                        base.IsLoading = true;
                        mSearchBox = new MyBrowseWindow();
                        mSearchBox.GridRowDoubleClicked += mSearchBox_GridRowDoubleClicked;
                        mSearchBox.GridEnterClicked += new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
                        GenerateBrowseWindow();
                        mSearchBox.GenerateGridColumns();
                        mSearchBox.ItemsSource = _ApprPers;
                        base.AddTabItem((FrameworkElement)mSearchBox, string.Format("{0}-Browse Window", TitleHint));
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        base.IsLoading = false;
                    }
                    else base.SelectedTabIndex = 1;
                }
                else
                {
                    MessageHelper.Show("No Data For Browse", "No Data");
                }
            }
            #endregion
            #region Cheque Return Status Browse
            else if (OptionTyp.Equals("brGeneralMas2295"))
            {
                if (listChequeStatus != null && listChequeStatus.Count > 0)
                {
                    // The cheque return branch has no open-tab check: each click builds a new
                    // window and adds another browse tab.
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                    mOptionHistory.OptionHistoryAsync("Masters", "General Master II - Cheque Return Status Master - Browser Click", 2295, null);
                    base.IsLoading = true;
                    mSearchBox = new MyBrowseWindow();
                    mSearchBox.GridRowDoubleClicked += mSearchBox_GridRowDoubleClicked;
                    mSearchBox.GridEnterClicked += new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
                    GenerateBrowseWindow();
                    mSearchBox.GenerateGridColumns();
                    mSearchBox.ItemsSource = listChequeStatus;
                    base.AddTabItem((FrameworkElement)mSearchBox, string.Format("{0}-Browse Window", TitleHint));
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    base.IsLoading = false;
                }
                else
                {
                    MessageHelper.Show("No Data For Browse", "No Data");
                }
            }
            #endregion

        }

        //Excel
        private void btnBasic_ExcelClick()
        {
            // Excel builds a hidden browse grid only to use its columns for the export, and the
            // grid is closed at the end. An open browse tab keeps its own window.
            MyBrowseWindow browseTabWindow = mSearchBox;
            // A fresh window is built for the export and configured exactly as browse would
            // configure it.
            mSearchBox = new MyBrowseWindow();
            GenerateBrowseWindow();
            mSearchBox.GenerateGridColumns();
            #region Temp Option Handler For Excel Purpose
            // Each mode logs the Excel click and binds its list; a null list leaves no visible
            // rows, so the export is skipped below.
            if (OptionTyp.Equals("brGeneralMas1934"))
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                mOptionHistory.OptionHistoryAsync("Masters", "General Master II - Category Master - Excel Click", 1934, null);
                mSearchBox.ItemsSource = _Categorylist;
            }
            else if (OptionTyp.Equals("brGeneralMas2292"))
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                mOptionHistory.OptionHistoryAsync("Masters", "General Master II - HO Approval Master - Excel Click", 2292, null);
                mSearchBox.ItemsSource = _ApprPers;
            }
            else if (OptionTyp.Equals("brGeneralMas2295"))
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Masters", "General Master II - Cheque Return Status Master - Excel Click", 2295, null);
                mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                mSearchBox.ItemsSource = listChequeStatus;
            }
            #endregion
            // The row count comes from the grid, so the export runs only when the bound list
            // produced at least one row.
            if (mSearchBox.GridControl.VisibleRowCount > 0)
            {
                this.Cursor = Cursors.Wait;
                string strHeader = string.Empty;
                string strCondColname = string.Empty;
                string strCondColval = string.Empty;
                string strExcelName = string.Empty;
                string strSheetName = string.Empty;
                #region Temp Option Handler For Excel
                if (OptionTyp.Equals("brGeneralMas1934"))
                {
                    strHeader = "Category Master Details For F.Y." + CurrentCompany.FinancialYear;
                    // The column names and colours are pipe-separated parallel lists, so column i
                    // takes colour i. Here CSCHEME takes Cyan and CCATEGORYDESCRIPTION takes
                    // Yellow; cheque return mode passes no colour columns.
                    strCondColname = "CSCHEME|CCATEGORYDESCRIPTION";
                    strCondColval = "Cyan|Yellow";
                    strExcelName = "CategoryMaster";
                    strSheetName = "CategoryMaster";
                }
                else if (OptionTyp.Equals("brGeneralMas2292"))
                {
                    strHeader = "HO Approval Master Details For F.Y." + CurrentCompany.FinancialYear;
                    strCondColname = "NOPTIONPROVIDER|CREGIONHEAD";
                    strCondColval = "Cyan|Yellow";
                    strExcelName = "ApprovalMastere";
                    strSheetName = "ApprovalMastere";
                }
                else if (OptionTyp.Equals("brGeneralMas2295"))
                {
                    strHeader = "Cheque Return Status Master Details For F.Y." + CurrentCompany.FinancialYear;
                    strCondColname = "";
                    strCondColval = "";
                    strExcelName = "ChequeReturnStatusMaster";
                    strSheetName = "ChequeReturnStatusMaster";
                }
                #endregion
                string errMsg = string.Empty;
                // The export returns an error text, which is empty on success; any non-blank text
                // is shown to the user.
                errMsg = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, strExcelName, strSheetName, strHeader, CurrentCompany.Telnofen, strCondColname, strCondColval, AppResources.XLVersion, 0, null);
                if (!string.IsNullOrWhiteSpace(errMsg))
                {
                    MessageHelper.Show(errMsg, "Excel");
                }
                 
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel");
            }
            // Restoring the saved window matters because the grid Enter and double-click handlers,
            // and Dispose, all act on whatever mSearchBox holds.
            mSearchBox.Close();
            mSearchBox = browseTabWindow;
        }

        //Delete Ap
        private void btnBasic_DeleteClick()
        {
            #region CategoryMaster
            // Delete sends the record currently shown on the form, with state "Deleted" already
            // set by DeleteFunc, through the same endpoint used for save. No confirmation is asked
            // here.
            if (OptionTyp.Equals("brGeneralMas1934"))
            {
                if (_Categorylist != null && _Categorylist.Count > 0)
                {
                    // Assign turns the "Deleted" state into action code "D" for the category
                    // procedure.
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.ExProcCategoryMastCompleted += mProcMaster_ExProcCategoryMastCompleted;
                    mClient.ExProcCategoryMastAsync(Assign(), Convert.ToString(CurrCRUDState), null);
                    base.IsLoading = true;
                }
                else
                {
                    MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
                }
            }
            #endregion
            #region HO Approval Master
            else if (OptionTyp.Equals("brGeneralMas2292"))
            {
                // HO approval delete sends the provider number from EditValue, with blank names
                // sent as one space, like the save call.
                if (_ApprPers != null && _ApprPers.Count > 0)
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.InsertUpdateAppPersonCompleted += mClient_InsertUpdateAppPersonCompleted;
                    mClient.InsertUpdateAppPersonAsync(Convert.ToInt32(ctxtCatcode.EditValue), ctxtSubCat.Text == string.Empty ? " " : ctxtSubCat.Text, ctxtschmcode.Text == string.Empty ? " " : ctxtschmcode.Text, ctxtDescript.Text == string.Empty ? " " : ctxtDescript.Text, ctxtDelHead.Text == string.Empty ? " " : ctxtDelHead.Text, Convert.ToString(CurrCRUDState.Substring(0, 1)), null);
                    base.IsLoading = true;
                }
                else
                {
                    MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
                }
            }
            #endregion
            #region Cheque Return Status Master
            else if (OptionTyp.Equals("brGeneralMas2295"))
            {
                // Cheque return delete sends all five fields and the default flag as they are
                // shown, with action "D".
                if (listChequeStatus != null && listChequeStatus.Count > 0)
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.InsertUpdateChqRetMasterCompleted += mClient_InsertUpdateChqRetMasterCompleted;
                    mClient.InsertUpdateChqRetMasterAsync(ctxtCatcode.Text == string.Empty ? "" : ctxtCatcode.Text, ctxtSubCat.Text == string.Empty ? "" : ctxtSubCat.Text, ctxtschmcode.Text == string.Empty ? "" : ctxtschmcode.Text, ctxtDescript.Text == string.Empty ? "" : ctxtDescript.Text, ctxtDelHead.Text == string.Empty ? "" : ctxtDelHead.Text, Convert.ToInt16(chkDefStat.IsChecked == true ? 1 : 0), Convert.ToString(CurrCRUDState.Substring(0, 1)),null);
                    base.IsLoading = true;
                }
                else
                {
                    MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
                }
            }
            #endregion
        }

        #endregion UserDefinedFunction



        #region Control Event

        //Pager code Changed
        void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // The pager value is stored as the current record and loaded at once. Category and HO
            // approval modes read it as zero-based, and the cheque branch of FetchingRecord
            // adjusts it.
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);
        }

        void mSearchBox_GridEnterClicked(object sender, KeyEventArgs e)
        {
            // Enter and double-click share one handler. The focused row handle is turned into an
            // index in the bound list, which stays correct when the grid is sorted or filtered.
            mSearchBox_GridDoubleClickHandler (Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle)));
        }
        //Grid View Double Click
        void mSearchBox_GridRowDoubleClicked(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            mSearchBox_GridDoubleClickHandler(Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle)));
        }

        //Common Method Call For GridEnter / DoubleClick
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            // Picking a row while adding or editing would overwrite unsaved input, so it is
            // refused in those two states; the "Deleted" state and view mode allow it.
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                MessageHelper.Show("Add Or Edit Mode On", "Mode On");
            }
            else
            {
                // The switch back to the main window tab is queued on the dispatcher, so it runs
                // after the grid has finished handling the click or key.
                Dispatcher.BeginInvoke(new Action(() => { TabControl.SelectedIndex = 0; }));
                if (SelectedRecordNo > -1)
                {
                    // The index is read again from the focused row; both callers pass that same
                    // value as SelectedRecordNo.
                    int nLnRec = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                    // Grid indexes are zero-based, so cheque return mode uses FetchingRecordChqRec
                    // instead of the one-based cheque branch of FetchingRecord.
                    if (OptionTyp.Equals("brGeneralMas2295"))
                        FetchingRecordChqRec(nLnRec);
                    else
                        FetchingRecord(nLnRec);
                    ln_RecNo = nLnRec;
                    // The pager is moved to match the chosen record, and its text is shown
                    // one-based, so list index 4 is shown as "5".
                    myPager._CurrRec = ln_RecNo;
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }
            }
        }
        // On Popup Closed Event Used To Get Current Selected Index And Fetching Record
        void lookupCatCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Detaching first makes this a one-shot handler that pairs with the subscription made
            // on each search.
            lookupCatCode.PopupClosed -= lookupCatCode_PopupClosed;

            // Index -1 means no item was chosen. The lookup is then hidden and the code box shown
            // again, and the record on the form stays as it was.
            if (lookupCatCode.SelectedIndex != -1)
            {
                CategoryMasterSC SelCategory = lookupCatCode.SelectedItem as CategoryMasterSC;
                // A selection that is not a CategoryMasterSC returns early, which leaves the
                // lookup visible.
                if (SelCategory == null)
                    return;

                layoutCtxtCode.Visibility = System.Windows.Visibility.Visible;
                layoutLookupCode.Visibility = System.Windows.Visibility.Collapsed;

                // The chosen item is found by reference in _Categorylist, which gives the
                // zero-based index that FetchingRecord reads.
                int nLnRec = _Categorylist.IndexOf(SelCategory);
                ln_RecNo = nLnRec;

                FetchingRecord(nLnRec);
            }
            // Both paths that reach here hide the lookup and show the code box again.
            layoutCtxtCode.Visibility = System.Windows.Visibility.Visible;
            layoutLookupCode.Visibility = System.Windows.Visibility.Collapsed;
        }

        //Space Shortcut Key To Open Popup View
        void lookupCatCode_KeyDown(object sender, KeyEventArgs e)
        {
            // Only the Space key is acted on; the event is not marked handled, so the key also
            // reaches the editor.
            if (e.Key == Key.Space)
            {
                if (lookupCatCode.IsPopupOpen)
                {
                    lookupCatCode.ShowPopup();
                }
                else
                {
                    lookupCatCode.ClosePopup();
                }
            }
        } 

        #endregion Control Event



        #region Service

        //Service
        void mClient_InsertUpdateAppPersonCompleted(object sender, InsertUpdateAppPersonCompletedEventArgs e)
        {
            // Handles the approval-person save and delete result: it clears the loading flag,
            // detaches itself, then commits or restarts add mode depending on the action. Any
            // exception is written to the error log under this method's name.
            try
            {
                base.IsLoading = false;
                mClient.InsertUpdateAppPersonCompleted -= mClient_InsertUpdateAppPersonCompleted;
                // A true result from ErrorHandle is taken as success, and only then is the result
                // used.
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    // The message uses the whole state word, for example "Record Updated
                    // Successfully.".
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Instrument Master", ctxtCatcode);
                    if (Convert.ToString(CurrCRUDState) != "Inserted")
                    {
                        // The reload runs after the message because FillViewData clears the state
                        // that the message uses.
                        FillViewData();
                        btnBasic.CommitTransaction();
                    }
                    else
                    {
                        // After an insert the transaction is cancelled and add mode restarts. The
                        // state stays "Inserted", so the next Save adds another record.
                        btnBasic.CancelTransaction();
                        btnBasic_AddClick();
                    }
                }
                else
                {
                    // On failure the button transaction is cancelled, and the code box is
                    // refocused through the dispatcher.
                    btnBasic.CancelTransaction();
                    Dispatcher.BeginInvoke(() => { ctxtCatcode.Focus(); });
                }
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same flow as the approval-person handler, for the cheque return save and delete result.
        /// </summary>
        void mClient_InsertUpdateChqRetMasterCompleted(object sender, InsertUpdateChqRetMasterCompletedEventArgs e)
        {
            try
            {
                base.IsLoading = false;
                mClient.InsertUpdateChqRetMasterCompleted -= mClient_InsertUpdateChqRetMasterCompleted;
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Cheque Master", ctxtCatcode);
                    if (Convert.ToString(CurrCRUDState) != "Inserted")
                    {
                        FillViewData();
                        btnBasic.CommitTransaction();
                    }
                    else
                    {
                        btnBasic.CancelTransaction();
                        btnBasic_AddClick();
                    }
                }
                else
                {
                    btnBasic.CancelTransaction();
                    Dispatcher.BeginInvoke(() => { ctxtCatcode.Focus(); });
                }
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }

        }
        
        //Option History
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            // Only detaches itself; the outcome of the logging call is not used.
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
        }

        //GetAll View Menu of Category Master
        void mClient_getCategoryDetailsCompleted(object sender, getCategoryDetailsCompletedEventArgs e)
        {
            try
            {
                // Runs for every load. It re-enables the pager and locks all five boxes, which
                // returns the form to view mode before the mode's list is decoded.
                mClient.getCategoryDetailsCompleted -= mClient_getCategoryDetailsCompleted;
                myPager.IsEnabled = true;
                ctxtCatcode.IsReadOnly = ctxtSubCat.IsReadOnly = ctxtschmcode.IsReadOnly = ctxtDescript.IsReadOnly = ctxtDelHead.IsReadOnly = true;
                base.IsLoading = false;
                mContainer = null;
                // Thanks to the && the container is decoded only when ErrorHandle reports no
                // error. If either step fails, the lists, the pager and the form are left as they
                // were.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer, true, "", ""))
                {
                    if (OptionTyp.Equals("brGeneralMas1934"))
                    {
                        // Category mode reads container index 0; HO approval mode reads index 1
                        // and cheque return mode reads index 2.
                        _Categorylist = DeCompressor.Execute<List<CategoryMasterSC>>(mContainer[0].ListItem, "");
                        // The button roles come with the load result, so they are applied again on
                        // every reload.
                        Helper.RoleButton(btnBasic, e.RoleButton);
                        ln_MaxRecNo = _Categorylist.Count;
                        ln_RecNo = 0;
                        // The pager is reset to the new count and the record index to 0, so it
                        // matches the first record shown below.
                        myPager.InitializePager(ln_MaxRecNo);
                        if (_Categorylist.Count > 0 && _Categorylist != null)
                        {
                            ctxtCatcode.Text = _Categorylist.FirstOrDefault().CCATEGORYCODE;
                            ctxtSubCat.Text = _Categorylist.FirstOrDefault().CSUBCATEGORYCODE;
                            ctxtschmcode.Text = _Categorylist.FirstOrDefault().CSCHEME;
                            ctxtDescript.Text = _Categorylist.FirstOrDefault().CCATEGORYDESCRIPTION;
                        }
                        else
                        {
                            ctxtCatcode.Text = ctxtSubCat.Text = ctxtschmcode.Text = ctxtDescript.Text = string.Empty;
                            MessageHelper.Show("No data found", "No data", ctxtCatcode);
                            return;
                        }
                    }
                    else if (OptionTyp.Equals("brGeneralMas2292"))
                    {
                        // HO approval list from container index 1, decoded and shown the same way
                        // as the category list.
                        _ApprPers = DeCompressor.Execute<List<ModApprovedpersonSC>>(mContainer[1].ListItem, "");
                        Helper.RoleButton(btnBasic, e.RoleButton);
                        ln_MaxRecNo = _ApprPers.Count;
                        ln_RecNo = 0;
                        myPager.InitializePager(ln_MaxRecNo);
                        if (_ApprPers.Count > 0 && _ApprPers != null)
                        {
                            ctxtCatcode.EditValue = _ApprPers.FirstOrDefault().NOPTIONPROVIDER;
                            ctxtSubCat.Text = _ApprPers.FirstOrDefault().CREGIONHEAD;
                            ctxtschmcode.Text = _ApprPers.FirstOrDefault().CRMCHEAD;
                            ctxtDescript.Text = _ApprPers.FirstOrDefault().CCEOHEAD;
                            ctxtDelHead.Text = _ApprPers.FirstOrDefault().CSTOCKHEAD;
                        }
                        else
                        {
                            ctxtCatcode.Text = ctxtSubCat.Text = ctxtschmcode.Text = ctxtDescript.Text = ctxtDelHead.Text = string.Empty;
                            MessageHelper.Show("No data found", "No data", ctxtCatcode);
                            return;
                        }
                    }
                    else if (OptionTyp.Equals("brGeneralMas2295"))
                    {
                        // Cheque return mode disables every input in view mode; AddFunction and
                        // EditFunction enable them again.
                        ctxtCatcode.IsEnabled = ctxtSubCat.IsEnabled = ctxtschmcode.IsEnabled = ctxtDescript.IsEnabled = ctxtDelHead.IsEnabled = chkDefStat.IsEnabled = false;
                        // Unlike the other two modes, an empty status list shows no message here
                        // and leaves the boxes with whatever they held before.
                        listChequeStatus = DeCompressor.Execute<List<ModChequeStatusSC>>(mContainer[2].ListItem, "");
                        Helper.RoleButton(btnBasic, e.RoleButton);
                        ln_MaxRecNo = listChequeStatus.Count;
                        ln_RecNo = 0;
                        myPager.InitializePager(ln_MaxRecNo);
                        if (listChequeStatus.Count > 0 && listChequeStatus != null)
                        {
                            ctxtCatcode.EditValue = listChequeStatus.FirstOrDefault().CCHQRETCODE;
                            ctxtSubCat.Text = listChequeStatus.FirstOrDefault().CFIRSTSTATUS;
                            ctxtschmcode.Text = listChequeStatus.FirstOrDefault().CSECONDSTATUS;
                            ctxtDescript.Text = listChequeStatus.FirstOrDefault().CTHIRDSTATUS;
                            ctxtDelHead.Text = listChequeStatus.FirstOrDefault().CFINALSTATUS;
                            chkDefStat.IsChecked = listChequeStatus.FirstOrDefault().NDEFAULT == 1 ? true : false;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        //Category Master Save
        void mProcMaster_ExProcCategoryMastCompleted(object sender, ExProcCategoryMastCompletedEventArgs e)
        {
            try
            {
                // Handles the category save and delete result, detaching first so that the handler
                // does not stay on this client.
                mClient.ExProcCategoryMastCompleted -= mProcMaster_ExProcCategoryMastCompleted;
                base.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Category Master", ctxtCatcode);
                    // As in the other save handlers, anything other than an insert reloads and
                    // commits; an insert cancels the transaction and goes back into add mode.
                    if (Convert.ToString(CurrCRUDState) != "Inserted")
                    {
                        FillViewData();
                        btnBasic.CommitTransaction();
                        // The state is cleared after the commit; FillViewData, called just above,
                        // has cleared it already.
                        CurrCRUDState = string.Empty;
                    }
                    else
                    {
                        btnBasic.CancelTransaction();
                        AddFunction();
                    }
                }
                // The code box is refocused on success and on failure. Unlike the other two save
                // handlers, a failed result does not cancel the transaction here.
                Dispatcher.BeginInvoke(() => { ctxtCatcode.Focus(); });
            }
            catch (Exception ex)
            {
                // When an exception occurs the transaction is cancelled, so the button bar does
                // not stay in save mode.
                btnBasic.CancelTransaction();
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion Service



        #region IBaseControl Members

        public string GetTitle()
        {
            // Returns the screen title for the mode, and as a side effect renames the first tab
            // item, the main window tab, to match.
            string header = string.Empty;
            #region Temp Option Handler For  Header
            if (OptionTyp.Equals("brGeneralMas1934"))
            {
                header = "Category Master";
                ((DXTabItem)(TabControl).Items[0]).Header = "Category Master - Main Window";
            }
            else if (OptionTyp.Equals("brGeneralMas2292"))
            {
                header = "HO Approval Master";
                ((DXTabItem)(TabControl).Items[0]).Header = "HO Approval Master - Main Window";
            }
            else if (OptionTyp.Equals("brGeneralMas2295"))
            {
                header = "Cheque Return Status Master";
                ((DXTabItem)(TabControl).Items[0]).Header = "Cheque Return Status Master - Main Window";
            }
            #endregion
            // Any other mode returns an empty title and leaves the tab header unchanged.
            return header;
        }

        public Control DefaultFocusableControl
        {
            // In add state the code box gets focus. Outside add state it returns the first
            // editable control that EditFunction leaves for that mode: the description box, the
            // region head box or the default checkbox. Any other mode gets the code box.
            get
            {
                #region Temp For Category,Scheme Code
                if (OptionTyp.Equals("brGeneralMas1934"))
                {
                    // CurrButtonState on the button bar decides between add state and any other
                    // state.
                    if (btnBasic.CurrButtonState == ButtonType.Add)
                        return ctxtCatcode;
                    else
                        return ctxtDescript;
                }
                #endregion
                #region HO Approval
                else if (OptionTyp.Equals("brGeneralMas2292"))
                {
                    if (btnBasic.CurrButtonState == ButtonType.Add)
                        return ctxtCatcode;
                    else
                        return ctxtSubCat;
                }
                #endregion
                #region Cheque Return Master
                else if (OptionTyp.Equals("brGeneralMas2295"))
                {
                    if (btnBasic.CurrButtonState == ButtonType.Add)
                        return ctxtCatcode;
                    else
                        return chkDefStat;
                #endregion
                }
                else
                    return ctxtCatcode;
            }
        }

        public void Dispose()
        {
            //Services
            if (mClient != null)
            {
                // Each client is aborted before its handlers are detached, so no late completion
                // reaches this control.
                mClient.Abort();
                mClient.getCategoryDetailsCompleted -= mClient_getCategoryDetailsCompleted;
                mClient.InsertUpdateAppPersonCompleted -= mClient_InsertUpdateAppPersonCompleted;
                mClient.InsertUpdateChqRetMasterCompleted -= mClient_InsertUpdateChqRetMasterCompleted;
                mClient.ExProcCategoryMastCompleted -= mProcMaster_ExProcCategoryMastCompleted;
                mClient = null;
            }

            // The logging client is aborted and detached only when a browse or Excel click created
            // it.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
                mOptionHistory = null;
            }

            //Common void
            lookupCatCode.KeyDown -= lookupCatCode_KeyDown;
            // Detaches the handler in case a search popup was left open when the control closed.
            lookupCatCode.PopupClosed -= lookupCatCode_PopupClosed;
            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            mSearchBox.GridRowDoubleClicked -= mSearchBox_GridRowDoubleClicked;
            mSearchBox.GridEnterClicked -= mSearchBox_GridEnterClicked;

            //Dispose
            _Categorylist = null;
            // The lists and helper objects are released by clearing their references.
            _ApprPers = null;
            listChequeStatus = null;
            lstShortcutInfo = null;
            CatParam = null;
            mContainer = null;
            mSearchBox = null;
            myTabItem = null;
            // After this point myPager and mSearchBox are null, so any later call into this
            // control that reaches them would throw a NullReferenceException.
            myPager = null;
        }

        #endregion
    }
}

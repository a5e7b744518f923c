/*
 * Edits a letter layout made of a header and a footer rich-text document, and loads, saves,
 * updates and deletes it through the DayToDay service. Toolbar actions on crud are routed by
 * delegates set in CrudCall to the btn* methods. Those methods share the flags lLoadClicked,
 * lLoadOkClicked and lDeleteClicked and the chosen name lcLayoutCode. Loading picks a name in the
 * wndLoadLayout dialog, fetches a packed blob and unpacks it into the two editors. Saving packs
 * both editors' HTML into one blob and sends it as an update when a layout was loaded, or as an
 * insert otherwise. Deleting acts on the loaded layout, or first runs the load dialog and deletes
 * right after that load completes; each service reply is handled in a completion callback, so
 * editors and flags change only once the call returns.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using AppControls;
using FenraTo.DayToDayProxy;
using System.Text;
using System.IO;
using Microsoft.CSharp;
using Model;
using DevExpress.Data;
using DevExpress.Xpf.Core;
using System.Windows.Controls.Primitives;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Ribbon;
using DevExpress.Xpf.RichEdit;

namespace FenraTo
{
    public partial class LetterLayoutSave : BaseControl, IBaseControl
    {
        string p_Error;
        /// <summary>
        /// Set by each crud delegate to the action being run: "Inserted", "Updated", "Deleted",
        /// "Save" or "Load".
        /// </summary>
        string CurrCRUDState = string.Empty;
        bool gcClose = false;
        bool gcDelete = false;
        /// <summary>
        /// Created with the control. Several methods below declare a local loWebSrv of type
        /// DayToDayServiceClient, which hides this field inside those methods.
        /// </summary>
        ServiceReference1.Service1Client loWebSrv = ServiceFactory.CreateService1Client();
        /// <summary>
        /// Created on first use by CheckRole. Dispose aborts it, detaches the roles handler and
        /// sets it back to null.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// Name of the layout last picked in the load dialog. Delete sends it as the key, and
        /// btnSave_Click copies it into the save name when a layout is loaded.
        /// </summary>
        string lcLayoutCode = "";
        /// <summary>
        /// True once Edit, or Delete with nothing loaded, has opened the load dialog. It decides
        /// whether OK loads at all, whether save updates or inserts, and whether delete acts at
        /// once.
        /// </summary>
        bool lLoadClicked = false;
        /// <summary>
        /// Set when OK is pressed in the load dialog. wndLoadLayout_Closed commits the crud
        /// transaction only while this is still false.
        /// </summary>
        bool lLoadOkClicked = false;
        /// <summary>
        /// Set by btnProceedSave_Click and cleared only by Dispose. While false, closing
        /// wndSaveLayout commits the crud transaction.
        /// </summary>
        bool lLoadSaveClicked = false;
        /// <summary>
        /// Marks a delete that is waiting for its layout to load. btnProceedLoad_Click sends the
        /// delete once the load succeeds.
        /// </summary>
        bool lDeleteClicked = false;
        bool lLayoutExist = false;
        /// <summary>
        /// Modal save window built anew by each btnSave_Click. The save and update callbacks close
        /// it when the reply starts with "99".
        /// </summary>
        public BaseDXWindow LetterLayoutPrint = null;
        public LetterLayoutSave()
        {
            try
            {

                this.AllowMultipleInstance = false;
                // Must run before any named control is touched below, because those fields are
                // only assigned here.
                InitializeComponent();

                // crudLoadLayout is the action bar whose OkFunc runs btnProceedLoad_Click.
                _CurrActionControl = crudLoadLayout;
                ShortCutBind();
                CheckRole();
                // Both dialogs start hidden; btnLoad_Click shows the load dialog as a modal.
                wndLoadLayout.Hide();
                wndSaveLayout.Hide();
                wndLoadLayout.Closed += wndLoadLayout_Closed;
                wndSaveLayout.Closed += wndSaveLayout_Closed;
                // The three Crud*Call methods only attach delegates; nothing runs until a toolbar
                // action fires.
                CrudCall();
                CrudLoadLayoutCall();
                CrudSaveLayoutCall();
                System.Globalization.CultureInfo customCulture = new System.Globalization.CultureInfo("en-GB");
                // The editors stay disabled until New, or a finished load, enables them.
                rchHeader.IsEnabled = false;
                rchFooter.IsEnabled = false;

            }
            catch (Exception ex)
            {
                // Any failure during construction is only logged, so the control can still appear
                // with part of its wiring missing.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Asks the addon service, asynchronously, for the rights behind three role codes.
        /// _AddonProxy_GetRolesDetailsCompleted then applies them to the crud buttons.
        /// </summary>
        private void CheckRole()
        {
            if (_AddonProxy == null)
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();

            _AddonProxy.GetRolesDetailsCompleted += _AddonProxy_GetRolesDetailsCompleted;
            // These codes match STr4 of the Add, Edit and Delete rows built in ShortCutBind.
            _AddonProxy.GetRolesDetailsAsync("LETTERLAYOUTADD", "LETTERLAYOUTEDIT", "LETTERLAYOUTDEL", null);
        }

        /// <summary>
        /// Closing the save dialog commits the crud transaction unless a save was attempted.
        /// </summary>
        void wndSaveLayout_Closed(object sender, EventArgs e)
        {
            if (!lLoadSaveClicked)
            {
                crud.CommitTransaction();
            }
        }

        /// <summary>
        /// Closing the load dialog without OK commits the crud transaction, which ends the pending
        /// Edit or Delete action.
        /// </summary>
        void wndLoadLayout_Closed(object sender, EventArgs e)
        {
            if (!lLoadOkClicked)
            {
                crud.CommitTransaction();
            }
        }

        /// <summary>
        /// Binds each crud toolbar action to a delegate. Every delegate records CurrCRUDState, runs
        /// the matching handler and returns true.
        /// </summary>
        void CrudCall()
        {
            _CurrCRUDControl = crud;
            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnNew_Click();
                return true;
            };
            
            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                // Clears any pending delete, so an Edit that follows a Delete-started load does
                // not delete the layout it loads.
                lDeleteClicked = false;
                btnLoad_Click();
                return true;
            };
            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnDelete_Click();
                return true;
            };
            crud.SaveFunc = () =>
            {
                CurrCRUDState = "Save";
                btnSave_Click();
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Empties and disables both editors, hides both dialogs and forgets the loaded state,
            // so the next save would insert.
            crud.CancelFunc = () =>
            {
                rchHeader.HtmlText = "";
                rchFooter.HtmlText = "";
                rchHeader.IsEnabled = false;
                rchFooter.IsEnabled = false;
                wndLoadLayout.Hide();
                wndSaveLayout.Hide();
                lLoadClicked = false;
                return true;
            };
        }

        void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// The OK button of the load dialog's action bar starts the actual load.
        /// </summary>
        void CrudLoadLayoutCall()
        {
            crudLoadLayout.OkFunc = () =>
            {
                CurrCRUDState = "Load";
                // Null sender and arguments are passed because btnProceedLoad_Click reads neither.
                btnProceedLoad_Click(null, null);
                return true;
            };
        }

        /// <summary>
        /// navCrud is the action bar that btnSave_Click puts into the save window; its OK sends the
        /// save.
        /// </summary>
        void CrudSaveLayoutCall()
        {
            navCrud.OkFunc = () =>
            {
                CurrCRUDState = "Save";
                btnProceedSave_Click(null, null);
                return true;
            };
        }

        void wndLoadLayout_Opened(object sender, EventArgs e)
        {
            // The focus call is deferred through DelayedExecute rather than made while the window
            // is still opening.
            this.DelayedExecute(() =>
            {
                cboLoadLayout.Focus();
            });
        }

        /// <summary>
        /// Starts a new layout: clears the name label and enables both editors. Existing editor
        /// content is left as it is.
        /// </summary>
        private void btnNew_Click()
        {
            lblLayoutName.Text = "";
            // Clearing the loaded flag makes the next save an insert with a name the user types.
            lLoadClicked = false;
            rchHeader.IsEnabled = true;
            rchFooter.IsEnabled = true;
            rchHeader.Focus();
            rchHeader.FocusKeyCodeTextBox();
        }

        /// <summary>
        /// Opens the modal load dialog and fills its combo with layout names from the service.
        /// </summary>
        private void btnLoad_Click()
        {
            try
            {
                lLoadClicked = true;
                // Reset so that closing this dialog without OK commits the transaction in
                // wndLoadLayout_Closed.
                lLoadOkClicked = false;
                cboLoadLayout.Visibility = Visibility.Visible;
                IsLoading = true;
                DayToDayServiceClient loWebSrv = ServiceFactory.CreateDayToDayClient();
                // The handler is attached before the async call is started, so the reply cannot be
                // missed.
                loWebSrv.GetLayoutNameCompleted += (src, e1) =>
                {
                    List<Liquidation> arrLayout = null;
                    // Both the error check and the decode must pass. IsLoading is cleared only
                    // inside that branch.
                    if (DeCompressor.ErrorHandle(e1.Error))
                        if (DeCompressor.Execute<List<Liquidation>>(e1.Result, out arrLayout, true))
                        {
                            IsLoading = false;
                            cboLoadLayout.ItemsSource = arrLayout;
                            cboLoadLayout.DisplayMember = "CLETTERNAME";
                            cboLoadLayout.ValueMember = "CLETTERNAME";
                            // Preselects the first name, so OK with no change loads that layout.
                            cboLoadLayout.SelectedIndex = 0;
                        }
                };
                loWebSrv.GetLayoutNameAsync(null);
                // ShowDialog blocks this method, but WPF keeps the dispatcher running, so the name
                // list callback can fill the combo while the dialog is open.
                wndLoadLayout.ShowDialog();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads the layout named in the combo and unpacks its blob into the header and footer
        /// editors. If a delete is pending, it then deletes that layout.
        /// </summary>
        private void btnProceedLoad_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                lLoadOkClicked = true;
                // Does nothing unless btnLoad_Click opened the dialog first.
                if (lLoadClicked)
                {
                    // The combo text, not its selected item, is taken as the layout name.
                    lcLayoutCode = cboLoadLayout.Text;
                    DayToDayServiceClient loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.GetFooterDetailCompleted += (src, e1) =>
                    {
                        List<Liquidation> arrLetterLayout = null;
                        if (DeCompressor.ErrorHandle(e1.Error) && DeCompressor.Execute<List<Liquidation>>(e1.Result, out arrLetterLayout, true))
                        {
                            // No row, or a row with no blob, counts as an empty layout. The dialog
                            // closes and the crud transaction is cancelled.
                            if (arrLetterLayout == null || arrLetterLayout.Count == 0 || arrLetterLayout[0].CFOOTERBLOB == null)
                            {
                                MessageHelper.Show("Layout Format is Empty");
                                wndLoadLayout.Hide();
                                crud.CancelTransaction();
                                return;
                            }
                            MemoryStream Stream = new MemoryStream(arrLetterLayout[0].CFOOTERBLOB);
                            Wrapper obj = new Wrapper();
                            MemoryStream[] arrStream = null;
                            // Unpacks the blob into streams. Index 0 is the header and index 1 the
                            // footer, the same order btnProceedSave_Click packs them in.
                            arrStream = obj.GetViaZipInput(Stream);

                            byte[] headerByteArray = arrStream[0].ToArray();
                            // UTF-8 decoding mirrors the UTF-8 encoding used when the layout is
                            // saved.
                            rchHeader.HtmlText = new UTF8Encoding().GetString(headerByteArray, 0, headerByteArray.Length);

                            byte[] footerByteArray = arrStream[1].ToArray();
                            rchFooter.HtmlText = new UTF8Encoding().GetString(footerByteArray, 0, footerByteArray.Length);

                            rchHeader.IsEnabled = true;
                            rchFooter.IsEnabled = true;
                            wndLoadLayout.Hide();
                            lblLayoutName.Text = "Layout Name : " + lcLayoutCode.Trim();
                            // Second half of a Delete started with nothing loaded. The layout is
                            // shown first, and its delete request is sent from inside this
                            // callback.
                            if (lDeleteClicked)
                            {
                                DayToDayServiceClient loDeleteSrv = ServiceFactory.CreateDayToDayClient();
                                loDeleteSrv.DeleteFooterDetailCompleted += (src2, e2) =>
                                {
                                    if (!DeCompressor.ErrorHandle(e2.Error))
                                        return;
                                    // Only a reply starting with "99" commits, clears the editors
                                    // and ends the pending delete. Any other reply leaves the
                                    // layout loaded.
                                    if (e2.Result.Substring(0, 2) == "99")
                                    {
                                        crud.CommitTransaction();
                                        lDeleteClicked = false;
                                        rchHeader.HtmlText = "";
                                        rchFooter.HtmlText = "";
                                        rchHeader.IsEnabled = false;
                                        rchFooter.IsEnabled = false;
                                        lblLayoutName.Text = string.Empty;
                                    }
                                    // Shows the reply from its fourth character on, so the reply
                                    // is expected to hold at least three characters.
                                    MessageHelper.Show(e2.Result.Substring(3));

                                };
                                loDeleteSrv.DeleteFooterDetailAsync(lcLayoutCode, null);
                            }
                        }
                        else
                        {
                            // A service error or a failed decode cancels the crud transaction and
                            // leaves the dialog as it is.
                            crud.CancelTransaction();
                        }
                    };
                    loWebSrv.GetFooterDetailAsync(lcLayoutCode, null);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnCancelLoad_Click(object sender, RoutedEventArgs e)
        {
            wndLoadLayout.Hide();
        }

        /// <summary>
        /// Prepares the save name and opens a new modal save window built around navCrud.
        /// </summary>
        private void btnSave_Click()
        {
            // A loaded layout keeps its name: the box is filled with lcLayoutCode and locked. A
            // new layout gets an empty, editable box.
            if (lLoadClicked)
            {
                txtSaveLayout.IsEnabled = false;
                txtSaveLayout.Text = lcLayoutCode;
            }
            else
            {
                txtSaveLayout.Text = "";
                txtSaveLayout.IsEnabled = true;
            }
            // The crud transaction is cancelled before the window opens; the save callbacks commit
            // it again when the reply starts with "99".
            crud.CancelTransaction();
            txtSaveLayout.Focus();
            LetterLayoutPrint = new BaseDXWindow();
            LetterLayoutPrint._CurrActionControl = navCrud;
            LetterLayoutPrint.Title = "Save Layout";
            // bzyIndctr becomes the window content, so it holds the save name box and the navCrud
            // bar.
            LetterLayoutPrint.Content = bzyIndctr;
            LetterLayoutPrint.ShowDialog();

        }

        /// <summary>
        /// Packs both editors' HTML into one blob and sends it as an update when a layout was
        /// loaded, or as an insert otherwise.
        /// </summary>
        private void btnProceedSave_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                lLoadSaveClicked = true;
                // Whitespace-only names are refused too; for example, "   " trims to "".
                if (txtSaveLayout.Text.Trim() == "")
                {
                    MessageHelper.Show("Layout Name Cannot be Left Empty");
                    return;
                }
                // The loaded flag selects UpdateFooterDetail; otherwise SaveFooterDetail is
                // called.
                if (lLoadClicked)
                {
                    string lcLayoutName = txtSaveLayout.Text;
                    List<Liquidation> arrLayOut = new List<Liquidation>();
                    dynamic HTMLFooterStream = new MemoryStream(new UTF8Encoding().GetBytes(rchFooter.HtmlText));
                    dynamic HTMLHeaderStream = new MemoryStream(new UTF8Encoding().GetBytes(rchHeader.HtmlText));
                    MemoryStream ReturnStream = null;
                    Wrapper obj = new Wrapper();
                    // Header first, then footer. btnProceedLoad_Click relies on this order when it
                    // reads index 0 and index 1.
                    ReturnStream = obj.CreateToMemoryStream("LayOut", HTMLHeaderStream, HTMLFooterStream);
                    byte[] ByteFinalArray = new byte[ReturnStream.Length];
                    // Copies the packed stream into a byte array sized to its full length.
                    ReturnStream.Read(ByteFinalArray, 0, ByteFinalArray.Length);

                    DayToDayServiceClient loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.UpdateFooterDetailCompleted += (src, e1) =>
                    {
                        if (!DeCompressor.ErrorHandle(e1.Error))
                            return;
                        // A reply starting with "99" clears and disables the editors, commits,
                        // closes the save window and resets the loaded flag.
                        if (e1.Result.Substring(0, 2) == "99")
                        {
                            rchHeader.HtmlText = "";
                            rchFooter.HtmlText = "";
                            rchHeader.IsEnabled = false;
                            rchFooter.IsEnabled = false;
                            crud.CommitTransaction();
                            lblLayoutName.Text = string.Empty;
                            LetterLayoutPrint.Close();
                            lLoadClicked = false;
                        }
                        // The reply from its fourth character on is shown in every case, so it is
                        // expected to hold at least three characters.
                        MessageHelper.Show(e1.Result.Substring(3));
                    };
                    // Keyed by the save box text, which for a loaded layout was set to
                    // lcLayoutCode and locked.
                    loWebSrv.UpdateFooterDetailAsync(new Liquidation { CLETTERNAME = txtSaveLayout.Text, CFOOTERBLOB = ByteFinalArray }, null);
                }
                else
                {
                    lLayoutExist = false;
                    List<Liquidation> arrLayOut = new List<Liquidation>();
                    dynamic HTMLFooterStream = new MemoryStream(new UTF8Encoding().GetBytes(rchFooter.HtmlText));
                    dynamic HTMLHeaderStream = new MemoryStream(new UTF8Encoding().GetBytes(rchHeader.HtmlText));
                    MemoryStream ReturnStream = null;
                    Wrapper obj = new Wrapper();
                    ReturnStream = obj.CreateToMemoryStream("LayOut", HTMLHeaderStream, HTMLFooterStream);
                    byte[] ByteFinalArray = new byte[ReturnStream.Length];
                    ReturnStream.Read(ByteFinalArray, 0, ByteFinalArray.Length);

                    DayToDayServiceClient loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.SaveFooterDetailCompleted += (src, e1) =>
                    {
                        if (!DeCompressor.ErrorHandle(e1.Error))
                            return;
                        // On "99" a fixed success message is shown; any other reply is shown
                        // whole, not trimmed as in the update path.
                        if (e1.Result.Substring(0, 2) == "99")
                        {
                            rchHeader.HtmlText = "";
                            rchFooter.HtmlText = "";
                            rchHeader.IsEnabled = false;
                            rchFooter.IsEnabled = false;
                            lblLayoutName.Text = string.Empty;
                            LetterLayoutPrint.Close();
                            lLoadClicked = false;
                            crud.CommitTransaction();
                            MessageHelper.Show("Letter Layout Saved Successfully");
                        }
                        else
                            MessageHelper.Show(e1.Result);
                    };
                    // New layouts are sent with CDEFAULT set to "N".
                    loWebSrv.SaveFooterDetailAsync(new Liquidation { CLETTERNAME = txtSaveLayout.Text, CDEFAULT = "N", CFOOTERBLOB = ByteFinalArray }, null);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnCancelSave_Click(object sender, RoutedEventArgs e)
        {
            wndSaveLayout.Hide();
        }

        /// <summary>
        /// Deletes the loaded layout, or first opens the load dialog and lets btnProceedLoad_Click
        /// delete once the load succeeds.
        /// </summary>
        private void btnDelete_Click()
        {
            try
            {
                if (!lLoadClicked)
                {
                    // First phase: mark the delete as pending and reuse the Edit load flow to pick
                    // the layout.
                    lDeleteClicked = true;
                    btnLoad_Click();
                }
                else if (lLoadClicked)
                {
                    DayToDayServiceClient loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.DeleteFooterDetailCompleted += (src, e1) =>
                    {
                        if (!DeCompressor.ErrorHandle(e1.Error))
                            return;
                        if (e1.Result.Substring(0, 2) == "99")
                        {
                            rchHeader.HtmlText = "";
                            rchFooter.HtmlText = "";
                            rchHeader.IsEnabled = false;
                            rchFooter.IsEnabled = false;
                            lblLayoutName.Text = string.Empty;
                            crud.CommitTransaction();
                            lLoadClicked = false;
                        }
                        MessageHelper.Show(e1.Result.Substring(3));

                    };
                    // Deletes by lcLayoutCode, the name of the layout currently loaded.
                    loWebSrv.DeleteFooterDetailAsync(lcLayoutCode, null);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Hands the ribbon's bar manager and the command provider to whichever editor raised the
        /// event, so ribbon commands act on that editor.
        /// </summary>
        private void rchHeader_GotFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                RichEditControl control = (RichEditControl)sender;
                // Both editors are cleared first, so only the focused editor ends up with
                // barManager1.
                rchHeader.BarManager = null;
                rchFooter.BarManager = null;
                control.BarManager = barManager1;
                richEditControlProvider1.RichEditControl = control;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void wndSaveLayout_Opened(object sender, EventArgs e)
        {
            this.DelayedExecute(() =>
            {
                txtSaveLayout.Focus();
            });
        }

        /// <summary>
        /// Blocks the popup of a read-only combo. The check compares exact types, so subclasses of
        /// ComboBoxEdit are not affected.
        /// </summary>
        void ComboPopupOpening(object sender, OpenPopupEventArgs e)
        {
            if (typeof(ComboBoxEdit) == sender.GetType())
            {
                if (((ComboBoxEdit)sender).IsReadOnly)
                {
                    ((ComboBoxEdit)sender).CancelPopup();
                }
            }
        }

        /// <summary>
        /// Space toggles the combo popup: it closes the popup when open and opens it otherwise.
        /// </summary>
        private void cbLayout_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (((PopupBaseEdit)sender).IsPopupOpen)
                {
                    ((ComboBoxEdit)sender).ClosePopup();
                }
                else
                {
                    ((ComboBoxEdit)sender).ShowPopup();
                }
            }
        }

        /// <summary>
        /// Forces the popup closed again when the load combo is read-only.
        /// </summary>
        void cbLayout_PopupOpened(object sender, RoutedEventArgs e)
        {
            if (cboLoadLayout.IsReadOnly)
            {
                cboLoadLayout.IsPopupOpen = false;
            }
            else
            {
                cboLoadLayout.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// The handler detaches itself first, so it runs once for each CheckRole request.
        /// </summary>
        void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
            // A service error is shown to the user. An empty or null role list leaves the crud
            // buttons unchanged.
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                Helper.RoleButton(this.crud, e.Result);
        }

        public string GetTitle()
        {
            return "Letters Layout";
        }
        public Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// Releases the control: aborts the addon proxy, detaches the event handlers and drops
        /// references to controls and state. The control cannot be used after this.
        /// </summary>
        public void Dispose()
        {
            if (_AddonProxy != null)
            {
                // Abort ends the proxy channel at once without waiting for calls still in
                // progress.
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
                _AddonProxy = null;
            }
            // Handlers are detached before each field is nulled, since the field is the only
            // reference used here to reach the control.
            this.rchHeader.GotFocus -= new System.Windows.RoutedEventHandler(this.rchHeader_GotFocus);
            this.rchHeader = null;
            wndLoadLayout.Closed -= wndLoadLayout_Closed;
            this.wndLoadLayout = null;
            wndSaveLayout.Closed -= wndSaveLayout_Closed;
            this.wndSaveLayout = null;
            this.cboLoadLayout.PopupOpening -= new OpenPopupEventHandler(ComboPopupOpening);
            this.cboLoadLayout.KeyDown -= new System.Windows.Input.KeyEventHandler(cbLayout_KeyDown);
            this.cboLoadLayout.PopupOpened -= new System.Windows.RoutedEventHandler(cbLayout_PopupOpened);
            this.cboLoadLayout.ItemsSource = null;
            this.cboLoadLayout = null;
            this.barManager1 = null;
            this.biShowWhitespace = this.biParagraphIndent = this.biParagraphAlignment = this.biParagraph = this.biNumberingList = this.biLineSpacing = this.biFontSize = this.biFontShape = this.biFontColor = this.biFont = this.biClearFormatting = null;
            this.biInsertPageBreak = null;
            this.biInsertTable = this.biInsertPageCount = this.biInsertSymbol = this.biInsertPicture = this.biInsertPageNumber = this.biInsertHyperlink = this.biInsertHeader = this.biInsertFooter = this.biInsertFloatingPicture = this.biInsertTextBox = this.biInsertBookmark = null;
            this.biFormatParagraphRemoveSpacingBefore = this.biFormatParagraphRemoveSpacingAfter = this.biFormatParagraphLineSpacingCustomize = this.biFormatParagraphAddSpacingBefore = this.biFormatParagraphAddSpacingAfter = null;
            this.biFormatIncreaseFontSize = this.biFormatIncreaseIndent = this.biFormatDecreaseFontSize = this.biFormatDecreaseIndent = this.biFormatClearFormatting = this.biFileNew = null;
            this.biFileSaveAs = this.biFilePrintPreview = this.biFilePrint = this.biFileOpen = this.biFileNew = this.biFileBrowserPrintPreview = this.biFileBrowserPrint = this.biEditUndo = this.biEditToggleCase = this.biEditReplace = null;
            this.biEditRedo = this.biEditPasteSpecial = this.biEditPaste = this.biEditMakeUpperCase = this.biEditMakeLowerCase = this.biEditFind = null;
            this.biEditCut = this.biEditCopy = null;
            this.biFormatBulletedList = this.biFormatFontBold = null;
            this.biFormatFontDoubleStrikeout = this.biFormatFontDoubleUnderline = this.biFormatFontItalic = this.biFormatFontSuperscript = this.biFormatFontStrikeout = this.biFormatFontSubscript = null;
            this.biFormatFontUnderline = this.biFormatMultilevelList = this.biFormatNumberingList = null;
            this.biFormatParagraphAlignCenter = this.biFormatParagraphAlignJustify = this.biFormatParagraphAlignLeft = this.biFormatParagraphAlignRight = null;
            this.biFormatParagraphLineSpacingDouble = this.biFormatParagraphLineSpacingSesquialteral = this.biFormatParagraphLineSpacingSingle = this.biViewShowWhitespace = null;
            this.biFormatParagraphBackColor = this.biFormatFontForeColor = this.biFormatFontBackColor = null;
            this.biFormatFontName = this.biFormatFontSize = null;


            this.biEditChangeCase = this.biFormatParagraphLineSpacing = null;
            this.biGalleryStyle = null;
            this.crud = null;
            this.crudLoadLayout = navCrud = null;
            this.gcClose = gcDelete = false;
            this.grpText = this.grpTables = this.grpSymbols = this.grpStyles = this.grpParagraph = this.grpPages = this.grpLinks = this.grpIllustrations = this.grpHeaderFooter = this.grpFont = null;
            this.grpEditing = this.grpCommon = this.grpClipboard = null;
            this.lblLayoutName = null;
            this.bzyIndctr = null;
            this.loWebSrv = null;
            this.GroupBox1 = this.lytSaveLayout = this.lytLoadLayout = this.lytBtns = this.lyoutGrid = null;
            this.pageInsert = this.pageHome = this.pageFile = null;
            this.rchFooter = null;
            this.ribbonControl1 = null;
            this.richEditControlProvider1 = null;
            // Items are cleared before the tab control reference is dropped.
            this.tabControl.Items.Clear();
            this.tabControl = null;
            this.txtSaveLayout = null;
            this.p_Error = null;
            this.CurrCRUDState = null;
            this.p_Error = CurrCRUDState = null;
            this.lcLayoutCode = null;
            this.lcLayoutCode = null;
            // Resets every state flag to false.
            lLayoutExist = lDeleteClicked = lLoadSaveClicked = lLoadOkClicked = lLoadClicked = gcDelete = gcClose = lLoadSaveClicked = lLoadOkClicked = lLoadClicked = lLayoutExist = lDeleteClicked = false;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            this.DataContext = null;
            // Clearing Content detaches the visual tree from this control.
            this.Content = null;

        }

        #region Init KeyBoard Shortcut
        /// <summary>
        /// Builds the rows of the shortcut help grid that InfoClick shows. Only Add, Edit and
        /// Delete carry a role code in STr4, the same codes CheckRole requests.
        /// </summary>
        private void ShortCutBind()
        {
            var lstCtrl = new System.Collections.Generic.List<tbllds>();
            lstCtrl.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "LETTERLAYOUTADD" });
            lstCtrl.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "LETTERLAYOUTEDIT" });
            lstCtrl.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "LETTERLAYOUTDEL" });
            lstCtrl.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstCtrl.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstCtrl.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(lstCtrl, false);
        }
        #endregion
    }
}

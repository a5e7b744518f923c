/*
 * Connects the static hooks on EvraNex to private handlers, so grid views can save their layout,
 * open the column-header dialog, record operation history and run base actions such as mailing an
 * export. The hooks are only set once a GlobalFactory is constructed. Each history call creates a
 * new addon service client and starts an async call without waiting for its result. An export with
 * a mail address starts an upload. When the upload completes, the handler unsubscribes, may open
 * the email dialog for the table view, and then clears the uploader.
 */
using AppControls;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using FenraTo.Common;
using Model;
using System;
using System.Windows;

namespace FenraTo
{
    public class GlobalFactory
    {
        /// <summary>
        /// Holds only the client created by the most recent history call, because each call
        /// overwrites it.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        public GlobalFactory()
        {
            InitializeEvraNex();
        }

        private void InitializeEvraNex()
        {
            // These are plain assignments to static members, so the handlers of the most recently
            // constructed GlobalFactory replace any earlier ones.
            EvraNex.GetDefualtStream = new Action<EvraNex, string, string>(SaveFunction);
            EvraNex.ShowDialogue = new Action<EvraNex>(ShowDialogue);
            EvraNex.ExcelOptHis = new Action<MenuLevelName, string>(ExcelOptHis);
            EvraNex.ExecuteBaseFunc = new Action<BaseAction, object>(ExecuteBaseFunc);
        }

        /// <summary>
        /// 保存当前报表配置
        /// </summary>
        /// <param name="gridTableView"></param>
        /// <param name="reportCode"></param>
        /// <param name="reportName"></param>
        private void SaveFunction(EvraNex gridTableView, string reportCode, string reportName)
        {
            // The work here is whatever SaveLayout's two-argument constructor does, because the
            // object is not kept afterwards.
            SaveLayout save = new SaveLayout(gridTableView, reportCode);
            save = null;
        }
        

        #region 操作记录
        private void ExcelOptHis(MenuLevelName _MenuLevelName, string Optname)
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // The path joins cmenupath and Optname with no separator, so "Reports/" and "Export"
            // give "Reports/Export".
            mOptionHistory.OptionHistoryAsync(_MenuLevelName.MenuName,
                _MenuLevelName.cmenupath + Optname,
              _MenuLevelName.nAspUniqueid);
            
        }

        

        #endregion
        private void ExecuteBaseFunc(BaseAction vBaseAction, object vParameter)
        {
            switch (vBaseAction)
            {
                case BaseAction.OptHistory:
                    {
                        string[] vOptNames = vParameter as string[];
                        // Needs at least two elements and a non-blank first name. The second
                        // element is passed on even if it is null or blank.
                        if (vOptNames != null && vOptNames.Length > 1 && !string.IsNullOrWhiteSpace(vOptNames[0]))
                        {
                            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                            // Both names are needed; an array without a second name records
                            // nothing.
                            mOptionHistory.OptionHistoryBaseAsync(vOptNames[0], vOptNames[1] );
                        }
                    }
                    break;
                case BaseAction.ExcelOutPut:
                    {
                        // Expects [0] as the table view and [1] as the mail address. A parameter
                        // that is not an object[] does nothing.
                        object[] vOptNames = vParameter as object[];
                        if (vOptNames != null && vOptNames.Length > 0)
                        {
                            // Becomes null if the first element is not an EvraNex. The upload
                            // still starts, but no email dialog opens afterwards.
                            EvraNex vTableView = vOptNames[0] as EvraNex;
                            string vMailTo = string.Empty;
                            // Convert.ToString returns an empty string for null, so a missing or
                            // null address means no upload is started.
                            if (vOptNames.Length > 1) vMailTo = Convert.ToString(vOptNames[1]);
                            if (!string.IsNullOrWhiteSpace(vMailTo))
                            {
                                MyUploader vMyUploader = new MyUploader { IsSendMailonCompleted = true };
                                if (vTableView != null) vMyUploader._TableView = vTableView;
                                vMyUploader.UploadFileCompleted += new MyUploader.UploadFileCompletedHandler(mMyUploader_UploadFileCompleted);
                                vMyUploader.StartFileUpload(vMailTo);
                            }
                        }
                    }
                    break;
                default:
                    break;
            }
        }
        void mMyUploader_UploadFileCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            MyUploader vMyUploader = sender as MyUploader;
            if (vMyUploader != null)
            {
                // Removing with a new delegate instance works because delegates compare equal by
                // target and method.
                vMyUploader.UploadFileCompleted -= new MyUploader.UploadFileCompletedHandler(mMyUploader_UploadFileCompleted);
                // In any state other than Uploaded, no dialog is shown, but the file name is still
                // cleared below.
                if (e.ItemInfo.State == DevExpress.Xpf.Controls.UploadDataState.Uploaded)
                {
                    if (vMyUploader.IsSendMailonCompleted) ShowEmailDialog(vMyUploader._TableView);

                }
                vMyUploader.FileName = null;
                vMyUploader = null;
            }
        }
        /// <summary>
        /// 列头管理窗口弹出
        /// </summary>
        /// <param name="gridTableView"></param>
        private void ShowDialogue(EvraNex gridTableView)
        {
            SaveLayout save = new SaveLayout(gridTableView);
            save.ShowDialog();
        }
        /// <summary>
        /// 打开发送邮件窗口
        /// </summary>
        /// <param name="vTableView"></param>
        private void ShowEmailDialog(EvraNex vTableView)
        {
            // A null view opens no window.
            if (vTableView != null)
            {
                BaseDXWindow vDialog = new BaseDXWindow
                {
                    VerticalAlignment = VerticalAlignment.Center,
                    HorizontalAlignment = HorizontalAlignment.Center,
                    Title = "Send Email"
                };
                // The dialog is passed in with the parameters, presumably so the options control
                // can work with its host window.
                Common.SendEmailOptions vSendEmailOptions = new Common.SendEmailOptions(vTableView._EmailParameter, vDialog)
                {
                    ClientCode = vTableView._EmailParameter.ClientCode
                };
                vDialog.Content = vSendEmailOptions;
                vDialog.ShowDialog();
            }
        }
    }
}

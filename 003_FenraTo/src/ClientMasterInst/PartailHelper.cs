/*
 * Saves client-master form controls to the application's isolated storage and loads them back, one
 * file per FormName in a ClientMaster folder. Each file is named after the enum member.
 * SaveTemplate first asks for more quota, then writes every entry of _OldFormCollection.
 * LoadTemplate checks every FormName, deserializes each file it finds and collects the controls in
 * _UpdatedFormCollection. Writing uses Serialization.Client and reading uses
 * ServerSerialization.Client.
 */
namespace FenraTo.ClientMasterInst
{
    using Serialization;
    using ServerSerialization;
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.IO.IsolatedStorage;
    using System.Windows;
   

    public class PartailHelper
    {
        #region UDT

        /// <summary>
        /// The member name, not its number, becomes the file name: Institutional is stored under
        /// ClientMaster in a file named Institutional.
        /// </summary>
        public enum FormName
        {
            ClientMaster = 0,
            KRAI = 1,
            KRAII = 2,
            KRAIII = 3,
            BankDPDetail = 4,
            BrokerageI = 5,
            BrokerageII = 6,
            BrokerageIII = 7,
            Institutional = 8,
            SMS = 9,
            GroupingDetails = 10,
            OtherDetails = 11,
            Derivatives = 12,
            NomineeDetails = 13,
            BillingDetails = 14,
            RemissierDetails = 15,
            RemissierDetails1 = 16,
            ExtraDetails = 17,
            ReferenceDetails = 18,
            SegmentProduct = 19,
            BrokZoom = 20,
            RemiExchZoom = 21,
            RemiExchZoom1 = 22,
            JointHolder = 23,
            SetupAccount = 24,
            FATCA = 25,
            FATCA1 = 26,
            SHFATCA = 27,
            THFATCA = 28,
            NonIndFatca = 29
        }

        #endregion UDT

        #region Var

        private const string TempDefaultTemplateFolderName = "ClientMaster";

        /// <summary>
        /// Must be filled by the caller before SaveTemplate; nothing here creates it.
        /// </summary>
        public Dictionary<FormName, AppControls.BaseControl> _OldFormCollection = null;
        /// <summary>
        /// Created lazily by AddTemplate and filled only by LoadTemplate; it is never cleared.
        /// </summary>
        public Dictionary<FormName, AppControls.BaseControl> _UpdatedFormCollection = null;

        #endregion Var

        #region Functions

        #region User Functions

        public PartailHelper()
        {
        }

        private void FindTemplate()
        {
            IsolatedStorageFile file = IsolatedStorageFile.GetUserStoreForApplication();
            foreach (var selectItem in _OldFormCollection)
            {
                var selectedPath = System.IO.Path.Combine(TempDefaultTemplateFolderName, Convert.ToString(selectItem.Key));
                if (file.FileExists(selectedPath))
                {
                }
            }
        }

        private void AddTemplate(FormName formName, AppControls.BaseControl baseControl)
        {
            if (_UpdatedFormCollection == null) _UpdatedFormCollection = new Dictionary<FormName, AppControls.BaseControl>();
            // Dictionary.Add throws on a duplicate key, so a second LoadTemplate on the same
            // instance fails on the first form it already holds.
            _UpdatedFormCollection.Add(formName, baseControl);
        }

        public void SaveTemplate()
        {
            IncreaseStorage();
            IsolatedStorageFile file = IsolatedStorageFile.GetUserStoreForApplication();
            if (!file.DirectoryExists(TempDefaultTemplateFolderName))
                file.CreateDirectory(TempDefaultTemplateFolderName);
            // CreateFile overwrites a file of the same name. Forms not in _OldFormCollection keep
            // their older files, and LoadTemplate still picks those up.
            foreach (var selectedTemplate in _OldFormCollection)
            {
                var selectedPath = System.IO.Path.Combine(TempDefaultTemplateFolderName, Convert.ToString(selectedTemplate.Key));
                using (var stream = file.CreateFile(selectedPath))
                {
                    byte[] mData = Serialization.Client.Serialize(selectedTemplate.Value);
                    stream.Write(mData, 0, mData.Length);
                }
            }
        }

        /// <summary>
        /// Any serialization exception is swallowed and null is returned, so callers have to check
        /// for null.
        /// </summary>
        public static byte[] ExeByte<T>(T mData)
        {
            byte[] mSendDataByte = null;
            try
            {
                mSendDataByte = Serialization.Client.Serialize(mData);
            }
            catch (Exception)
            {
            }

            return mSendDataByte;
        }

        public Boolean LoadTemplate()
        {
            IsolatedStorageFile file = IsolatedStorageFile.GetUserStoreForApplication();
            String[] files = file.GetFileNames();
            // Returns false when the folder is missing or no form was collected. It returns true
            // once the collection holds a form, including forms from an earlier call.
            if (!file.DirectoryExists(TempDefaultTemplateFolderName))
                return false;
            foreach (var selectItem in Enum.GetValues(typeof(FormName)))
            {
                var selectedPath = System.IO.Path.Combine(TempDefaultTemplateFolderName, Convert.ToString(selectItem));
                if (file.FileExists(selectedPath))
                {
                    AddTemplate((FormName)selectItem, getObject<AppControls.BaseControl>(selectedPath, file));
                }
            }
            if (_UpdatedFormCollection == null || _UpdatedFormCollection.Count == 0)
                return false;
            return true;
        }

        /// <summary>
        /// Reads the whole file into memory because Deserialize takes a byte array, and the cast to
        /// T throws if the stored object is of another type.
        /// </summary>
        private T getObject<T>(string fullPath, IsolatedStorageFile file)
        {
            using (var inputStream = new IsolatedStorageFileStream(fullPath, FileMode.Open, file))
            {
                using (var tempStream = new MemoryStream())
                {
                    inputStream.CopyTo(tempStream);
                    return (T)ServerSerialization.Client.Deserialize(tempStream.ToArray());
                }
            }
        }

        private void IncreaseStorage()
        {
            try
            {
                using (var file = IsolatedStorageFile.GetUserStoreForApplication())
                {
                    // More quota is requested only when free space is below 50 MB. With a 100 MB
                    // quota and 20 MB free, the request is for 150 MB.
                    long newQuota = 50 * 1024 * 1024; //50 MB Increase
                    long availableFreeSpace = file.AvailableFreeSpace;
                    if (availableFreeSpace < newQuota)
                    {
                        // This will request for an increase, if any to the pc
                        bool granted = file.IncreaseQuotaTo(file.Quota + newQuota);
                    }
                }
            }
            catch (IsolatedStorageException)
            {
                // Isolated storage errors raised while opening the store or raising the quota are
                // reported here, and SaveTemplate then goes on writing.
                MessageBox.Show("not enough storage to save this file.");
            }
        }

        private void DeleteTemplate()
        {
            IsolatedStorageFile file = IsolatedStorageFile.GetUserStoreForApplication();
            // Removes the whole template folder, so LoadTemplate returns false until the next
            // SaveTemplate.
            if (file.DirectoryExists(TempDefaultTemplateFolderName))
                file.DeleteDirectory(TempDefaultTemplateFolderName);
        }

        #endregion User Functions

        #endregion Functions
    }
}

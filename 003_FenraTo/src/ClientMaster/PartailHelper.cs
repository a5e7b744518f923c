/*
 * Saves and reloads per-form control objects in the user's isolated storage, one file per FormName
 * under a fixed folder. SaveTemplate first tries to grow the quota, then writes each entry of
 * _OldFormCollection to a file named after its key. LoadTemplate reads every file whose name
 * matches a FormName into _UpdatedFormCollection. Both collections are public and start null, so
 * callers fill _OldFormCollection before saving and read loaded objects from
 * _UpdatedFormCollection.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AppControls;
using System.IO.IsolatedStorage;
using System.Windows;
using System.IO;
namespace FenraTo.ClientMaster
{
    public class PartailHelper
    {
        /// <summary>
        /// Each member name, converted to a string, is also a file name inside the template folder.
        /// Renaming a member therefore leaves its earlier saved file unread by LoadTemplate.
        /// </summary>
        public enum FormName
        {
            ClientMaster,
            KRAI,
            KRAII,
            KRAIII,
            BankDPDetail,
            BrokerageI,
            BrokerageII,
            BrokerageIII,
            Institutional,
            SMS,
            GroupingDetails,
            OtherDetails,
            Derivatives,
            NomineeDetails,
            BillingDetails,
            RemissierDetails,
            RemissierDetails1,
            ExtraDetails,
            ReferenceDetails,
            SegmentProduct,
            BrokZoom,
            RemiExchZoom,
            RemiExchZoom1 ,
            JointHolder,
            SetupAccount,
            FATCA,
            FATCA1,
            SHFATCA,
            THFATCA, 
            NonIndFatca
        };
        public Dictionary<FormName, BaseControl> _OldFormCollection = null;
        public Dictionary<FormName, BaseControl> _UpdatedFormCollection = null;
        public PartailHelper()
        {
          
        }
        const string TempDefaultTemplateFolderName = "ClientMaster";
        private void FindTemplate()
        {
            var file = IsolatedStorageFile.GetUserStoreForApplication();
            foreach (var itemDic in _OldFormCollection)
            {
                string isolatedStoragePath = bllBase.PathCombine(TempDefaultTemplateFolderName, Convert.ToString(itemDic.Key));
                if (file.FileExists(isolatedStoragePath))
                {
                }
            }
        }
        /// <summary>
        /// Creates the collection on first use. Dictionary.Add throws ArgumentException for a key
        /// already present, so loading the same form twice into one collection fails.
        /// </summary>
        private void AddTemplate(FormName formName, BaseControl baseControl)
        {
            if (_UpdatedFormCollection == null)
                _UpdatedFormCollection = new Dictionary<FormName, BaseControl>();
            _UpdatedFormCollection.Add(formName, baseControl);
        }
        public void SaveTemplate()
        {
            IncreaseStorage();
            var file = IsolatedStorageFile.GetUserStoreForApplication();
            //check whether file folder exist or not if not present create 
            if (!file.DirectoryExists(TempDefaultTemplateFolderName))
                file.CreateDirectory(TempDefaultTemplateFolderName);
            // Iterating a null _OldFormCollection throws NullReferenceException, so it must be
            // assigned first. CreateFile replaces any existing file of that name, so each save
            // overwrites the last one.
            foreach (var itemDic in _OldFormCollection)
            {
                string isolatedStoragePath = Path.Combine(TempDefaultTemplateFolderName, Convert.ToString(itemDic.Key));
                //create or overriding file
                using (var isolatedStream = file.CreateFile(isolatedStoragePath))
                {
                    byte[] result = Serialization.Client.Serialize(itemDic.Value);
                    isolatedStream.Write(result, 0, result.Length);
                }
            }
        }
        /// <summary>
        /// Returns the serialized bytes, or null when Serialize throws, because the exception is
        /// caught and discarded; callers must check for null.
        /// </summary>
        public static byte[] ExeByte<T>(T mData)
        {
            byte[] mResult = null;
            try
            {
                mResult = Serialization.Client.Serialize(mData);
            }
            catch(Exception ex)
            {

            }
            return mResult;
        }
        public bool LoadTemplate()
        {
            var file = IsolatedStorageFile.GetUserStoreForApplication();
            var isolatedStorageFolder = file.GetFileNames();
            if (!file.DirectoryExists(TempDefaultTemplateFolderName))
                return false;
            // Walks the FormName values rather than the folder's contents, so unrelated files are
            // ignored and a missing file simply leaves that form out.
            foreach (FormName formName in Enum.GetValues(typeof(FormName)))
            {
                string isolatedStoragePath = Path.Combine(TempDefaultTemplateFolderName, Convert.ToString(formName));
                if (file.FileExists(isolatedStoragePath))
                    AddTemplate(formName, getObject<BaseControl>(isolatedStoragePath, file));
            }
            // Returns true if the collection holds at least one entry, which may include entries
            // from an earlier call.
            if (_UpdatedFormCollection == null || _UpdatedFormCollection.Count == 0)
                return false;
            return true;
        }
        /// <summary>
        /// Copies the whole file into memory and deserializes the byte array. The cast to T throws
        /// InvalidCastException if the stored object is not a T.
        /// </summary>
        private T getObject<T>(string fullPath, IsolatedStorageFile file)
        {
            using (var stream = new IsolatedStorageFileStream(fullPath, FileMode.Open, file))
            {
                using (var memoryStream = new MemoryStream())
                {
                    stream.CopyTo(memoryStream);
                    return (T)ServerSerialization.Client.Deserialize(memoryStream.ToArray());
                }
            }
        }
        /// <summary>
        /// increase isolated storage if storage is not available to save file
        /// </summary>
        private void IncreaseStorage()
        {
            try
            {
                using (var file = IsolatedStorageFile.GetUserStoreForApplication())
                {
                    // 50 * 1024 * 1024 is 52,428,800 bytes. When free space is below that, the
                    // quota grows by the same amount; for example, a 10 MB quota with 2 MB free
                    // becomes 60 MB.
                    long minSize = 50 * 1024 * 1024;//50MB
                    var available = file.AvailableFreeSpace;
                    if (available < minSize)
                    {
                        bool result = file.IncreaseQuotaTo(file.Quota + minSize);
                    }
                }
            }
            catch (IsolatedStorageException)
            {
                // The exception is shown as a message and not rethrown, so SaveTemplate goes on to
                // write the files.
                MessageBox.Show("not enough storage to save this file.");
            }
        }
        /// <summary>
        /// delete isolated saved file.
        /// </summary>
        private void DeleteTemplate()
        {
            var file = IsolatedStorageFile.GetUserStoreForApplication();
            if (file.DirectoryExists(TempDefaultTemplateFolderName))
                file.DeleteDirectory(TempDefaultTemplateFolderName);
        }
    }
}

/*
 * Trigger action fired from a button inside a grid row that builds a sample file's name and format
 * from the row's data type and asks the add-on service for that sample. It finds the hosting
 * screen by walking up from the clicked button to an EvraNex and taking its base control; that
 * screen's title or menu name changes some names. When the name or format cannot be built, a
 * message names the screen; when no screen is found, nothing is requested or shown.
 */
namespace FenraTo
{
    using System;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Interactivity;
    using AppControls;
    using FenraTo.AddonProxy;
    using Model;

    public class SampleFileViewAction : TriggerAction<UIElement>
    {
        
        #region "Properties"
        /// <summary>
        /// The metadata default is the boxed value false, not null, so with no binding Invoke still
        /// runs and lands in the default case.
        /// </summary>
        public static readonly DependencyProperty DataRowInfoProperty = DependencyProperty.Register("DataRowInfo", typeof(object), typeof(SampleFileViewAction), new PropertyMetadata(false));
        public object DataRowInfo
        {
            get { return GetValue(DataRowInfoProperty); }
            set { SetValue(DataRowInfoProperty, value); }
        }
        #endregion

        #region "Actions"
        protected override void Invoke(object parameter)
        {
            string tcFileType = string.Empty, tcFileName = string.Empty, tcSuffix = string.Empty;
            BaseControl bFormName = null;

            if (DataRowInfo != null)
            {
                // The trigger parameter must be RoutedEventArgs; only a Button as original source
                // lets the hosting screen be found.
                Button b = ((RoutedEventArgs)parameter).OriginalSource as Button;

                if (b != null)
                {
                    EvraNex dataGrid = ControlFinder.FindParent<EvraNex>(b);
                    if (dataGrid != null)
                        bFormName = dataGrid.GetBaseControl();
                }

                // Matched on the short type name, so any class with one of these names takes that
                // branch.
                switch (DataRowInfo.GetType().Name)
                {

                    case "ClientUpdationRequestSC":
                        tcFileName = ((ClientUpdationRequestSC)DataRowInfo).cSampleFile.Trim();
                        tcFileType = ((ClientUpdationRequestSC)DataRowInfo).cInternalFileFormat.Trim();
                        break;
                    case "BankRecoImportSC":
                        // E.g. CBANKNAME " ABC " gives "BankReco-ABC".
                        tcFileName = "BankReco-" + ((BankRecoImportSC)DataRowInfo).CBANKNAME.Trim();
                        tcFileType = ((BankRecoImportSC)DataRowInfo).FileType.Trim();
                        break;
                    case "ModSettleExchMast":
                        tcSuffix = "AutoTrade-";
                        // bFormName is used without a null check here and in the ExchSpanMarginSC
                        // case, so these row types need a button inside an EvraNex.
                        if (bFormName.Title == "Omnesys Trade File")
                            tcSuffix = "OmnysesTrade-";

                        // E.g. CEXCHANGE "X1" gives "AutoTrade-X1", or "OmnysesTrade-X1" when the
                        // screen title matches.
                        tcFileName = tcSuffix + ((ModSettleExchMast)DataRowInfo).CEXCHANGE.Trim();
                        // A blank CFILETYPE leaves the type empty, which later shows the "File
                        // Type ... is not defined" message.
                        if(!string.IsNullOrWhiteSpace(((ModSettleExchMast)DataRowInfo).CFILETYPE))
                            tcFileType = ((ModSettleExchMast)DataRowInfo).CFILETYPE.Trim();
                        break;
                    case "ModClMktBkpTyp":
                        tcFileName = "MarketRate-" + ((ModClMktBkpTyp)DataRowInfo).CEXCHANGE.Trim() + "-" + ((ModClMktBkpTyp)DataRowInfo).CBOOKTYPE.Trim();
                        tcFileType = string.IsNullOrWhiteSpace(((ModClMktBkpTyp)DataRowInfo).CFILETYPE) ? "" : ((ModClMktBkpTyp)DataRowInfo).CFILETYPE.Trim();
                        break;
                    case "UnMarkBankReconData":
                        tcFileName = "BankResponse-" + ((UnMarkBankReconData)DataRowInfo).OPERATION.Trim();
                        tcFileType = string.IsNullOrWhiteSpace(((UnMarkBankReconData)DataRowInfo).CFILETYPE) ? "" : ((UnMarkBankReconData)DataRowInfo).CFILETYPE.Trim();
                        break;
                    case "ExchSpanMarginSC":
                        // For the four listed menu names the name stays empty, so the "File Name
                        // ... is not defined" message is shown instead.
                        if (bFormName._MenuName != "brImpindfile2341" && bFormName._MenuName != "brImpindfile2442" && bFormName._MenuName != "brImpindfile2538" && bFormName._MenuName != "brImpindfile2539")
                        {
                            tcFileName = "ImpExSpMar-" + ((ExchSpanMarginSC)DataRowInfo).EXCHCODE.Trim() + "-" + ((ExchSpanMarginSC)DataRowInfo).GROUPNAME.Trim();
                            tcFileType = !string.IsNullOrWhiteSpace(((ExchSpanMarginSC)DataRowInfo).cCurrentCol) ? ((ExchSpanMarginSC)DataRowInfo).cCurrentCol.Trim() : "";
                        }
                        break;
                    // The name also stays empty here, so with a screen found the user gets this
                    // message and then the "File Name" one.
                    default:
                        if (bFormName != null)
                            MessageHelper.Show("File Type Deatils of " + bFormName.Title + " is not defined.");
                        break;
                }

                // Name is checked before type, so only the first missing value is reported.
                if (bFormName != null)
                {
                    if (string.IsNullOrWhiteSpace(tcFileName))
                        MessageHelper.Show("File Name of " + bFormName.Title + " is not defined.");
                    else if (string.IsNullOrWhiteSpace(tcFileType))
                        MessageHelper.Show("File Type of " + bFormName.Title + " is not defined.");
                    else
                        GetSampleFile(tcFileName, tcFileType, bFormName);
                }

            } 
        }

        private void GetSampleFile(string vFileName, string vFileFormat, BaseControl vParentPage)
        {
            if (!string.IsNullOrWhiteSpace(vFileName) && !string.IsNullOrWhiteSpace(vFileFormat) && vParentPage != null)
            {
                // The loading flag is set on the hosting screen, and the screen is passed as the
                // call's user state.
                vParentPage.IsLoading = true;

                // A new client is created for every request.
                AddonServiceClient oProxy = ServiceFactory.CreateAddonServiceClient();
                oProxy.getSampleFilesAsync(vFileName, vFileFormat, vParentPage, null);

            }
        }
        #endregion
    }
}

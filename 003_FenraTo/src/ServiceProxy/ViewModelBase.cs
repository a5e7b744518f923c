namespace FenraTo.ServiceProxy
{
    using FenraTo.ServiceProxy;
    using System;
    using System.Collections.Generic;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Runtime.Serialization;
    using System.ServiceModel;
    using System.ServiceModel.Channels;
    using System.Threading;
    using System.Windows;
    using System.Windows.Threading;

    [Serializable, DebuggerStepThrough, GeneratedCode("System.Runtime.Serialization", "4.0.0.0"), DataContract(Name="BindableBase", Namespace="http://schemas.datacontract.org/2004/07/DevExpress.Mvvm"), KnownType(typeof(ViewModelBase)), KnownType(typeof(Model.ModelBase<Model.DeliveryContract>)), KnownType(typeof(Model.DeliveryContract)), KnownType(typeof(Model.ModelBase<Model.MailClientParameter>)), KnownType(typeof(Model.MailClientParameter)), KnownType(typeof(Model.ModelBase<Model.MailContent>)), KnownType(typeof(Model.MailContent)), KnownType(typeof(Model.ModelBase<Model.DomicileCountryLookup>)), KnownType(typeof(Model.DomicileCountryLookup))]
    public class BindableBase : IExtensibleDataObject, INotifyPropertyChanged
    {
        [NonSerialized]
        private ExtensionDataObject extensionDataField;
        private PropertyChangedEventHandler propertyChangedHandler;

        protected void RaisePropertyChanged(string propertyName)
        {
            PropertyChangedEventHandler propertyChanged = this.propertyChangedHandler;
            if (!ReferenceEquals(propertyChanged, null))
            {
                propertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
        }

        [Browsable(false)]
        public ExtensionDataObject ExtensionData
        {
            get
            {
                return this.extensionDataField;
            }
            set
            {
                this.extensionDataField = value;
            }
        }

        public event PropertyChangedEventHandler PropertyChanged
        {
            add
            {
                PropertyChangedEventHandler handler2;
                PropertyChangedEventHandler propertyChanged = this.propertyChangedHandler;
                do
                {
                    handler2 = propertyChanged;
                    PropertyChangedEventHandler handler3 = (PropertyChangedEventHandler)Delegate.Combine(handler2, value);
                    propertyChanged = Interlocked.CompareExchange<PropertyChangedEventHandler>(ref this.propertyChangedHandler, handler3, handler2);
                }
                while (!ReferenceEquals(propertyChanged, handler2));
            }
            remove
            {
                PropertyChangedEventHandler handler2;
                PropertyChangedEventHandler propertyChanged = this.propertyChangedHandler;
                do
                {
                    handler2 = propertyChanged;
                    PropertyChangedEventHandler handler3 = (PropertyChangedEventHandler)Delegate.Remove(handler2, value);
                    propertyChanged = Interlocked.CompareExchange<PropertyChangedEventHandler>(ref this.propertyChangedHandler, handler3, handler2);
                }
                while (!ReferenceEquals(propertyChanged, handler2));
            }
        }
    }

    [Serializable, DebuggerStepThrough, GeneratedCode("System.Runtime.Serialization", "4.0.0.0"), DataContract(Name="ViewModelBase", Namespace="http://schemas.datacontract.org/2004/07/DevExpress.Mvvm"), KnownType(typeof(Model.ModelBase<Model.DeliveryContract>)), KnownType(typeof(Model.DeliveryContract)), KnownType(typeof(Model.ModelBase<Model.MailClientParameter>)), KnownType(typeof(Model.MailClientParameter)), KnownType(typeof(Model.ModelBase<Model.MailContent>)), KnownType(typeof(Model.MailContent)), KnownType(typeof(Model.ModelBase<Model.DomicileCountryLookup>)), KnownType(typeof(Model.DomicileCountryLookup))]
    public class ViewModelBase : BindableBase
    {
    }

    [GeneratedCode("System.ServiceModel", "4.0.0.0"), DebuggerStepThrough]
    public class GetCountryCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        public GetCountryCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public Model.clsZipFile Result
        {
            get
            {
                base.RaiseExceptionIfNecessary();
                return (Model.clsZipFile)this.results[0];
            }
        }
    }

    [GeneratedCode("System.ServiceModel", "4.0.0.0"), DebuggerStepThrough]
    public class getManualReportCLientDataCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        public getManualReportCLientDataCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public List<Model.ManualReport> Result
        {
            get
            {
                base.RaiseExceptionIfNecessary();
                return (List<Model.ManualReport>)this.results[0];
            }
        }
    }

    [GeneratedCode("System.ServiceModel", "4.0.0.0"), DebuggerStepThrough]
    public class getClientDetailCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        public getClientDetailCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public string DatPath
        {
            get
            {
                base.RaiseExceptionIfNecessary();
                return (string)this.results[0];
            }
        }

        public List<Model.ClientDetail> Result
        {
            get
            {
                base.RaiseExceptionIfNecessary();
                return (List<Model.ClientDetail>)this.results[1];
            }
        }
    }

    [GeneratedCode("System.ServiceModel", "4.0.0.0"), DebuggerStepThrough]
    public class generateReportCompletedEventArgs : AsyncCompletedEventArgs
    {
        private object[] results;

        public generateReportCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public List<string> Result
        {
            get
            {
                base.RaiseExceptionIfNecessary();
                return (List<string>)this.results[0];
            }
        }
    }
}

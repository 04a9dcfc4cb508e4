#pragma warning disable 1591

namespace BudgetService {
    using System;
    using System.Web.Services;
    using System.Diagnostics;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;
    using System.ComponentModel;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1532.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="SOAPEndPoint", Namespace="http://tempuri.org/")]
    public class BudgetServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        private System.Threading.SendOrPostCallback GetBudgetConfigOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetCompanyBudgetConfigOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetBudgetHeaderOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetBudgetBalanceMultipleOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetBudgetBalanceSingleOperationCompleted;
        
        private System.Threading.SendOrPostCallback ConsumeBudgetSingleOperationCompleted;
        
        private System.Threading.SendOrPostCallback ConsumeBudgetMultipleOperationCompleted;
        
        private GetBudgetConfigCompletedEventHandler getBudgetConfigCompleted;
        
        private GetCompanyBudgetConfigCompletedEventHandler getCompanyBudgetConfigCompleted;
        
        private GetBudgetHeaderCompletedEventHandler getBudgetHeaderCompleted;
        
        private GetBudgetBalanceMultipleCompletedEventHandler getBudgetBalanceMultipleCompleted;
        
        private GetBudgetBalanceSingleCompletedEventHandler getBudgetBalanceSingleCompleted;
        
        private ConsumeBudgetSingleCompletedEventHandler consumeBudgetSingleCompleted;
        
        private ConsumeBudgetMultipleCompletedEventHandler consumeBudgetMultipleCompleted;
        
        /// <remarks/>
        public BudgetServices() {
            string urlSetting = System.Configuration.ConfigurationManager.AppSettings["BudgetService.BudgetServices"];
            if ((urlSetting != null)) {
                this.Url = urlSetting;
            }
            else {
                this.Url = "http://localhost:61318/BudgetServices.svc/soap";
            }
        }
        
        /// <remarks/>
        public event GetBudgetConfigCompletedEventHandler GetBudgetConfigCompleted {
            add {
                GetBudgetConfigCompletedEventHandler current = getBudgetConfigCompleted;
                GetBudgetConfigCompletedEventHandler original;
                do {
                    original = current;
                    GetBudgetConfigCompletedEventHandler updated = ((GetBudgetConfigCompletedEventHandler)(System.Delegate.Combine(original, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref getBudgetConfigCompleted, updated, original);
                }
                while ((current != original));
            }
            remove {
                GetBudgetConfigCompletedEventHandler current = getBudgetConfigCompleted;
                GetBudgetConfigCompletedEventHandler original;
                do {
                    original = current;
                    GetBudgetConfigCompletedEventHandler updated = ((GetBudgetConfigCompletedEventHandler)(System.Delegate.Remove(original, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref getBudgetConfigCompleted, updated, original);
                }
                while ((current != original));
            }
        }
        
        /// <remarks/>
        public event GetCompanyBudgetConfigCompletedEventHandler GetCompanyBudgetConfigCompleted {
            add {
                GetCompanyBudgetConfigCompletedEventHandler current = getCompanyBudgetConfigCompleted;
                GetCompanyBudgetConfigCompletedEventHandler original;
                do {
                    original = current;
                    GetCompanyBudgetConfigCompletedEventHandler updated = ((GetCompanyBudgetConfigCompletedEventHandler)(System.Delegate.Combine(original, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref getCompanyBudgetConfigCompleted, updated, original);
                }
                while ((current != original));
            }
            remove {
                GetCompanyBudgetConfigCompletedEventHandler current = getCompanyBudgetConfigCompleted;
                GetCompanyBudgetConfigCompletedEventHandler original;
                do {
                    original = current;
                    GetCompanyBudgetConfigCompletedEventHandler updated = ((GetCompanyBudgetConfigCompletedEventHandler)(System.Delegate.Remove(original, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref getCompanyBudgetConfigCompleted, updated, original);
                }
                while ((current != original));
            }
        }
        
        /// <remarks/>
        public event GetBudgetHeaderCompletedEventHandler GetBudgetHeaderCompleted {
            add {
                GetBudgetHeaderCompletedEventHandler current = getBudgetHeaderCompleted;
                GetBudgetHeaderCompletedEventHandler original;
                do {
                    original = current;
                    GetBudgetHeaderCompletedEventHandler updated = ((GetBudgetHeaderCompletedEventHandler)(System.Delegate.Combine(original, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref getBudgetHeaderCompleted, updated, original);
                }
                while ((current != original));
            }
            remove {
                GetBudgetHeaderCompletedEventHandler current = getBudgetHeaderCompleted;
                GetBudgetHeaderCompletedEventHandler original;
                do {
                    original = current;
                    GetBudgetHeaderCompletedEventHandler updated = ((GetBudgetHeaderCompletedEventHandler)(System.Delegate.Remove(original, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref getBudgetHeaderCompleted, updated, original);
                }
                while ((current != original));
            }
        }
        
        /// <remarks/>
        public event GetBudgetBalanceMultipleCompletedEventHandler GetBudgetBalanceMultipleCompleted {
            add {
                GetBudgetBalanceMultipleCompletedEventHandler current = getBudgetBalanceMultipleCompleted;
                GetBudgetBalanceMultipleCompletedEventHandler original;
                do {
                    original = current;
                    GetBudgetBalanceMultipleCompletedEventHandler updated = ((GetBudgetBalanceMultipleCompletedEventHandler)(System.Delegate.Combine(original, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref getBudgetBalanceMultipleCompleted, updated, original);
                }
                while ((current != original));
            }
            remove {
                GetBudgetBalanceMultipleCompletedEventHandler current = getBudgetBalanceMultipleCompleted;
                GetBudgetBalanceMultipleCompletedEventHandler original;
                do {
                    original = current;
                    GetBudgetBalanceMultipleCompletedEventHandler updated = ((GetBudgetBalanceMultipleCompletedEventHandler)(System.Delegate.Remove(original, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref getBudgetBalanceMultipleCompleted, updated, original);
                }
                while ((current != original));
            }
        }
        
        /// <remarks/>
        public event GetBudgetBalanceSingleCompletedEventHandler GetBudgetBalanceSingleCompleted {
            add {
                GetBudgetBalanceSingleCompletedEventHandler current = getBudgetBalanceSingleCompleted;
                GetBudgetBalanceSingleCompletedEventHandler original;
                do {
                    original = current;
                    GetBudgetBalanceSingleCompletedEventHandler updated = ((GetBudgetBalanceSingleCompletedEventHandler)(System.Delegate.Combine(original, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref getBudgetBalanceSingleCompleted, updated, original);
                }
                while ((current != original));
            }
            remove {
                GetBudgetBalanceSingleCompletedEventHandler current = getBudgetBalanceSingleCompleted;
                GetBudgetBalanceSingleCompletedEventHandler original;
                do {
                    original = current;
                    GetBudgetBalanceSingleCompletedEventHandler updated = ((GetBudgetBalanceSingleCompletedEventHandler)(System.Delegate.Remove(original, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref getBudgetBalanceSingleCompleted, updated, original);
                }
                while ((current != original));
            }
        }
        
        /// <remarks/>
        public event ConsumeBudgetSingleCompletedEventHandler ConsumeBudgetSingleCompleted {
            add {
                ConsumeBudgetSingleCompletedEventHandler current = consumeBudgetSingleCompleted;
                ConsumeBudgetSingleCompletedEventHandler original;
                do {
                    original = current;
                    ConsumeBudgetSingleCompletedEventHandler updated = ((ConsumeBudgetSingleCompletedEventHandler)(System.Delegate.Combine(original, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref consumeBudgetSingleCompleted, updated, original);
                }
                while ((current != original));
            }
            remove {
                ConsumeBudgetSingleCompletedEventHandler current = consumeBudgetSingleCompleted;
                ConsumeBudgetSingleCompletedEventHandler original;
                do {
                    original = current;
                    ConsumeBudgetSingleCompletedEventHandler updated = ((ConsumeBudgetSingleCompletedEventHandler)(System.Delegate.Remove(original, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref consumeBudgetSingleCompleted, updated, original);
                }
                while ((current != original));
            }
        }
        
        /// <remarks/>
        public event ConsumeBudgetMultipleCompletedEventHandler ConsumeBudgetMultipleCompleted {
            add {
                ConsumeBudgetMultipleCompletedEventHandler current = consumeBudgetMultipleCompleted;
                ConsumeBudgetMultipleCompletedEventHandler original;
                do {
                    original = current;
                    ConsumeBudgetMultipleCompletedEventHandler updated = ((ConsumeBudgetMultipleCompletedEventHandler)(System.Delegate.Combine(original, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref consumeBudgetMultipleCompleted, updated, original);
                }
                while ((current != original));
            }
            remove {
                ConsumeBudgetMultipleCompletedEventHandler current = consumeBudgetMultipleCompleted;
                ConsumeBudgetMultipleCompletedEventHandler original;
                do {
                    original = current;
                    ConsumeBudgetMultipleCompletedEventHandler updated = ((ConsumeBudgetMultipleCompletedEventHandler)(System.Delegate.Remove(original, value)));
                    current = System.Threading.Interlocked.CompareExchange(ref consumeBudgetMultipleCompleted, updated, original);
                }
                while ((current != original));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IBudgetServices/GetBudgetConfig", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public BudgetLockResponse GetBudgetConfig(int ProjNo, [System.Xml.Serialization.XmlIgnoreAttribute()] bool ProjNoSpecified) {
            object[] results = this.Invoke("GetBudgetConfig", new object[] {
                        ProjNo,
                        ProjNoSpecified});
            return ((BudgetLockResponse)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetBudgetConfig(int ProjNo, bool ProjNoSpecified, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetBudgetConfig", new object[] {
                        ProjNo,
                        ProjNoSpecified}, callback, asyncState);
        }
        
        /// <remarks/>
        public BudgetLockResponse EndGetBudgetConfig(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((BudgetLockResponse)(results[0]));
        }
        
        /// <remarks/>
        public void GetBudgetConfigAsync(int ProjNo, bool ProjNoSpecified) {
            this.GetBudgetConfigAsync(ProjNo, ProjNoSpecified, null);
        }
        
        /// <remarks/>
        public void GetBudgetConfigAsync(int ProjNo, bool ProjNoSpecified, object userState) {
            if ((this.GetBudgetConfigOperationCompleted == null)) {
                this.GetBudgetConfigOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetBudgetConfigOperationCompleted);
            }
            this.InvokeAsync("GetBudgetConfig", new object[] {
                        ProjNo,
                        ProjNoSpecified}, this.GetBudgetConfigOperationCompleted, userState);
        }
        
        private void OnGetBudgetConfigOperationCompleted(object arg) {
            if ((this.getBudgetConfigCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getBudgetConfigCompleted(this, new GetBudgetConfigCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IBudgetServices/GetCompanyBudgetConfig", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public BudgetLockResponse GetCompanyBudgetConfig(int Company_No, [System.Xml.Serialization.XmlIgnoreAttribute()] bool Company_NoSpecified) {
            object[] results = this.Invoke("GetCompanyBudgetConfig", new object[] {
                        Company_No,
                        Company_NoSpecified});
            return ((BudgetLockResponse)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetCompanyBudgetConfig(int Company_No, bool Company_NoSpecified, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetCompanyBudgetConfig", new object[] {
                        Company_No,
                        Company_NoSpecified}, callback, asyncState);
        }
        
        /// <remarks/>
        public BudgetLockResponse EndGetCompanyBudgetConfig(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((BudgetLockResponse)(results[0]));
        }
        
        /// <remarks/>
        public void GetCompanyBudgetConfigAsync(int Company_No, bool Company_NoSpecified) {
            this.GetCompanyBudgetConfigAsync(Company_No, Company_NoSpecified, null);
        }
        
        /// <remarks/>
        public void GetCompanyBudgetConfigAsync(int Company_No, bool Company_NoSpecified, object userState) {
            if ((this.GetCompanyBudgetConfigOperationCompleted == null)) {
                this.GetCompanyBudgetConfigOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetCompanyBudgetConfigOperationCompleted);
            }
            this.InvokeAsync("GetCompanyBudgetConfig", new object[] {
                        Company_No,
                        Company_NoSpecified}, this.GetCompanyBudgetConfigOperationCompleted, userState);
        }
        
        private void OnGetCompanyBudgetConfigOperationCompleted(object arg) {
            if ((this.getCompanyBudgetConfigCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getCompanyBudgetConfigCompleted(this, new GetCompanyBudgetConfigCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IBudgetServices/GetBudgetHeader", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public BudgetHeaderResponse GetBudgetHeader(int ProjNo, [System.Xml.Serialization.XmlIgnoreAttribute()] bool ProjNoSpecified, int TaskNo, [System.Xml.Serialization.XmlIgnoreAttribute()] bool TaskNoSpecified) {
            object[] results = this.Invoke("GetBudgetHeader", new object[] {
                        ProjNo,
                        ProjNoSpecified,
                        TaskNo,
                        TaskNoSpecified});
            return ((BudgetHeaderResponse)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetBudgetHeader(int ProjNo, bool ProjNoSpecified, int TaskNo, bool TaskNoSpecified, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetBudgetHeader", new object[] {
                        ProjNo,
                        ProjNoSpecified,
                        TaskNo,
                        TaskNoSpecified}, callback, asyncState);
        }
        
        /// <remarks/>
        public BudgetHeaderResponse EndGetBudgetHeader(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((BudgetHeaderResponse)(results[0]));
        }
        
        /// <remarks/>
        public void GetBudgetHeaderAsync(int ProjNo, bool ProjNoSpecified, int TaskNo, bool TaskNoSpecified) {
            this.GetBudgetHeaderAsync(ProjNo, ProjNoSpecified, TaskNo, TaskNoSpecified, null);
        }
        
        /// <remarks/>
        public void GetBudgetHeaderAsync(int ProjNo, bool ProjNoSpecified, int TaskNo, bool TaskNoSpecified, object userState) {
            if ((this.GetBudgetHeaderOperationCompleted == null)) {
                this.GetBudgetHeaderOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetBudgetHeaderOperationCompleted);
            }
            this.InvokeAsync("GetBudgetHeader", new object[] {
                        ProjNo,
                        ProjNoSpecified,
                        TaskNo,
                        TaskNoSpecified}, this.GetBudgetHeaderOperationCompleted, userState);
        }
        
        private void OnGetBudgetHeaderOperationCompleted(object arg) {
            if ((this.getBudgetHeaderCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getBudgetHeaderCompleted(this, new GetBudgetHeaderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IBudgetServices/GetBudgetBalanceMultiple", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public BudgetBalanceResponse GetBudgetBalanceMultiple([System.Xml.Serialization.XmlElementAttribute(IsNullable=true)] string BudgetHeadId) {
            object[] results = this.Invoke("GetBudgetBalanceMultiple", new object[] {
                        BudgetHeadId});
            return ((BudgetBalanceResponse)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetBudgetBalanceMultiple(string BudgetHeadId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetBudgetBalanceMultiple", new object[] {
                        BudgetHeadId}, callback, asyncState);
        }
        
        /// <remarks/>
        public BudgetBalanceResponse EndGetBudgetBalanceMultiple(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((BudgetBalanceResponse)(results[0]));
        }
        
        /// <remarks/>
        public void GetBudgetBalanceMultipleAsync(string BudgetHeadId) {
            this.GetBudgetBalanceMultipleAsync(BudgetHeadId, null);
        }
        
        /// <remarks/>
        public void GetBudgetBalanceMultipleAsync(string BudgetHeadId, object userState) {
            if ((this.GetBudgetBalanceMultipleOperationCompleted == null)) {
                this.GetBudgetBalanceMultipleOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetBudgetBalanceMultipleOperationCompleted);
            }
            this.InvokeAsync("GetBudgetBalanceMultiple", new object[] {
                        BudgetHeadId}, this.GetBudgetBalanceMultipleOperationCompleted, userState);
        }
        
        private void OnGetBudgetBalanceMultipleOperationCompleted(object arg) {
            if ((this.getBudgetBalanceMultipleCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getBudgetBalanceMultipleCompleted(this, new GetBudgetBalanceMultipleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IBudgetServices/GetBudgetBalanceSingle", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public BalanceBudgetEntity GetBudgetBalanceSingle(int BudgetHeadId, [System.Xml.Serialization.XmlIgnoreAttribute()] bool BudgetHeadIdSpecified) {
            object[] results = this.Invoke("GetBudgetBalanceSingle", new object[] {
                        BudgetHeadId,
                        BudgetHeadIdSpecified});
            return ((BalanceBudgetEntity)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetBudgetBalanceSingle(int BudgetHeadId, bool BudgetHeadIdSpecified, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetBudgetBalanceSingle", new object[] {
                        BudgetHeadId,
                        BudgetHeadIdSpecified}, callback, asyncState);
        }
        
        /// <remarks/>
        public BalanceBudgetEntity EndGetBudgetBalanceSingle(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((BalanceBudgetEntity)(results[0]));
        }
        
        /// <remarks/>
        public void GetBudgetBalanceSingleAsync(int BudgetHeadId, bool BudgetHeadIdSpecified) {
            this.GetBudgetBalanceSingleAsync(BudgetHeadId, BudgetHeadIdSpecified, null);
        }
        
        /// <remarks/>
        public void GetBudgetBalanceSingleAsync(int BudgetHeadId, bool BudgetHeadIdSpecified, object userState) {
            if ((this.GetBudgetBalanceSingleOperationCompleted == null)) {
                this.GetBudgetBalanceSingleOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetBudgetBalanceSingleOperationCompleted);
            }
            this.InvokeAsync("GetBudgetBalanceSingle", new object[] {
                        BudgetHeadId,
                        BudgetHeadIdSpecified}, this.GetBudgetBalanceSingleOperationCompleted, userState);
        }
        
        private void OnGetBudgetBalanceSingleOperationCompleted(object arg) {
            if ((this.getBudgetBalanceSingleCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getBudgetBalanceSingleCompleted(this, new GetBudgetBalanceSingleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IBudgetServices/ConsumeBudgetSingle", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public BaseResponse ConsumeBudgetSingle([System.Xml.Serialization.XmlElementAttribute(IsNullable=true)] BudgetConsumeRecovery BudgetConsumeRecovery) {
            object[] results = this.Invoke("ConsumeBudgetSingle", new object[] {
                        BudgetConsumeRecovery});
            return ((BaseResponse)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginConsumeBudgetSingle(BudgetConsumeRecovery BudgetConsumeRecovery, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("ConsumeBudgetSingle", new object[] {
                        BudgetConsumeRecovery}, callback, asyncState);
        }
        
        /// <remarks/>
        public BaseResponse EndConsumeBudgetSingle(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((BaseResponse)(results[0]));
        }
        
        /// <remarks/>
        public void ConsumeBudgetSingleAsync(BudgetConsumeRecovery BudgetConsumeRecovery) {
            this.ConsumeBudgetSingleAsync(BudgetConsumeRecovery, null);
        }
        
        /// <remarks/>
        public void ConsumeBudgetSingleAsync(BudgetConsumeRecovery BudgetConsumeRecovery, object userState) {
            if ((this.ConsumeBudgetSingleOperationCompleted == null)) {
                this.ConsumeBudgetSingleOperationCompleted = new System.Threading.SendOrPostCallback(this.OnConsumeBudgetSingleOperationCompleted);
            }
            this.InvokeAsync("ConsumeBudgetSingle", new object[] {
                        BudgetConsumeRecovery}, this.ConsumeBudgetSingleOperationCompleted, userState);
        }
        
        private void OnConsumeBudgetSingleOperationCompleted(object arg) {
            if ((this.consumeBudgetSingleCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.consumeBudgetSingleCompleted(this, new ConsumeBudgetSingleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IBudgetServices/ConsumeBudgetMultiple", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public BaseResponse ConsumeBudgetMultiple([System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] [System.Xml.Serialization.XmlArrayItemAttribute(Namespace="http://schemas.datacontract.org/2004/07/HighriseEntity.BudgetManagement")] BudgetConsumeRecovery[] _BudgetConsumeRecovery) {
            object[] results = this.Invoke("ConsumeBudgetMultiple", new object[] {
                        _BudgetConsumeRecovery});
            return ((BaseResponse)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginConsumeBudgetMultiple(BudgetConsumeRecovery[] _BudgetConsumeRecovery, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("ConsumeBudgetMultiple", new object[] {
                        _BudgetConsumeRecovery}, callback, asyncState);
        }
        
        /// <remarks/>
        public BaseResponse EndConsumeBudgetMultiple(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((BaseResponse)(results[0]));
        }
        
        /// <remarks/>
        public void ConsumeBudgetMultipleAsync(BudgetConsumeRecovery[] _BudgetConsumeRecovery) {
            this.ConsumeBudgetMultipleAsync(_BudgetConsumeRecovery, null);
        }
        
        /// <remarks/>
        public void ConsumeBudgetMultipleAsync(BudgetConsumeRecovery[] _BudgetConsumeRecovery, object userState) {
            if ((this.ConsumeBudgetMultipleOperationCompleted == null)) {
                this.ConsumeBudgetMultipleOperationCompleted = new System.Threading.SendOrPostCallback(this.OnConsumeBudgetMultipleOperationCompleted);
            }
            this.InvokeAsync("ConsumeBudgetMultiple", new object[] {
                        _BudgetConsumeRecovery}, this.ConsumeBudgetMultipleOperationCompleted, userState);
        }
        
        private void OnConsumeBudgetMultipleOperationCompleted(object arg) {
            if ((this.consumeBudgetMultipleCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.consumeBudgetMultipleCompleted(this, new ConsumeBudgetMultipleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        public new void CancelAsync(object userState) {
            base.CancelAsync(userState);
        }
    }

    /// <remarks/>
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BudgetBalanceResponse))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BudgetLockResponse))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BudgetHeaderResponse))]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1532.0")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://schemas.datacontract.org/2004/07/HighriseResponse")]
    public class BaseResponse {
        
        private string clientMessageField;
        
        private string dataField;
        
        private bool isSuccessField;
        
        private bool isSuccessFieldSpecified;
        
        private int totalRecordCountField;
        
        private bool totalRecordCountFieldSpecified;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public string ClientMessage {
            get {
                return this.clientMessageField;
            }
            set {
                this.clientMessageField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public string Data {
            get {
                return this.dataField;
            }
            set {
                this.dataField = value;
            }
        }
        
        /// <remarks/>
        public bool IsSuccess {
            get {
                return this.isSuccessField;
            }
            set {
                this.isSuccessField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool IsSuccessSpecified {
            get {
                return this.isSuccessFieldSpecified;
            }
            set {
                this.isSuccessFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public int TotalRecordCount {
            get {
                return this.totalRecordCountField;
            }
            set {
                this.totalRecordCountField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool TotalRecordCountSpecified {
            get {
                return this.totalRecordCountFieldSpecified;
            }
            set {
                this.totalRecordCountFieldSpecified = value;
            }
        }
    }
    
    /// <remarks/>
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1532.0")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://schemas.datacontract.org/2004/07/HighriseResponse")]
    public class BudgetLockResponse : BaseResponse {
        
        private int use_BudgetLockField;
        
        private bool use_BudgetLockFieldSpecified;
        
        /// <remarks/>
        public int Use_BudgetLock {
            get {
                return this.use_BudgetLockField;
            }
            set {
                this.use_BudgetLockField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool Use_BudgetLockSpecified {
            get {
                return this.use_BudgetLockFieldSpecified;
            }
            set {
                this.use_BudgetLockFieldSpecified = value;
            }
        }
    }
    
    /// <remarks/>
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1532.0")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://schemas.datacontract.org/2004/07/HighriseResponse")]
    public class BudgetHeaderResponse : BaseResponse {
    }
    
    /// <remarks/>
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1532.0")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://schemas.datacontract.org/2004/07/HighriseResponse")]
    public class BudgetBalanceResponse : BaseResponse {
        
        private BalanceBudgetEntity[] lstBalanceBudgetField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Namespace="http://schemas.datacontract.org/2004/07/HighriseEntity.BudgetManagement")]
        public BalanceBudgetEntity[] lstBalanceBudget {
            get {
                return this.lstBalanceBudgetField;
            }
            set {
                this.lstBalanceBudgetField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1532.0")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://schemas.datacontract.org/2004/07/HighriseEntity.BudgetManagement")]
    public class BalanceBudgetEntity {
        
        private string clientMessageField;
        
        private bool isSuccessField;
        
        private bool isSuccessFieldSpecified;
        
        private decimal release_Balance_BudgetField;
        
        private bool release_Balance_BudgetFieldSpecified;
        
        private System.DateTime validTill_DateField;
        
        private bool validTill_DateFieldSpecified;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public string ClientMessage {
            get {
                return this.clientMessageField;
            }
            set {
                this.clientMessageField = value;
            }
        }
        
        /// <remarks/>
        public bool IsSuccess {
            get {
                return this.isSuccessField;
            }
            set {
                this.isSuccessField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool IsSuccessSpecified {
            get {
                return this.isSuccessFieldSpecified;
            }
            set {
                this.isSuccessFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public decimal Release_Balance_Budget {
            get {
                return this.release_Balance_BudgetField;
            }
            set {
                this.release_Balance_BudgetField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool Release_Balance_BudgetSpecified {
            get {
                return this.release_Balance_BudgetFieldSpecified;
            }
            set {
                this.release_Balance_BudgetFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public System.DateTime ValidTill_Date {
            get {
                return this.validTill_DateField;
            }
            set {
                this.validTill_DateField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool ValidTill_DateSpecified {
            get {
                return this.validTill_DateFieldSpecified;
            }
            set {
                this.validTill_DateFieldSpecified = value;
            }
        }
    }
    
    /// <remarks/>
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1532.0")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://schemas.datacontract.org/2004/07/HighriseEntity.BudgetManagement")]
    public class BudgetConsumeRecovery {
        
        private decimal amountField;
        
        private bool amountFieldSpecified;
        
        private string compNameField;
        
        private int ref_IdField;
        
        private bool ref_IdFieldSpecified;
        
        private int ref_TypeField;
        
        private bool ref_TypeFieldSpecified;
        
        private string remarkField;
        
        private int taskNoField;
        
        private bool taskNoFieldSpecified;
        
        private string userNameField;
        
        private int wB_IdField;
        
        private bool wB_IdFieldSpecified;
        
        /// <remarks/>
        public decimal Amount {
            get {
                return this.amountField;
            }
            set {
                this.amountField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool AmountSpecified {
            get {
                return this.amountFieldSpecified;
            }
            set {
                this.amountFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public string CompName {
            get {
                return this.compNameField;
            }
            set {
                this.compNameField = value;
            }
        }
        
        /// <remarks/>
        public int Ref_Id {
            get {
                return this.ref_IdField;
            }
            set {
                this.ref_IdField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool Ref_IdSpecified {
            get {
                return this.ref_IdFieldSpecified;
            }
            set {
                this.ref_IdFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public int Ref_Type {
            get {
                return this.ref_TypeField;
            }
            set {
                this.ref_TypeField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool Ref_TypeSpecified {
            get {
                return this.ref_TypeFieldSpecified;
            }
            set {
                this.ref_TypeFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public string Remark {
            get {
                return this.remarkField;
            }
            set {
                this.remarkField = value;
            }
        }
        
        /// <remarks/>
        public int TaskNo {
            get {
                return this.taskNoField;
            }
            set {
                this.taskNoField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool TaskNoSpecified {
            get {
                return this.taskNoFieldSpecified;
            }
            set {
                this.taskNoFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(IsNullable=true)]
        public string UserName {
            get {
                return this.userNameField;
            }
            set {
                this.userNameField = value;
            }
        }
        
        /// <remarks/>
        public int WB_Id {
            get {
                return this.wB_IdField;
            }
            set {
                this.wB_IdField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool WB_IdSpecified {
            get {
                return this.wB_IdFieldSpecified;
            }
            set {
                this.wB_IdFieldSpecified = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1532.0")]
    public delegate void GetBudgetConfigCompletedEventHandler(object sender, GetBudgetConfigCompletedEventArgs e);
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1532.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class GetBudgetConfigCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal GetBudgetConfigCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public BudgetLockResponse Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((BudgetLockResponse)(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1532.0")]
    public delegate void GetCompanyBudgetConfigCompletedEventHandler(object sender, GetCompanyBudgetConfigCompletedEventArgs e);
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1532.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class GetCompanyBudgetConfigCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal GetCompanyBudgetConfigCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public BudgetLockResponse Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((BudgetLockResponse)(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1532.0")]
    public delegate void GetBudgetHeaderCompletedEventHandler(object sender, GetBudgetHeaderCompletedEventArgs e);
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1532.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class GetBudgetHeaderCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal GetBudgetHeaderCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public BudgetHeaderResponse Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((BudgetHeaderResponse)(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1532.0")]
    public delegate void GetBudgetBalanceMultipleCompletedEventHandler(object sender, GetBudgetBalanceMultipleCompletedEventArgs e);
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1532.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class GetBudgetBalanceMultipleCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal GetBudgetBalanceMultipleCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public BudgetBalanceResponse Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((BudgetBalanceResponse)(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1532.0")]
    public delegate void GetBudgetBalanceSingleCompletedEventHandler(object sender, GetBudgetBalanceSingleCompletedEventArgs e);
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1532.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class GetBudgetBalanceSingleCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal GetBudgetBalanceSingleCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public BalanceBudgetEntity Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((BalanceBudgetEntity)(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1532.0")]
    public delegate void ConsumeBudgetSingleCompletedEventHandler(object sender, ConsumeBudgetSingleCompletedEventArgs e);
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1532.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class ConsumeBudgetSingleCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal ConsumeBudgetSingleCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public BaseResponse Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((BaseResponse)(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1532.0")]
    public delegate void ConsumeBudgetMultipleCompletedEventHandler(object sender, ConsumeBudgetMultipleCompletedEventArgs e);
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1532.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class ConsumeBudgetMultipleCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal ConsumeBudgetMultipleCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public BaseResponse Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((BaseResponse)(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    public enum EBudgetLock {
        
        /// <remarks/>
        WorkOrder = 4,
    }
    
    /// <remarks/>
    public static class cBudgetLock {
        
        /// <remarks/>
        public const EBudgetLock WorkOrder = EBudgetLock.WorkOrder;
    }
    
    /// <remarks/>
    public class ProjectBudgetConfig : BudgetLockResponse {
    }
}

#pragma warning restore 1591

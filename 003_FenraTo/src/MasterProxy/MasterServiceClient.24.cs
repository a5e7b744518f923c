namespace FenraTo.MasterProxy {
    using System;
    
    
    public partial class MasterServiceClient : System.ServiceModel.ClientBase<FenraTo.MasterProxy.MasterService>, FenraTo.MasterProxy.MasterService {

        /// <remarks/>
        public event System.EventHandler<getGenOptIICompletedEventArgs> getGenOptIICompleted;

        /// <remarks/>
        public event System.EventHandler<getGenOptIIICompletedEventArgs> getGenOptIIICompleted;

        /// <remarks/>
        public event System.EventHandler<getGenOptIVCompletedEventArgs> getGenOptIVCompleted;

        /// <remarks/>
        public event System.EventHandler<getGenOptVCompletedEventArgs> getGenOptVCompleted;

        /// <remarks/>
        public event System.EventHandler<getGenOptVICompletedEventArgs> getGenOptVICompleted;
        
        /// <summary>
        /// Completion notices for reference details, kept in acoi through the same lock-free
        /// accessors.
        /// </summary>
        public event System.EventHandler<getReferenceDetailsCompletedEventArgs> getReferenceDetailsCompleted {
            add {
                System.EventHandler<getReferenceDetailsCompletedEventArgs> getReferenceDetailsCompleted2;
                System.EventHandler<getReferenceDetailsCompletedEventArgs> getReferenceDetailsCompleted3 = this.acoi;
                do {
                    getReferenceDetailsCompleted2 = getReferenceDetailsCompleted3;
                    var getReferenceDetailsCompleted4 = ((System.EventHandler<getReferenceDetailsCompletedEventArgs>)(System.Delegate.Combine(getReferenceDetailsCompleted2, value)));
                    // Handlers run in the order they were added, since Combine appends to the end
                    // of the list.
                    getReferenceDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acoi, getReferenceDetailsCompleted4, getReferenceDetailsCompleted2);
                } while ((getReferenceDetailsCompleted3 != getReferenceDetailsCompleted2));
            }
            remove {
                System.EventHandler<getReferenceDetailsCompletedEventArgs> getReferenceDetailsCompleted2;
                System.EventHandler<getReferenceDetailsCompletedEventArgs> getReferenceDetailsCompleted3 = this.acoi;
                do {
                    getReferenceDetailsCompleted2 = getReferenceDetailsCompleted3;
                    var getReferenceDetailsCompleted4 = ((System.EventHandler<getReferenceDetailsCompletedEventArgs>)(System.Delegate.Remove(getReferenceDetailsCompleted2, value)));
                    // Only the last matching entry is taken out. The order of the remaining
                    // handlers is kept.
                    getReferenceDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acoi, getReferenceDetailsCompleted4, getReferenceDetailsCompleted2);
                } while ((getReferenceDetailsCompleted3 != getReferenceDetailsCompleted2));
            }
        }
        
        /// <summary>
        /// Search completion notices, kept in acoj through the same accessors.
        /// </summary>
        public event System.EventHandler<getSearchMasterDetailCompletedEventArgs> getSearchMasterDetailCompleted {
            add {
                System.EventHandler<getSearchMasterDetailCompletedEventArgs> getSearchMasterDetailCompleted2;
                System.EventHandler<getSearchMasterDetailCompletedEventArgs> getSearchMasterDetailCompleted3 = this.acoj;
                do {
                    getSearchMasterDetailCompleted2 = getSearchMasterDetailCompleted3;
                    var getSearchMasterDetailCompleted4 = ((System.EventHandler<getSearchMasterDetailCompletedEventArgs>)(System.Delegate.Combine(getSearchMasterDetailCompleted2, value)));
                    // Retries while another thread has replaced acoj since the snapshot.
                    getSearchMasterDetailCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acoj, getSearchMasterDetailCompleted4, getSearchMasterDetailCompleted2);
                } while ((getSearchMasterDetailCompleted3 != getSearchMasterDetailCompleted2));
            }
            remove {
                System.EventHandler<getSearchMasterDetailCompletedEventArgs> getSearchMasterDetailCompleted2;
                System.EventHandler<getSearchMasterDetailCompletedEventArgs> getSearchMasterDetailCompleted3 = this.acoj;
                do {
                    getSearchMasterDetailCompleted2 = getSearchMasterDetailCompleted3;
                    var getSearchMasterDetailCompleted4 = ((System.EventHandler<getSearchMasterDetailCompletedEventArgs>)(System.Delegate.Remove(getSearchMasterDetailCompleted2, value)));
                    // Same retry rule for removal from acoj.
                    getSearchMasterDetailCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acoj, getSearchMasterDetailCompleted4, getSearchMasterDetailCompleted2);
                } while ((getSearchMasterDetailCompleted3 != getSearchMasterDetailCompleted2));
            }
        }
        
        /// <summary>
        /// Client update completion notices, kept in acok.
        /// </summary>
        public event System.EventHandler<ClientMasterUpdateCompletedEventArgs> ClientMasterUpdateCompleted {
            add {
                System.EventHandler<ClientMasterUpdateCompletedEventArgs> ClientMasterUpdateCompleted2;
                System.EventHandler<ClientMasterUpdateCompletedEventArgs> ClientMasterUpdateCompleted3 = this.acok;
                do {
                    ClientMasterUpdateCompleted2 = ClientMasterUpdateCompleted3;
                    var ClientMasterUpdateCompleted4 = ((System.EventHandler<ClientMasterUpdateCompletedEventArgs>)(System.Delegate.Combine(ClientMasterUpdateCompleted2, value)));
                    // A lost race is retried with the returned value, so the handler is added
                    // exactly once per call.
                    ClientMasterUpdateCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acok, ClientMasterUpdateCompleted4, ClientMasterUpdateCompleted2);
                } while ((ClientMasterUpdateCompleted3 != ClientMasterUpdateCompleted2));
            }
            remove {
                System.EventHandler<ClientMasterUpdateCompletedEventArgs> ClientMasterUpdateCompleted2;
                System.EventHandler<ClientMasterUpdateCompletedEventArgs> ClientMasterUpdateCompleted3 = this.acok;
                do {
                    ClientMasterUpdateCompleted2 = ClientMasterUpdateCompleted3;
                    var ClientMasterUpdateCompleted4 = ((System.EventHandler<ClientMasterUpdateCompletedEventArgs>)(System.Delegate.Remove(ClientMasterUpdateCompleted2, value)));
                    // Removal from acok follows the same retry rule.
                    ClientMasterUpdateCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acok, ClientMasterUpdateCompleted4, ClientMasterUpdateCompleted2);
                } while ((ClientMasterUpdateCompleted3 != ClientMasterUpdateCompleted2));
            }
        }
        
        /// <summary>
        /// Backed by acol, with the same combine and retry rules.
        /// </summary>
        public event System.EventHandler<getKRADetailsICompletedEventArgs> getKRADetailsICompleted {
            add {
                System.EventHandler<getKRADetailsICompletedEventArgs> getKRADetailsICompleted2;
                System.EventHandler<getKRADetailsICompletedEventArgs> getKRADetailsICompleted3 = this.acol;
                do {
                    getKRADetailsICompleted2 = getKRADetailsICompleted3;
                    var getKRADetailsICompleted4 = ((System.EventHandler<getKRADetailsICompletedEventArgs>)(System.Delegate.Combine(getKRADetailsICompleted2, value)));
                    // Swap succeeds only against the snapshot of acol.
                    getKRADetailsICompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acol, getKRADetailsICompleted4, getKRADetailsICompleted2);
                } while ((getKRADetailsICompleted3 != getKRADetailsICompleted2));
            }
            remove {
                System.EventHandler<getKRADetailsICompletedEventArgs> getKRADetailsICompleted2;
                System.EventHandler<getKRADetailsICompletedEventArgs> getKRADetailsICompleted3 = this.acol;
                do {
                    getKRADetailsICompleted2 = getKRADetailsICompleted3;
                    var getKRADetailsICompleted4 = ((System.EventHandler<getKRADetailsICompletedEventArgs>)(System.Delegate.Remove(getKRADetailsICompleted2, value)));
                    // Removal from acol leaves duplicates of the handler in place except the last
                    // one.
                    getKRADetailsICompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acol, getKRADetailsICompleted4, getKRADetailsICompleted2);
                } while ((getKRADetailsICompleted3 != getKRADetailsICompleted2));
            }
        }
        
        /// <summary>
        /// Backed by acom through the same lock-free accessors.
        /// </summary>
        public event System.EventHandler<getBrokCodeMasterCompletedEventArgs> getBrokCodeMasterCompleted {
            add {
                System.EventHandler<getBrokCodeMasterCompletedEventArgs> getBrokCodeMasterCompleted2;
                System.EventHandler<getBrokCodeMasterCompletedEventArgs> getBrokCodeMasterCompleted3 = this.acom;
                do {
                    getBrokCodeMasterCompleted2 = getBrokCodeMasterCompleted3;
                    var getBrokCodeMasterCompleted4 = ((System.EventHandler<getBrokCodeMasterCompletedEventArgs>)(System.Delegate.Combine(getBrokCodeMasterCompleted2, value)));
                    // Retries until acom still equals the snapshot.
                    getBrokCodeMasterCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acom, getBrokCodeMasterCompleted4, getBrokCodeMasterCompleted2);
                } while ((getBrokCodeMasterCompleted3 != getBrokCodeMasterCompleted2));
            }
            remove {
                System.EventHandler<getBrokCodeMasterCompletedEventArgs> getBrokCodeMasterCompleted2;
                System.EventHandler<getBrokCodeMasterCompletedEventArgs> getBrokCodeMasterCompleted3 = this.acom;
                do {
                    getBrokCodeMasterCompleted2 = getBrokCodeMasterCompleted3;
                    var getBrokCodeMasterCompleted4 = ((System.EventHandler<getBrokCodeMasterCompletedEventArgs>)(System.Delegate.Remove(getBrokCodeMasterCompleted2, value)));
                    // Same retry rule for removal.
                    getBrokCodeMasterCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acom, getBrokCodeMasterCompleted4, getBrokCodeMasterCompleted2);
                } while ((getBrokCodeMasterCompleted3 != getBrokCodeMasterCompleted2));
            }
        }
        
        /// <summary>
        /// Backed by acon, a separate field from acol, so the two KRA events keep independent
        /// handler lists.
        /// </summary>
        public event System.EventHandler<getKRADetailsIICompletedEventArgs> getKRADetailsIICompleted {
            add {
                System.EventHandler<getKRADetailsIICompletedEventArgs> getKRADetailsIICompleted2;
                System.EventHandler<getKRADetailsIICompletedEventArgs> getKRADetailsIICompleted3 = this.acon;
                do {
                    getKRADetailsIICompleted2 = getKRADetailsIICompleted3;
                    var getKRADetailsIICompleted4 = ((System.EventHandler<getKRADetailsIICompletedEventArgs>)(System.Delegate.Combine(getKRADetailsIICompleted2, value)));
                    // Retries until acon still equals the snapshot.
                    getKRADetailsIICompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acon, getKRADetailsIICompleted4, getKRADetailsIICompleted2);
                } while ((getKRADetailsIICompleted3 != getKRADetailsIICompleted2));
            }
            remove {
                System.EventHandler<getKRADetailsIICompletedEventArgs> getKRADetailsIICompleted2;
                System.EventHandler<getKRADetailsIICompletedEventArgs> getKRADetailsIICompleted3 = this.acon;
                do {
                    getKRADetailsIICompleted2 = getKRADetailsIICompleted3;
                    var getKRADetailsIICompleted4 = ((System.EventHandler<getKRADetailsIICompletedEventArgs>)(System.Delegate.Remove(getKRADetailsIICompleted2, value)));
                    // Same retry rule for removal.
                    getKRADetailsIICompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acon, getKRADetailsIICompleted4, getKRADetailsIICompleted2);
                } while ((getKRADetailsIICompleted3 != getKRADetailsIICompleted2));
            }
        }
        
        /// <summary>
        /// Bank and depository completion notices, kept in acoo.
        /// </summary>
        public event System.EventHandler<getBankandDpDetailsCompletedEventArgs> getBankandDpDetailsCompleted {
            add {
                System.EventHandler<getBankandDpDetailsCompletedEventArgs> getBankandDpDetailsCompleted2;
                System.EventHandler<getBankandDpDetailsCompletedEventArgs> getBankandDpDetailsCompleted3 = this.acoo;
                do {
                    getBankandDpDetailsCompleted2 = getBankandDpDetailsCompleted3;
                    var getBankandDpDetailsCompleted4 = ((System.EventHandler<getBankandDpDetailsCompletedEventArgs>)(System.Delegate.Combine(getBankandDpDetailsCompleted2, value)));
                    // Retries until acoo still equals the snapshot.
                    getBankandDpDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acoo, getBankandDpDetailsCompleted4, getBankandDpDetailsCompleted2);
                } while ((getBankandDpDetailsCompleted3 != getBankandDpDetailsCompleted2));
            }
            remove {
                System.EventHandler<getBankandDpDetailsCompletedEventArgs> getBankandDpDetailsCompleted2;
                System.EventHandler<getBankandDpDetailsCompletedEventArgs> getBankandDpDetailsCompleted3 = this.acoo;
                do {
                    getBankandDpDetailsCompleted2 = getBankandDpDetailsCompleted3;
                    var getBankandDpDetailsCompleted4 = ((System.EventHandler<getBankandDpDetailsCompletedEventArgs>)(System.Delegate.Remove(getBankandDpDetailsCompleted2, value)));
                    // Same retry rule for removal.
                    getBankandDpDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acoo, getBankandDpDetailsCompleted4, getBankandDpDetailsCompleted2);
                } while ((getBankandDpDetailsCompleted3 != getBankandDpDetailsCompleted2));
            }
        }
        
        /// <summary>
        /// Institution parameter completion notices, kept in acop.
        /// </summary>
        public event System.EventHandler<getInstitutionParameterDetailsCompletedEventArgs> getInstitutionParameterDetailsCompleted {
            add {
                System.EventHandler<getInstitutionParameterDetailsCompletedEventArgs> getInstitutionParameterDetailsCompleted2;
                System.EventHandler<getInstitutionParameterDetailsCompletedEventArgs> getInstitutionParameterDetailsCompleted3 = this.acop;
                do {
                    getInstitutionParameterDetailsCompleted2 = getInstitutionParameterDetailsCompleted3;
                    var getInstitutionParameterDetailsCompleted4 = ((System.EventHandler<getInstitutionParameterDetailsCompletedEventArgs>)(System.Delegate.Combine(getInstitutionParameterDetailsCompleted2, value)));
                    // Retries until acop still equals the snapshot.
                    getInstitutionParameterDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acop, getInstitutionParameterDetailsCompleted4, getInstitutionParameterDetailsCompleted2);
                } while ((getInstitutionParameterDetailsCompleted3 != getInstitutionParameterDetailsCompleted2));
            }
            remove {
                System.EventHandler<getInstitutionParameterDetailsCompletedEventArgs> getInstitutionParameterDetailsCompleted2;
                System.EventHandler<getInstitutionParameterDetailsCompletedEventArgs> getInstitutionParameterDetailsCompleted3 = this.acop;
                do {
                    getInstitutionParameterDetailsCompleted2 = getInstitutionParameterDetailsCompleted3;
                    var getInstitutionParameterDetailsCompleted4 = ((System.EventHandler<getInstitutionParameterDetailsCompletedEventArgs>)(System.Delegate.Remove(getInstitutionParameterDetailsCompleted2, value)));
                    // Same retry rule for removal.
                    getInstitutionParameterDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acop, getInstitutionParameterDetailsCompleted4, getInstitutionParameterDetailsCompleted2);
                } while ((getInstitutionParameterDetailsCompleted3 != getInstitutionParameterDetailsCompleted2));
            }
        }
        
        /// <summary>
        /// Minor completion notices, kept in acoq.
        /// </summary>
        public event System.EventHandler<getMinorCompletedEventArgs> getMinorCompleted {
            add {
                System.EventHandler<getMinorCompletedEventArgs> getMinorCompleted2;
                System.EventHandler<getMinorCompletedEventArgs> getMinorCompleted3 = this.acoq;
                do {
                    getMinorCompleted2 = getMinorCompleted3;
                    var getMinorCompleted4 = ((System.EventHandler<getMinorCompletedEventArgs>)(System.Delegate.Combine(getMinorCompleted2, value)));
                    // Retries until acoq still equals the snapshot.
                    getMinorCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acoq, getMinorCompleted4, getMinorCompleted2);
                } while ((getMinorCompleted3 != getMinorCompleted2));
            }
            remove {
                System.EventHandler<getMinorCompletedEventArgs> getMinorCompleted2;
                System.EventHandler<getMinorCompletedEventArgs> getMinorCompleted3 = this.acoq;
                do {
                    getMinorCompleted2 = getMinorCompleted3;
                    var getMinorCompleted4 = ((System.EventHandler<getMinorCompletedEventArgs>)(System.Delegate.Remove(getMinorCompleted2, value)));
                    // Same retry rule for removal.
                    getMinorCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acoq, getMinorCompleted4, getMinorCompleted2);
                } while ((getMinorCompleted3 != getMinorCompleted2));
            }
        }
        
        /// <summary>
        /// Backed by acor. The three brokerage events use separate fields acor, acos and acot and
        /// do not share handlers.
        /// </summary>
        public event System.EventHandler<getBrokerageIDetailsCompletedEventArgs> getBrokerageIDetailsCompleted {
            add {
                System.EventHandler<getBrokerageIDetailsCompletedEventArgs> getBrokerageIDetailsCompleted2;
                System.EventHandler<getBrokerageIDetailsCompletedEventArgs> getBrokerageIDetailsCompleted3 = this.acor;
                do {
                    getBrokerageIDetailsCompleted2 = getBrokerageIDetailsCompleted3;
                    var getBrokerageIDetailsCompleted4 = ((System.EventHandler<getBrokerageIDetailsCompletedEventArgs>)(System.Delegate.Combine(getBrokerageIDetailsCompleted2, value)));
                    // Retries until acor still equals the snapshot.
                    getBrokerageIDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acor, getBrokerageIDetailsCompleted4, getBrokerageIDetailsCompleted2);
                } while ((getBrokerageIDetailsCompleted3 != getBrokerageIDetailsCompleted2));
            }
            remove {
                System.EventHandler<getBrokerageIDetailsCompletedEventArgs> getBrokerageIDetailsCompleted2;
                System.EventHandler<getBrokerageIDetailsCompletedEventArgs> getBrokerageIDetailsCompleted3 = this.acor;
                do {
                    getBrokerageIDetailsCompleted2 = getBrokerageIDetailsCompleted3;
                    var getBrokerageIDetailsCompleted4 = ((System.EventHandler<getBrokerageIDetailsCompletedEventArgs>)(System.Delegate.Remove(getBrokerageIDetailsCompleted2, value)));
                    // Same retry rule for removal.
                    getBrokerageIDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acor, getBrokerageIDetailsCompleted4, getBrokerageIDetailsCompleted2);
                } while ((getBrokerageIDetailsCompleted3 != getBrokerageIDetailsCompleted2));
            }
        }
        
        /// <summary>
        /// Backed by acos, with the same accessors.
        /// </summary>
        public event System.EventHandler<getBrokerageIIDetailsCompletedEventArgs> getBrokerageIIDetailsCompleted {
            add {
                System.EventHandler<getBrokerageIIDetailsCompletedEventArgs> getBrokerageIIDetailsCompleted2;
                System.EventHandler<getBrokerageIIDetailsCompletedEventArgs> getBrokerageIIDetailsCompleted3 = this.acos;
                do {
                    getBrokerageIIDetailsCompleted2 = getBrokerageIIDetailsCompleted3;
                    var getBrokerageIIDetailsCompleted4 = ((System.EventHandler<getBrokerageIIDetailsCompletedEventArgs>)(System.Delegate.Combine(getBrokerageIIDetailsCompleted2, value)));
                    // Retries until acos still equals the snapshot.
                    getBrokerageIIDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acos, getBrokerageIIDetailsCompleted4, getBrokerageIIDetailsCompleted2);
                } while ((getBrokerageIIDetailsCompleted3 != getBrokerageIIDetailsCompleted2));
            }
            remove {
                System.EventHandler<getBrokerageIIDetailsCompletedEventArgs> getBrokerageIIDetailsCompleted2;
                System.EventHandler<getBrokerageIIDetailsCompletedEventArgs> getBrokerageIIDetailsCompleted3 = this.acos;
                do {
                    getBrokerageIIDetailsCompleted2 = getBrokerageIIDetailsCompleted3;
                    var getBrokerageIIDetailsCompleted4 = ((System.EventHandler<getBrokerageIIDetailsCompletedEventArgs>)(System.Delegate.Remove(getBrokerageIIDetailsCompleted2, value)));
                    // Same retry rule for removal.
                    getBrokerageIIDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acos, getBrokerageIIDetailsCompleted4, getBrokerageIIDetailsCompleted2);
                } while ((getBrokerageIIDetailsCompleted3 != getBrokerageIIDetailsCompleted2));
            }
        }
        
        /// <summary>
        /// Backed by acot, with the same accessors.
        /// </summary>
        public event System.EventHandler<getBrokerageIIIDetailsCompletedEventArgs> getBrokerageIIIDetailsCompleted {
            add {
                System.EventHandler<getBrokerageIIIDetailsCompletedEventArgs> getBrokerageIIIDetailsCompleted2;
                System.EventHandler<getBrokerageIIIDetailsCompletedEventArgs> getBrokerageIIIDetailsCompleted3 = this.acot;
                do {
                    getBrokerageIIIDetailsCompleted2 = getBrokerageIIIDetailsCompleted3;
                    var getBrokerageIIIDetailsCompleted4 = ((System.EventHandler<getBrokerageIIIDetailsCompletedEventArgs>)(System.Delegate.Combine(getBrokerageIIIDetailsCompleted2, value)));
                    // Retries until acot still equals the snapshot.
                    getBrokerageIIIDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acot, getBrokerageIIIDetailsCompleted4, getBrokerageIIIDetailsCompleted2);
                } while ((getBrokerageIIIDetailsCompleted3 != getBrokerageIIIDetailsCompleted2));
            }
            remove {
                System.EventHandler<getBrokerageIIIDetailsCompletedEventArgs> getBrokerageIIIDetailsCompleted2;
                System.EventHandler<getBrokerageIIIDetailsCompletedEventArgs> getBrokerageIIIDetailsCompleted3 = this.acot;
                do {
                    getBrokerageIIIDetailsCompleted2 = getBrokerageIIIDetailsCompleted3;
                    var getBrokerageIIIDetailsCompleted4 = ((System.EventHandler<getBrokerageIIIDetailsCompletedEventArgs>)(System.Delegate.Remove(getBrokerageIIIDetailsCompleted2, value)));
                    // Same retry rule for removal.
                    getBrokerageIIIDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acot, getBrokerageIIIDetailsCompleted4, getBrokerageIIIDetailsCompleted2);
                } while ((getBrokerageIIIDetailsCompleted3 != getBrokerageIIIDetailsCompleted2));
            }
        }
        
        /// <summary>
        /// SMS completion notices, kept in acou.
        /// </summary>
        public event System.EventHandler<getSmsUserDefineDetailsCompletedEventArgs> getSmsUserDefineDetailsCompleted {
            add {
                System.EventHandler<getSmsUserDefineDetailsCompletedEventArgs> getSmsUserDefineDetailsCompleted2;
                System.EventHandler<getSmsUserDefineDetailsCompletedEventArgs> getSmsUserDefineDetailsCompleted3 = this.acou;
                do {
                    getSmsUserDefineDetailsCompleted2 = getSmsUserDefineDetailsCompleted3;
                    var getSmsUserDefineDetailsCompleted4 = ((System.EventHandler<getSmsUserDefineDetailsCompletedEventArgs>)(System.Delegate.Combine(getSmsUserDefineDetailsCompleted2, value)));
                    // Retries until acou still equals the snapshot.
                    getSmsUserDefineDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acou, getSmsUserDefineDetailsCompleted4, getSmsUserDefineDetailsCompleted2);
                } while ((getSmsUserDefineDetailsCompleted3 != getSmsUserDefineDetailsCompleted2));
            }
            remove {
                System.EventHandler<getSmsUserDefineDetailsCompletedEventArgs> getSmsUserDefineDetailsCompleted2;
                System.EventHandler<getSmsUserDefineDetailsCompletedEventArgs> getSmsUserDefineDetailsCompleted3 = this.acou;
                do {
                    getSmsUserDefineDetailsCompleted2 = getSmsUserDefineDetailsCompleted3;
                    var getSmsUserDefineDetailsCompleted4 = ((System.EventHandler<getSmsUserDefineDetailsCompletedEventArgs>)(System.Delegate.Remove(getSmsUserDefineDetailsCompleted2, value)));
                    // Same retry rule for removal.
                    getSmsUserDefineDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acou, getSmsUserDefineDetailsCompleted4, getSmsUserDefineDetailsCompleted2);
                } while ((getSmsUserDefineDetailsCompleted3 != getSmsUserDefineDetailsCompleted2));
            }
        }
        
        /// <summary>
        /// Kept in acov, with the same accessors.
        /// </summary>
        public event System.EventHandler<getOtherDetailsCompletedEventArgs> getOtherDetailsCompleted {
            add {
                System.EventHandler<getOtherDetailsCompletedEventArgs> getOtherDetailsCompleted2;
                System.EventHandler<getOtherDetailsCompletedEventArgs> getOtherDetailsCompleted3 = this.acov;
                do {
                    getOtherDetailsCompleted2 = getOtherDetailsCompleted3;
                    var getOtherDetailsCompleted4 = ((System.EventHandler<getOtherDetailsCompletedEventArgs>)(System.Delegate.Combine(getOtherDetailsCompleted2, value)));
                    // Retries until acov still equals the snapshot.
                    getOtherDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acov, getOtherDetailsCompleted4, getOtherDetailsCompleted2);
                } while ((getOtherDetailsCompleted3 != getOtherDetailsCompleted2));
            }
            remove {
                System.EventHandler<getOtherDetailsCompletedEventArgs> getOtherDetailsCompleted2;
                System.EventHandler<getOtherDetailsCompletedEventArgs> getOtherDetailsCompleted3 = this.acov;
                do {
                    getOtherDetailsCompleted2 = getOtherDetailsCompleted3;
                    var getOtherDetailsCompleted4 = ((System.EventHandler<getOtherDetailsCompletedEventArgs>)(System.Delegate.Remove(getOtherDetailsCompleted2, value)));
                    // Same retry rule for removal.
                    getOtherDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acov, getOtherDetailsCompleted4, getOtherDetailsCompleted2);
                } while ((getOtherDetailsCompleted3 != getOtherDetailsCompleted2));
            }
        }
        
        /// <summary>
        /// Billing completion notices, kept in acow.
        /// </summary>
        public event System.EventHandler<getBillingDetailsCompletedEventArgs> getBillingDetailsCompleted {
            add {
                System.EventHandler<getBillingDetailsCompletedEventArgs> getBillingDetailsCompleted2;
                System.EventHandler<getBillingDetailsCompletedEventArgs> getBillingDetailsCompleted3 = this.acow;
                do {
                    getBillingDetailsCompleted2 = getBillingDetailsCompleted3;
                    var getBillingDetailsCompleted4 = ((System.EventHandler<getBillingDetailsCompletedEventArgs>)(System.Delegate.Combine(getBillingDetailsCompleted2, value)));
                    // Retries until acow still equals the snapshot.
                    getBillingDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acow, getBillingDetailsCompleted4, getBillingDetailsCompleted2);
                } while ((getBillingDetailsCompleted3 != getBillingDetailsCompleted2));
            }
            remove {
                System.EventHandler<getBillingDetailsCompletedEventArgs> getBillingDetailsCompleted2;
                System.EventHandler<getBillingDetailsCompletedEventArgs> getBillingDetailsCompleted3 = this.acow;
                do {
                    getBillingDetailsCompleted2 = getBillingDetailsCompleted3;
                    var getBillingDetailsCompleted4 = ((System.EventHandler<getBillingDetailsCompletedEventArgs>)(System.Delegate.Remove(getBillingDetailsCompleted2, value)));
                    // Same retry rule for removal.
                    getBillingDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acow, getBillingDetailsCompleted4, getBillingDetailsCompleted2);
                } while ((getBillingDetailsCompleted3 != getBillingDetailsCompleted2));
            }
        }
        
        /// <summary>
        /// Kept in acox, with the same accessors.
        /// </summary>
        public event System.EventHandler<getRemissierDetailsCompletedEventArgs> getRemissierDetailsCompleted {
            add {
                System.EventHandler<getRemissierDetailsCompletedEventArgs> getRemissierDetailsCompleted2;
                System.EventHandler<getRemissierDetailsCompletedEventArgs> getRemissierDetailsCompleted3 = this.acox;
                do {
                    getRemissierDetailsCompleted2 = getRemissierDetailsCompleted3;
                    var getRemissierDetailsCompleted4 = ((System.EventHandler<getRemissierDetailsCompletedEventArgs>)(System.Delegate.Combine(getRemissierDetailsCompleted2, value)));
                    // Retries until acox still equals the snapshot.
                    getRemissierDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acox, getRemissierDetailsCompleted4, getRemissierDetailsCompleted2);
                } while ((getRemissierDetailsCompleted3 != getRemissierDetailsCompleted2));
            }
            remove {
                System.EventHandler<getRemissierDetailsCompletedEventArgs> getRemissierDetailsCompleted2;
                System.EventHandler<getRemissierDetailsCompletedEventArgs> getRemissierDetailsCompleted3 = this.acox;
                do {
                    getRemissierDetailsCompleted2 = getRemissierDetailsCompleted3;
                    var getRemissierDetailsCompleted4 = ((System.EventHandler<getRemissierDetailsCompletedEventArgs>)(System.Delegate.Remove(getRemissierDetailsCompleted2, value)));
                    // Same retry rule for removal.
                    getRemissierDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acox, getRemissierDetailsCompleted4, getRemissierDetailsCompleted2);
                } while ((getRemissierDetailsCompleted3 != getRemissierDetailsCompleted2));
            }
        }
        
        /// <summary>
        /// Extra details completion notices, kept in acoy.
        /// </summary>
        public event System.EventHandler<getExtraDetailsCompletedEventArgs> getExtraDetailsCompleted {
            add {
                System.EventHandler<getExtraDetailsCompletedEventArgs> getExtraDetailsCompleted2;
                System.EventHandler<getExtraDetailsCompletedEventArgs> getExtraDetailsCompleted3 = this.acoy;
                do {
                    getExtraDetailsCompleted2 = getExtraDetailsCompleted3;
                    var getExtraDetailsCompleted4 = ((System.EventHandler<getExtraDetailsCompletedEventArgs>)(System.Delegate.Combine(getExtraDetailsCompleted2, value)));
                    // Retries until acoy still equals the snapshot.
                    getExtraDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acoy, getExtraDetailsCompleted4, getExtraDetailsCompleted2);
                } while ((getExtraDetailsCompleted3 != getExtraDetailsCompleted2));
            }
            remove {
                System.EventHandler<getExtraDetailsCompletedEventArgs> getExtraDetailsCompleted2;
                System.EventHandler<getExtraDetailsCompletedEventArgs> getExtraDetailsCompleted3 = this.acoy;
                do {
                    getExtraDetailsCompleted2 = getExtraDetailsCompleted3;
                    var getExtraDetailsCompleted4 = ((System.EventHandler<getExtraDetailsCompletedEventArgs>)(System.Delegate.Remove(getExtraDetailsCompleted2, value)));
                    // Same retry rule for removal.
                    getExtraDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acoy, getExtraDetailsCompleted4, getExtraDetailsCompleted2);
                } while ((getExtraDetailsCompleted3 != getExtraDetailsCompleted2));
            }
        }
        
        /// <summary>
        /// Segment and product completion notices, kept in acoz.
        /// </summary>
        public event System.EventHandler<getSegmentProductDetailsCompletedEventArgs> getSegmentProductDetailsCompleted {
            add {
                System.EventHandler<getSegmentProductDetailsCompletedEventArgs> getSegmentProductDetailsCompleted2;
                System.EventHandler<getSegmentProductDetailsCompletedEventArgs> getSegmentProductDetailsCompleted3 = this.acoz;
                do {
                    getSegmentProductDetailsCompleted2 = getSegmentProductDetailsCompleted3;
                    var getSegmentProductDetailsCompleted4 = ((System.EventHandler<getSegmentProductDetailsCompletedEventArgs>)(System.Delegate.Combine(getSegmentProductDetailsCompleted2, value)));
                    // Retries until acoz still equals the snapshot.
                    getSegmentProductDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acoz, getSegmentProductDetailsCompleted4, getSegmentProductDetailsCompleted2);
                } while ((getSegmentProductDetailsCompleted3 != getSegmentProductDetailsCompleted2));
            }
            remove {
                System.EventHandler<getSegmentProductDetailsCompletedEventArgs> getSegmentProductDetailsCompleted2;
                System.EventHandler<getSegmentProductDetailsCompletedEventArgs> getSegmentProductDetailsCompleted3 = this.acoz;
                do {
                    getSegmentProductDetailsCompleted2 = getSegmentProductDetailsCompleted3;
                    var getSegmentProductDetailsCompleted4 = ((System.EventHandler<getSegmentProductDetailsCompletedEventArgs>)(System.Delegate.Remove(getSegmentProductDetailsCompleted2, value)));
                    // Same retry rule for removal. A null result means no handlers remain.
                    getSegmentProductDetailsCompleted3 = System.Threading.Interlocked.CompareExchange(ref this.acoz, getSegmentProductDetailsCompleted4, getSegmentProductDetailsCompleted2);
                } while ((getSegmentProductDetailsCompleted3 != getSegmentProductDetailsCompleted2));
            }
        }
    }
}

namespace FenraTo.DayToDayProxy {
    using System;
    
    
    public partial class DayToDayServiceClient : System.ServiceModel.ClientBase<FenraTo.DayToDayProxy.DayToDayService>, FenraTo.DayToDayProxy.DayToDayService {
        public event System.EventHandler<FenraTo.DayToDayProxy.getExchangeOfDateCompletedEventArgs> getExchangeOfDateCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.getExchangeOfDateCompletedEventArgs> inValue44 = this.getExchangeOfDateCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.getExchangeOfDateCompletedEventArgs> outValue44;
                do {
                    outValue44 = inValue44;
                    System.EventHandler<FenraTo.DayToDayProxy.getExchangeOfDateCompletedEventArgs> value44 = ((System.EventHandler<FenraTo.DayToDayProxy.getExchangeOfDateCompletedEventArgs>) (System.Delegate.Combine(outValue44, value)));
                    inValue44 = System.Threading.Interlocked.CompareExchange(ref this.getExchangeOfDateCompletedField, value44, outValue44);
                } while ((inValue44 != outValue44));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.getExchangeOfDateCompletedEventArgs> inValue45 = this.getExchangeOfDateCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.getExchangeOfDateCompletedEventArgs> outValue45;
                do {
                    outValue45 = inValue45;
                    System.EventHandler<FenraTo.DayToDayProxy.getExchangeOfDateCompletedEventArgs> value45 = ((System.EventHandler<FenraTo.DayToDayProxy.getExchangeOfDateCompletedEventArgs>) (System.Delegate.Remove(outValue45, value)));
                    inValue45 = System.Threading.Interlocked.CompareExchange(ref this.getExchangeOfDateCompletedField, value45, outValue45);
                } while ((inValue45 != outValue45));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.getDPDetAndFirmNumCompletedEventArgs> getDPDetAndFirmNumCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.getDPDetAndFirmNumCompletedEventArgs> inValue46 = this.getDPDetAndFirmNumCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.getDPDetAndFirmNumCompletedEventArgs> outValue46;
                do {
                    outValue46 = inValue46;
                    System.EventHandler<FenraTo.DayToDayProxy.getDPDetAndFirmNumCompletedEventArgs> value46 = ((System.EventHandler<FenraTo.DayToDayProxy.getDPDetAndFirmNumCompletedEventArgs>) (System.Delegate.Combine(outValue46, value)));
                    inValue46 = System.Threading.Interlocked.CompareExchange(ref this.getDPDetAndFirmNumCompletedField, value46, outValue46);
                } while ((inValue46 != outValue46));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.getDPDetAndFirmNumCompletedEventArgs> inValue47 = this.getDPDetAndFirmNumCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.getDPDetAndFirmNumCompletedEventArgs> outValue47;
                do {
                    outValue47 = inValue47;
                    System.EventHandler<FenraTo.DayToDayProxy.getDPDetAndFirmNumCompletedEventArgs> value47 = ((System.EventHandler<FenraTo.DayToDayProxy.getDPDetAndFirmNumCompletedEventArgs>) (System.Delegate.Remove(outValue47, value)));
                    inValue47 = System.Threading.Interlocked.CompareExchange(ref this.getDPDetAndFirmNumCompletedField, value47, outValue47);
                } while ((inValue47 != outValue47));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.poatonbfcinstructionCompletedEventArgs> poatonbfcinstructionCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.poatonbfcinstructionCompletedEventArgs> inValue48 = this.poatonbfcinstructionCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.poatonbfcinstructionCompletedEventArgs> outValue48;
                do {
                    outValue48 = inValue48;
                    System.EventHandler<FenraTo.DayToDayProxy.poatonbfcinstructionCompletedEventArgs> value48 = ((System.EventHandler<FenraTo.DayToDayProxy.poatonbfcinstructionCompletedEventArgs>) (System.Delegate.Combine(outValue48, value)));
                    inValue48 = System.Threading.Interlocked.CompareExchange(ref this.poatonbfcinstructionCompletedField, value48, outValue48);
                } while ((inValue48 != outValue48));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.poatonbfcinstructionCompletedEventArgs> inValue49 = this.poatonbfcinstructionCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.poatonbfcinstructionCompletedEventArgs> outValue49;
                do {
                    outValue49 = inValue49;
                    System.EventHandler<FenraTo.DayToDayProxy.poatonbfcinstructionCompletedEventArgs> value49 = ((System.EventHandler<FenraTo.DayToDayProxy.poatonbfcinstructionCompletedEventArgs>) (System.Delegate.Remove(outValue49, value)));
                    inValue49 = System.Threading.Interlocked.CompareExchange(ref this.poatonbfcinstructionCompletedField, value49, outValue49);
                } while ((inValue49 != outValue49));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.poatonbfcUpdationCompletedEventArgs> poatonbfcUpdationCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.poatonbfcUpdationCompletedEventArgs> inValue50 = this.poatonbfcUpdationCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.poatonbfcUpdationCompletedEventArgs> outValue50;
                do {
                    outValue50 = inValue50;
                    System.EventHandler<FenraTo.DayToDayProxy.poatonbfcUpdationCompletedEventArgs> value50 = ((System.EventHandler<FenraTo.DayToDayProxy.poatonbfcUpdationCompletedEventArgs>) (System.Delegate.Combine(outValue50, value)));
                    inValue50 = System.Threading.Interlocked.CompareExchange(ref this.poatonbfcUpdationCompletedField, value50, outValue50);
                } while ((inValue50 != outValue50));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.poatonbfcUpdationCompletedEventArgs> inValue51 = this.poatonbfcUpdationCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.poatonbfcUpdationCompletedEventArgs> outValue51;
                do {
                    outValue51 = inValue51;
                    System.EventHandler<FenraTo.DayToDayProxy.poatonbfcUpdationCompletedEventArgs> value51 = ((System.EventHandler<FenraTo.DayToDayProxy.poatonbfcUpdationCompletedEventArgs>) (System.Delegate.Remove(outValue51, value)));
                    inValue51 = System.Threading.Interlocked.CompareExchange(ref this.poatonbfcUpdationCompletedField, value51, outValue51);
                } while ((inValue51 != outValue51));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.poaofftobeninstructionCompletedEventArgs> poaofftobeninstructionCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.poaofftobeninstructionCompletedEventArgs> inValue52 = this.poaofftobeninstructionCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.poaofftobeninstructionCompletedEventArgs> outValue52;
                do {
                    outValue52 = inValue52;
                    System.EventHandler<FenraTo.DayToDayProxy.poaofftobeninstructionCompletedEventArgs> value52 = ((System.EventHandler<FenraTo.DayToDayProxy.poaofftobeninstructionCompletedEventArgs>) (System.Delegate.Combine(outValue52, value)));
                    inValue52 = System.Threading.Interlocked.CompareExchange(ref this.poaofftobeninstructionCompletedField, value52, outValue52);
                } while ((inValue52 != outValue52));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.poaofftobeninstructionCompletedEventArgs> inValue53 = this.poaofftobeninstructionCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.poaofftobeninstructionCompletedEventArgs> outValue53;
                do {
                    outValue53 = inValue53;
                    System.EventHandler<FenraTo.DayToDayProxy.poaofftobeninstructionCompletedEventArgs> value53 = ((System.EventHandler<FenraTo.DayToDayProxy.poaofftobeninstructionCompletedEventArgs>) (System.Delegate.Remove(outValue53, value)));
                    inValue53 = System.Threading.Interlocked.CompareExchange(ref this.poaofftobeninstructionCompletedField, value53, outValue53);
                } while ((inValue53 != outValue53));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.poaofftonbfcUpdationCompletedEventArgs> poaofftonbfcUpdationCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.poaofftonbfcUpdationCompletedEventArgs> inValue54 = this.poaofftonbfcUpdationCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.poaofftonbfcUpdationCompletedEventArgs> outValue54;
                do {
                    outValue54 = inValue54;
                    System.EventHandler<FenraTo.DayToDayProxy.poaofftonbfcUpdationCompletedEventArgs> value54 = ((System.EventHandler<FenraTo.DayToDayProxy.poaofftonbfcUpdationCompletedEventArgs>) (System.Delegate.Combine(outValue54, value)));
                    inValue54 = System.Threading.Interlocked.CompareExchange(ref this.poaofftonbfcUpdationCompletedField, value54, outValue54);
                } while ((inValue54 != outValue54));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.poaofftonbfcUpdationCompletedEventArgs> inValue55 = this.poaofftonbfcUpdationCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.poaofftonbfcUpdationCompletedEventArgs> outValue55;
                do {
                    outValue55 = inValue55;
                    System.EventHandler<FenraTo.DayToDayProxy.poaofftonbfcUpdationCompletedEventArgs> value55 = ((System.EventHandler<FenraTo.DayToDayProxy.poaofftonbfcUpdationCompletedEventArgs>) (System.Delegate.Remove(outValue55, value)));
                    inValue55 = System.Threading.Interlocked.CompareExchange(ref this.poaofftonbfcUpdationCompletedField, value55, outValue55);
                } while ((inValue55 != outValue55));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.getQuasalixDetailsCompletedEventArgs> getQuasalixDetailsCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.getQuasalixDetailsCompletedEventArgs> inValue56 = this.getQuasalixDetailsCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.getQuasalixDetailsCompletedEventArgs> outValue56;
                do {
                    outValue56 = inValue56;
                    System.EventHandler<FenraTo.DayToDayProxy.getQuasalixDetailsCompletedEventArgs> value56 = ((System.EventHandler<FenraTo.DayToDayProxy.getQuasalixDetailsCompletedEventArgs>) (System.Delegate.Combine(outValue56, value)));
                    inValue56 = System.Threading.Interlocked.CompareExchange(ref this.getQuasalixDetailsCompletedField, value56, outValue56);
                } while ((inValue56 != outValue56));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.getQuasalixDetailsCompletedEventArgs> inValue57 = this.getQuasalixDetailsCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.getQuasalixDetailsCompletedEventArgs> outValue57;
                do {
                    outValue57 = inValue57;
                    System.EventHandler<FenraTo.DayToDayProxy.getQuasalixDetailsCompletedEventArgs> value57 = ((System.EventHandler<FenraTo.DayToDayProxy.getQuasalixDetailsCompletedEventArgs>) (System.Delegate.Remove(outValue57, value)));
                    inValue57 = System.Threading.Interlocked.CompareExchange(ref this.getQuasalixDetailsCompletedField, value57, outValue57);
                } while ((inValue57 != outValue57));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.getSetupParameterCompletedEventArgs> getSetupParameterCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.getSetupParameterCompletedEventArgs> inValue58 = this.getSetupParameterCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.getSetupParameterCompletedEventArgs> outValue58;
                do {
                    outValue58 = inValue58;
                    System.EventHandler<FenraTo.DayToDayProxy.getSetupParameterCompletedEventArgs> value58 = ((System.EventHandler<FenraTo.DayToDayProxy.getSetupParameterCompletedEventArgs>) (System.Delegate.Combine(outValue58, value)));
                    inValue58 = System.Threading.Interlocked.CompareExchange(ref this.getSetupParameterCompletedField, value58, outValue58);
                } while ((inValue58 != outValue58));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.getSetupParameterCompletedEventArgs> inValue59 = this.getSetupParameterCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.getSetupParameterCompletedEventArgs> outValue59;
                do {
                    outValue59 = inValue59;
                    System.EventHandler<FenraTo.DayToDayProxy.getSetupParameterCompletedEventArgs> value59 = ((System.EventHandler<FenraTo.DayToDayProxy.getSetupParameterCompletedEventArgs>) (System.Delegate.Remove(outValue59, value)));
                    inValue59 = System.Threading.Interlocked.CompareExchange(ref this.getSetupParameterCompletedField, value59, outValue59);
                } while ((inValue59 != outValue59));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.RefreshOfflineDataCompletedEventArgs> RefreshOfflineDataCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.RefreshOfflineDataCompletedEventArgs> inValue60 = this.RefreshOfflineDataCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.RefreshOfflineDataCompletedEventArgs> outValue60;
                do {
                    outValue60 = inValue60;
                    System.EventHandler<FenraTo.DayToDayProxy.RefreshOfflineDataCompletedEventArgs> value60 = ((System.EventHandler<FenraTo.DayToDayProxy.RefreshOfflineDataCompletedEventArgs>) (System.Delegate.Combine(outValue60, value)));
                    inValue60 = System.Threading.Interlocked.CompareExchange(ref this.RefreshOfflineDataCompletedField, value60, outValue60);
                } while ((inValue60 != outValue60));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.RefreshOfflineDataCompletedEventArgs> inValue61 = this.RefreshOfflineDataCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.RefreshOfflineDataCompletedEventArgs> outValue61;
                do {
                    outValue61 = inValue61;
                    System.EventHandler<FenraTo.DayToDayProxy.RefreshOfflineDataCompletedEventArgs> value61 = ((System.EventHandler<FenraTo.DayToDayProxy.RefreshOfflineDataCompletedEventArgs>) (System.Delegate.Remove(outValue61, value)));
                    inValue61 = System.Threading.Interlocked.CompareExchange(ref this.RefreshOfflineDataCompletedField, value61, outValue61);
                } while ((inValue61 != outValue61));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.SaveOfflineEntryCompletedEventArgs> SaveOfflineEntryCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.SaveOfflineEntryCompletedEventArgs> inValue62 = this.SaveOfflineEntryCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.SaveOfflineEntryCompletedEventArgs> outValue62;
                do {
                    outValue62 = inValue62;
                    System.EventHandler<FenraTo.DayToDayProxy.SaveOfflineEntryCompletedEventArgs> value62 = ((System.EventHandler<FenraTo.DayToDayProxy.SaveOfflineEntryCompletedEventArgs>) (System.Delegate.Combine(outValue62, value)));
                    inValue62 = System.Threading.Interlocked.CompareExchange(ref this.SaveOfflineEntryCompletedField, value62, outValue62);
                } while ((inValue62 != outValue62));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.SaveOfflineEntryCompletedEventArgs> inValue63 = this.SaveOfflineEntryCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.SaveOfflineEntryCompletedEventArgs> outValue63;
                do {
                    outValue63 = inValue63;
                    System.EventHandler<FenraTo.DayToDayProxy.SaveOfflineEntryCompletedEventArgs> value63 = ((System.EventHandler<FenraTo.DayToDayProxy.SaveOfflineEntryCompletedEventArgs>) (System.Delegate.Remove(outValue63, value)));
                    inValue63 = System.Threading.Interlocked.CompareExchange(ref this.SaveOfflineEntryCompletedField, value63, outValue63);
                } while ((inValue63 != outValue63));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.getExchnageAndClosingMarketCompletedEventArgs> getExchnageAndClosingMarketCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.getExchnageAndClosingMarketCompletedEventArgs> inValue64 = this.getExchnageAndClosingMarketCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.getExchnageAndClosingMarketCompletedEventArgs> outValue64;
                do {
                    outValue64 = inValue64;
                    System.EventHandler<FenraTo.DayToDayProxy.getExchnageAndClosingMarketCompletedEventArgs> value64 = ((System.EventHandler<FenraTo.DayToDayProxy.getExchnageAndClosingMarketCompletedEventArgs>) (System.Delegate.Combine(outValue64, value)));
                    inValue64 = System.Threading.Interlocked.CompareExchange(ref this.getExchnageAndClosingMarketCompletedField, value64, outValue64);
                } while ((inValue64 != outValue64));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.getExchnageAndClosingMarketCompletedEventArgs> inValue65 = this.getExchnageAndClosingMarketCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.getExchnageAndClosingMarketCompletedEventArgs> outValue65;
                do {
                    outValue65 = inValue65;
                    System.EventHandler<FenraTo.DayToDayProxy.getExchnageAndClosingMarketCompletedEventArgs> value65 = ((System.EventHandler<FenraTo.DayToDayProxy.getExchnageAndClosingMarketCompletedEventArgs>) (System.Delegate.Remove(outValue65, value)));
                    inValue65 = System.Threading.Interlocked.CompareExchange(ref this.getExchnageAndClosingMarketCompletedField, value65, outValue65);
                } while ((inValue65 != outValue65));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.getBenHoldingCompletedEventArgs> getBenHoldingCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.getBenHoldingCompletedEventArgs> inValue66 = this.getBenHoldingCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.getBenHoldingCompletedEventArgs> outValue66;
                do {
                    outValue66 = inValue66;
                    System.EventHandler<FenraTo.DayToDayProxy.getBenHoldingCompletedEventArgs> value66 = ((System.EventHandler<FenraTo.DayToDayProxy.getBenHoldingCompletedEventArgs>) (System.Delegate.Combine(outValue66, value)));
                    inValue66 = System.Threading.Interlocked.CompareExchange(ref this.getBenHoldingCompletedField, value66, outValue66);
                } while ((inValue66 != outValue66));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.getBenHoldingCompletedEventArgs> inValue67 = this.getBenHoldingCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.getBenHoldingCompletedEventArgs> outValue67;
                do {
                    outValue67 = inValue67;
                    System.EventHandler<FenraTo.DayToDayProxy.getBenHoldingCompletedEventArgs> value67 = ((System.EventHandler<FenraTo.DayToDayProxy.getBenHoldingCompletedEventArgs>) (System.Delegate.Remove(outValue67, value)));
                    inValue67 = System.Threading.Interlocked.CompareExchange(ref this.getBenHoldingCompletedField, value67, outValue67);
                } while ((inValue67 != outValue67));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.poatobendetailsCompletedEventArgs> poatobendetailsCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.poatobendetailsCompletedEventArgs> inValue68 = this.poatobendetailsCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.poatobendetailsCompletedEventArgs> outValue68;
                do {
                    outValue68 = inValue68;
                    System.EventHandler<FenraTo.DayToDayProxy.poatobendetailsCompletedEventArgs> value68 = ((System.EventHandler<FenraTo.DayToDayProxy.poatobendetailsCompletedEventArgs>) (System.Delegate.Combine(outValue68, value)));
                    inValue68 = System.Threading.Interlocked.CompareExchange(ref this.poatobendetailsCompletedField, value68, outValue68);
                } while ((inValue68 != outValue68));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.poatobendetailsCompletedEventArgs> inValue69 = this.poatobendetailsCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.poatobendetailsCompletedEventArgs> outValue69;
                do {
                    outValue69 = inValue69;
                    System.EventHandler<FenraTo.DayToDayProxy.poatobendetailsCompletedEventArgs> value69 = ((System.EventHandler<FenraTo.DayToDayProxy.poatobendetailsCompletedEventArgs>) (System.Delegate.Remove(outValue69, value)));
                    inValue69 = System.Threading.Interlocked.CompareExchange(ref this.poatobendetailsCompletedField, value69, outValue69);
                } while ((inValue69 != outValue69));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.poatobeninstructionCompletedEventArgs> poatobeninstructionCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.poatobeninstructionCompletedEventArgs> inValue70 = this.poatobeninstructionCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.poatobeninstructionCompletedEventArgs> outValue70;
                do {
                    outValue70 = inValue70;
                    System.EventHandler<FenraTo.DayToDayProxy.poatobeninstructionCompletedEventArgs> value70 = ((System.EventHandler<FenraTo.DayToDayProxy.poatobeninstructionCompletedEventArgs>) (System.Delegate.Combine(outValue70, value)));
                    inValue70 = System.Threading.Interlocked.CompareExchange(ref this.poatobeninstructionCompletedField, value70, outValue70);
                } while ((inValue70 != outValue70));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.poatobeninstructionCompletedEventArgs> inValue71 = this.poatobeninstructionCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.poatobeninstructionCompletedEventArgs> outValue71;
                do {
                    outValue71 = inValue71;
                    System.EventHandler<FenraTo.DayToDayProxy.poatobeninstructionCompletedEventArgs> value71 = ((System.EventHandler<FenraTo.DayToDayProxy.poatobeninstructionCompletedEventArgs>) (System.Delegate.Remove(outValue71, value)));
                    inValue71 = System.Threading.Interlocked.CompareExchange(ref this.poatobeninstructionCompletedField, value71, outValue71);
                } while ((inValue71 != outValue71));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.poatobenmarginshortfallCompletedEventArgs> poatobenmarginshortfallCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.poatobenmarginshortfallCompletedEventArgs> inValue72 = this.poatobenmarginshortfallCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.poatobenmarginshortfallCompletedEventArgs> outValue72;
                do {
                    outValue72 = inValue72;
                    System.EventHandler<FenraTo.DayToDayProxy.poatobenmarginshortfallCompletedEventArgs> value72 = ((System.EventHandler<FenraTo.DayToDayProxy.poatobenmarginshortfallCompletedEventArgs>) (System.Delegate.Combine(outValue72, value)));
                    inValue72 = System.Threading.Interlocked.CompareExchange(ref this.poatobenmarginshortfallCompletedField, value72, outValue72);
                } while ((inValue72 != outValue72));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.poatobenmarginshortfallCompletedEventArgs> inValue73 = this.poatobenmarginshortfallCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.poatobenmarginshortfallCompletedEventArgs> outValue73;
                do {
                    outValue73 = inValue73;
                    System.EventHandler<FenraTo.DayToDayProxy.poatobenmarginshortfallCompletedEventArgs> value73 = ((System.EventHandler<FenraTo.DayToDayProxy.poatobenmarginshortfallCompletedEventArgs>) (System.Delegate.Remove(outValue73, value)));
                    inValue73 = System.Threading.Interlocked.CompareExchange(ref this.poatobenmarginshortfallCompletedField, value73, outValue73);
                } while ((inValue73 != outValue73));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.PoatobenexportCompletedEventArgs> PoatobenexportCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.PoatobenexportCompletedEventArgs> inValue74 = this.PoatobenexportCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.PoatobenexportCompletedEventArgs> outValue74;
                do {
                    outValue74 = inValue74;
                    System.EventHandler<FenraTo.DayToDayProxy.PoatobenexportCompletedEventArgs> value74 = ((System.EventHandler<FenraTo.DayToDayProxy.PoatobenexportCompletedEventArgs>) (System.Delegate.Combine(outValue74, value)));
                    inValue74 = System.Threading.Interlocked.CompareExchange(ref this.PoatobenexportCompletedField, value74, outValue74);
                } while ((inValue74 != outValue74));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.PoatobenexportCompletedEventArgs> inValue75 = this.PoatobenexportCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.PoatobenexportCompletedEventArgs> outValue75;
                do {
                    outValue75 = inValue75;
                    System.EventHandler<FenraTo.DayToDayProxy.PoatobenexportCompletedEventArgs> value75 = ((System.EventHandler<FenraTo.DayToDayProxy.PoatobenexportCompletedEventArgs>) (System.Delegate.Remove(outValue75, value)));
                    inValue75 = System.Threading.Interlocked.CompareExchange(ref this.PoatobenexportCompletedField, value75, outValue75);
                } while ((inValue75 != outValue75));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.poatobenSmsCompletedEventArgs> poatobenSmsCompleted {
            add {
                System.EventHandler<FenraTo.DayToDayProxy.poatobenSmsCompletedEventArgs> inValue76 = this.poatobenSmsCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.poatobenSmsCompletedEventArgs> outValue76;
                do {
                    outValue76 = inValue76;
                    System.EventHandler<FenraTo.DayToDayProxy.poatobenSmsCompletedEventArgs> value76 = ((System.EventHandler<FenraTo.DayToDayProxy.poatobenSmsCompletedEventArgs>) (System.Delegate.Combine(outValue76, value)));
                    inValue76 = System.Threading.Interlocked.CompareExchange(ref this.poatobenSmsCompletedField, value76, outValue76);
                } while ((inValue76 != outValue76));
            }
            remove {
                System.EventHandler<FenraTo.DayToDayProxy.poatobenSmsCompletedEventArgs> inValue77 = this.poatobenSmsCompletedField;
                System.EventHandler<FenraTo.DayToDayProxy.poatobenSmsCompletedEventArgs> outValue77;
                do {
                    outValue77 = inValue77;
                    System.EventHandler<FenraTo.DayToDayProxy.poatobenSmsCompletedEventArgs> value77 = ((System.EventHandler<FenraTo.DayToDayProxy.poatobenSmsCompletedEventArgs>) (System.Delegate.Remove(outValue77, value)));
                    inValue77 = System.Threading.Interlocked.CompareExchange(ref this.poatobenSmsCompletedField, value77, outValue77);
                } while ((inValue77 != outValue77));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.PoabenformulaCompletedEventArgs> PoabenformulaCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> PoatoBenSaveCompleted {
            add {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> inValue80 = this.PoatoBenSaveCompletedField;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> outValue80;
                do {
                    outValue80 = inValue80;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> value80 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>) (System.Delegate.Combine(outValue80, value)));
                    inValue80 = System.Threading.Interlocked.CompareExchange(ref this.PoatoBenSaveCompletedField, value80, outValue80);
                } while ((inValue80 != outValue80));
            }
            remove {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> inValue81 = this.PoatoBenSaveCompletedField;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> outValue81;
                do {
                    outValue81 = inValue81;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> value81 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>) (System.Delegate.Remove(outValue81, value)));
                    inValue81 = System.Threading.Interlocked.CompareExchange(ref this.PoatoBenSaveCompletedField, value81, outValue81);
                } while ((inValue81 != outValue81));
            }
        }
        
        public event System.EventHandler<FenraTo.DayToDayProxy.getDospoatomarketinstructionCompletedEventArgs> getDospoatomarketinstructionCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.getDospoatobeninstructionCompletedEventArgs> getDospoatobeninstructionCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.getScripwisedetailsCompletedEventArgs> getScripwisedetailsCompleted;
        
        public event System.EventHandler<FenraTo.DayToDayProxy.SaveInsertPhysicalCompletedEventArgs> SaveInsertPhysicalCompleted;
    }
}

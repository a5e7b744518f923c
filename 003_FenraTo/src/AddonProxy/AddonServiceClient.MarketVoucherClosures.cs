/*
 * Runs each AddonService operation for the client and reports the outcome through the client's
 * matching Completed event. Every class here that has a worker method holds the operation's
 * inputs, a back-reference to the client and a userState object. The worker calls a BLL object
 * in-process when the client's TwoTier flag is set, and otherwise calls a fresh service proxy from
 * ServiceFactory. The result and any caught exception go into a nested CompletionState. That
 * state's RaiseCompleted is queued on the WPF application dispatcher, so handlers run on the UI
 * thread. Fields must be filled before the worker runs, and the worker starts no thread of its
 * own.
 */
namespace FenraTo.AddonProxy {
    using System;

    public partial class AddonServiceClient : System.ServiceModel.ClientBase<AddonService>, AddonService
    {
        private sealed partial class azg
        {
            /// <summary>
            /// These inputs are forwarded unchanged to both paths. Both call sites pass FirmNumber
            /// first, then FinancialYear, then SecondFimrnumber, which is not the order the fields
            /// are declared in.
            /// </summary>
            public string FinancialYear;
            public string FirmNumber;
            public string SecondFimrnumber;
            /// <summary>
            /// Client this closure serves. Its TwoTier flag and CurrentUserObj choose and configure
            /// the call, and its LASClientAutoMarkupCompleted event receives the outcome.
            /// </summary>
            public AddonServiceClient alhr;
            /// <summary>
            /// Opaque caller token. It is passed untouched into the event args so a handler can
            /// tell which request a completion belongs to.
            /// </summary>
            public object userState;
            /// <summary>
            /// The chosen call runs synchronously on whatever thread invokes this method, and only
            /// the notification is marshalled. If this runs on the UI thread, the UI waits until
            /// the call returns.
            /// </summary>
            public void alhs()
            {
                AddonServiceClient client;
                // The state starts with a null result and no exception. A call that throws
                // therefore reports mResult as null together with the exception.
                AddonServiceClient.azg.CompletionState state = new AddonServiceClient.azg.CompletionState {
                    Owner = this,
                    _Exception = null,
                    mResult = null
                };
                try
                {
                    // TwoTier picks the in-process BLL object, built for the client's current
                    // user; otherwise the same operation goes through the proxy. Both branches
                    // must return a string so that mResult can hold either result.
                    if (this.alhr.TwoTier)
                    {
                        state.mResult = new BLL.bllForm10DBVerification(this.alhr.CurrentUserObj).LASClientAutoMarkup(this.FirmNumber, this.FinancialYear, this.SecondFimrnumber);
                    }
                    else
                    {
                        // A new proxy is created for every call rather than reusing the client
                        // instance itself.
                        client = ServiceFactory.CreateAddonServiceClient();
                        state.mResult = client.LASClientAutoMarkup(this.FirmNumber, this.FinancialYear, this.SecondFimrnumber);
                    }
                }
                catch (System.Exception exception)
                {
                    // Any failure is captured instead of thrown, including one from the BLL
                    // constructor, from proxy creation or from the call itself. The caller learns
                    // of it only through the exception handed to the event args.
                    state._Exception = exception;
                }
                // BeginInvoke queues RaiseCompleted and returns at once. This line sits outside
                // the try, so if Application.Current is null or the dispatcher call fails, that
                // exception escapes the worker and never reaches the event.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            /// <summary>
            /// Carries one call's outcome from the worker to the dispatcher thread. Each worker run
            /// builds a fresh instance, so overlapping calls do not share results.
            /// </summary>
            internal sealed class CompletionState
            {
                public AddonServiceClient.azg Owner;
                public System.Exception _Exception;
                public string mResult;

                /// <summary>
                /// Runs on the dispatcher thread. With no subscriber, the outcome is silently
                /// dropped. The results array holds only mResult at index 0, cancelled is always
                /// false, and userState comes from the owning closure.
                /// </summary>
                public void RaiseCompleted()
                {
                    if (this.Owner.alhr.LASClientAutoMarkupCompleted != null)
                    {
                        this.Owner.alhr.LASClientAutoMarkupCompleted((object) this.Owner.alhr, new LASClientAutoMarkupCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure for ShortageTradeFileSc. The trade list is handed as-is to the BLL
        /// basket-breakup object's getShortageTradeFile or to the proxy, and the returned zip file
        /// reaches ShortageTradeFileScCompleted.
        /// </summary>
        private sealed class azi
        {
            public AddonServiceClient alhv;
            public System.Collections.Generic.List<Model.ExchSpanMarginSC> lstShortageTrade;
            public object userState;

            /// <summary>
            /// Follows the same flow as the other workers: run the chosen path synchronously,
            /// capture any exception, then queue the event. The list field holds the caller's own
            /// reference, so the in-process path works on that same object.
            /// </summary>
            public void alhw()
            {
                AddonServiceClient client;
                AddonServiceClient.azi.CompletionState state = new AddonServiceClient.azi.CompletionState {
                    Owner = this,
                    _Exception = null,
                    mResult = null
                };
                try
                {
                    // The two-tier branch calls getShortageTradeFile, while the proxy branch calls
                    // ShortageTradeFileSc. Both must return a clsZipFile, so a change to one
                    // signature has to be matched in the other.
                    if (this.alhv.TwoTier)
                    {
                        state.mResult = new BLL.bllBasketBreakup(this.alhv.CurrentUserObj).getShortageTradeFile(this.lstShortageTrade);
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        state.mResult = client.ShortageTradeFileSc(this.lstShortageTrade);
                    }
                }
                catch (System.Exception exception)
                {
                    state._Exception = exception;
                }
                // Queued after the try/catch, so the event is raised exactly once whether the call
                // succeeded or failed, provided the dispatcher is reachable.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.azi Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    // Handlers receive the client as sender, not this closure or the state. The
                    // results array carries only the zip file.
                    if (this.Owner.alhv.ShortageTradeFileScCompleted != null)
                    {
                        this.Owner.alhv.ShortageTradeFileScCompleted((object) this.Owner.alhv, new ShortageTradeFileScCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure for getArbitrialCloseOut. The BLL method and the proxy method share that name,
        /// and the list travels unchanged to whichever one runs.
        /// </summary>
        private sealed class azk
        {
            public AddonServiceClient alhz;
            public System.Collections.Generic.List<Model.ExchSpanMarginSC> lstArbitrialCloseOut;
            public object userState;

            /// <summary>
            /// The initial null result stays in place if either call throws. Handlers then see a
            /// null zip file alongside the exception.
            /// </summary>
            public void alia()
            {
                AddonServiceClient client;
                AddonServiceClient.azk.CompletionState state = new AddonServiceClient.azk.CompletionState {
                    Owner = this,
                    _Exception = null,
                    mResult = null
                };
                try
                {
                    if (this.alhz.TwoTier)
                    {
                        state.mResult = new BLL.bllBasketBreakup(this.alhz.CurrentUserObj).getArbitrialCloseOut(this.lstArbitrialCloseOut);
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        state.mResult = client.getArbitrialCloseOut(this.lstArbitrialCloseOut);
                    }
                }
                catch (System.Exception exception)
                {
                    // Catching here keeps the exception off the calling thread; it reaches the
                    // handler only through the event args.
                    state._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.azk Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    // The check and the raise both go through the client field alhz, the same
                    // client the worker used for TwoTier and CurrentUserObj.
                    if (this.Owner.alhz.getArbitrialCloseOutCompleted != null)
                    {
                        this.Owner.alhz.getArbitrialCloseOutCompleted((object) this.Owner.alhz, new getArbitrialCloseOutCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure with no inputs beyond the client and userState, because ExchangeMaster takes no
        /// arguments on either path.
        /// </summary>
        private sealed class azm
        {
            public AddonServiceClient alid;
            public object userState;

            public void alie()
            {
                AddonServiceClient client;
                AddonServiceClient.azm.CompletionState state = new AddonServiceClient.azm.CompletionState {
                    Owner = this,
                    _Exception = null,
                    mResult = null
                };
                try
                {
                    if (this.alid.TwoTier)
                    {
                        // The two-tier path builds a new bllOffsetDrCr for the current user on
                        // every call; nothing is cached between calls.
                        state.mResult = new BLL.bllOffsetDrCr(this.alid.CurrentUserObj).ExchangeMaster();
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        state.mResult = client.ExchangeMaster();
                    }
                }
                catch (System.Exception exception)
                {
                    state._Exception = exception;
                }
                // Only this queued delegate touches the state after the worker returns, and the
                // dispatcher keeps it alive until it runs.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.azm Owner;
                public System.Exception _Exception;
                /// <summary>
                /// This type must match what both bllOffsetDrCr.ExchangeMaster and the proxy's
                /// ExchangeMaster return.
                /// </summary>
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    if (this.Owner.alid.ExchangeMasterCompleted != null)
                    {
                        this.Owner.alid.ExchangeMasterCompleted((object) this.Owner.alid, new ExchangeMasterCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure for NilBrokerage. Its single string argument goes to both paths unchanged, and a
        /// string result comes back.
        /// </summary>
        private sealed class azo
        {
            public AddonServiceClient alih;
            /// <summary>
            /// This field shares its name with the operation it feeds. The value, null or not, is
            /// passed as-is with no check here.
            /// </summary>
            public string NilBrokerage;
            public object userState;

            public void alii()
            {
                AddonServiceClient client;
                AddonServiceClient.azo.CompletionState state = new AddonServiceClient.azo.CompletionState {
                    Owner = this,
                    _Exception = null,
                    mResult = null
                };
                try
                {
                    if (this.alih.TwoTier)
                    {
                        state.mResult = new BLL.bllOffsetDrCr(this.alih.CurrentUserObj).NilBrokerage(this.NilBrokerage);
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        state.mResult = client.NilBrokerage(this.NilBrokerage);
                    }
                }
                catch (System.Exception exception)
                {
                    state._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.azo Owner;
                public System.Exception _Exception;
                /// <summary>
                /// The result is a string, unlike the clsZipFile that most workers here return.
                /// NilBrokerageCompletedEventArgs therefore gets a string, or null after a failure,
                /// at index 0.
                /// </summary>
                public string mResult;

                public void RaiseCompleted()
                {
                    if (this.Owner.alih.NilBrokerageCompleted != null)
                    {
                        this.Owner.alih.NilBrokerageCompleted((object) this.Owner.alih, new NilBrokerageCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure for journal voucher reinitialization. VoucherType and tnReInitilization are
        /// passed in that order to ReinitializeJournalVoucher on the BLL or to
        /// JournalVoucherReinitilize on the proxy.
        /// </summary>
        private sealed class azq
        {
            public AddonServiceClient alil;
            public string VoucherType;
            public string tnReInitilization;
            public object userState;

            public void alim()
            {
                AddonServiceClient client;
                AddonServiceClient.azq.CompletionState state = new AddonServiceClient.azq.CompletionState {
                    Owner = this,
                    _Exception = null,
                    mResult = null
                };
                try
                {
                    if (this.alil.TwoTier)
                    {
                        // The BLL and proxy method names differ here, but both receive the same
                        // two strings in the same order and return a clsZipFile.
                        state.mResult = new BLL.bllJournalVoucher(this.alil.CurrentUserObj).ReinitializeJournalVoucher(this.VoucherType, this.tnReInitilization);
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        state.mResult = client.JournalVoucherReinitilize(this.VoucherType, this.tnReInitilization);
                    }
                }
                catch (System.Exception exception)
                {
                    state._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.azq Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    if (this.Owner.alil.JournalVoucherReinitilizeCompleted != null)
                    {
                        // Results array index 0 is the zip file, or null if the call threw.
                        this.Owner.alil.JournalVoucherReinitilizeCompleted((object) this.Owner.alil, new JournalVoucherReinitilizeCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure for GetTotalVoucher, the only worker here whose result is an int.
        /// </summary>
        private sealed class azs
        {
            public AddonServiceClient alip;
            public object userState;

            public void aliq()
            {
                AddonServiceClient client;
                // mResult starts at 0 because an int cannot be null. After a failure the handler
                // sees 0 alongside the exception, so a 0 on its own does not mean the call
                // succeeded.
                AddonServiceClient.azs.CompletionState state = new AddonServiceClient.azs.CompletionState {
                    Owner = this,
                    _Exception = null,
                    mResult = 0
                };
                try
                {
                    if (this.alip.TwoTier)
                    {
                        // The two-tier path calls FillTotalParam and the proxy path calls
                        // GetTotalVoucher; both must return an int.
                        state.mResult = new BLL.bllJournalVoucher(this.alip.CurrentUserObj).FillTotalParam();
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        state.mResult = client.GetTotalVoucher();
                    }
                }
                catch (System.Exception exception)
                {
                    state._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.azs Owner;
                public System.Exception _Exception;
                public int mResult;

                public void RaiseCompleted()
                {
                    if (this.Owner.alip.GetTotalVoucherCompleted != null)
                    {
                        // The int is boxed into the results array at index 0.
                        this.Owner.alip.GetTotalVoucherCompleted((object) this.Owner.alip, new GetTotalVoucherCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure that sends the basket breakup list to get a havala copy as a zip file.
        /// </summary>
        private sealed class azu
        {
            public AddonServiceClient alit;
            public System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp;
            public object userState;

            public void aliu()
            {
                // message exists only to satisfy getHavalaCopy's ref parameter.
                string message;
                AddonServiceClient client;
                AddonServiceClient.azu.CompletionState state = new AddonServiceClient.azu.CompletionState { Owner = this, _Exception = null, mResult = null };
                try
                {
                    if (this.alit.TwoTier)
                    {
                        // Reset to empty before each call so the BLL receives a defined value.
                        // Whatever text it writes back is not stored in the state, so the event
                        // never carries it, and the proxy path has no such output at all.
                        message = string.Empty;
                        state.mResult = new BLL.bllBasketBreakup(this.alit.CurrentUserObj).getHavalaCopy(this.lstBasketBreakUp, ref message);
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        // The proxy's GetHavalaCopySC takes only the list.
                        state.mResult = client.GetHavalaCopySC(this.lstBasketBreakUp);
                    }
                }
                catch (System.Exception exception)
                {
                    state._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.azu Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    // Results array index 0 is the zip file; no message is included.
                    if (this.Owner.alit.GetHavalaCopySCCompleted != null)
                    {
                        this.Owner.alit.GetHavalaCopySCCompleted((object) this.Owner.alit, new GetHavalaCopySCCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure for commodity delivery. It reuses the lstBasketBreakUp field name for the list
        /// passed to getCommodityDelivery or GetCommodityDeliverySC.
        /// </summary>
        private sealed class azw
        {
            public AddonServiceClient alix;
            public System.Collections.Generic.List<Model.ExchSpanMarginSC> lstBasketBreakUp;
            public object userState;

            public void aliy()
            {
                AddonServiceClient client;
                AddonServiceClient.azw.CompletionState state = new AddonServiceClient.azw.CompletionState {
                    Owner = this,
                    _Exception = null,
                    mResult = null
                };
                try
                {
                    if (this.alix.TwoTier)
                    {
                        state.mResult = new BLL.bllBasketBreakup(this.alix.CurrentUserObj).getCommodityDelivery(this.lstBasketBreakUp);
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        state.mResult = client.GetCommodityDeliverySC(this.lstBasketBreakUp);
                    }
                }
                catch (System.Exception exception)
                {
                    state._Exception = exception;
                }
                // Queued with an empty argument array because RaiseCompleted takes no parameters.
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.azw Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    // Fires GetCommodityDeliverySCCompleted with the zip file at index 0 and
                    // cancelled set to false.
                    if (this.Owner.alix.GetCommodityDeliverySCCompleted != null)
                    {
                        this.Owner.alix.GetCommodityDeliverySCCompleted((object) this.Owner.alix, new GetCommodityDeliverySCCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure for product stock movement. The list goes to getProductStockMovement in two-tier
        /// mode or to ProductStockMovement through the proxy.
        /// </summary>
        private sealed class azy
        {
            public AddonServiceClient aljb;
            public System.Collections.Generic.List<Model.ExchSpanMarginSC> lstProductStockMovement;
            public object userState;

            public void aljc()
            {
                AddonServiceClient client;
                AddonServiceClient.azy.CompletionState state = new AddonServiceClient.azy.CompletionState {
                    Owner = this,
                    _Exception = null,
                    mResult = null
                };
                try
                {
                    if (this.aljb.TwoTier)
                    {
                        state.mResult = new BLL.bllBasketBreakup(this.aljb.CurrentUserObj).getProductStockMovement(this.lstProductStockMovement);
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        state.mResult = client.ProductStockMovement(this.lstProductStockMovement);
                    }
                }
                catch (System.Exception exception)
                {
                    // Recording the exception here is the only error reporting; the worker itself
                    // returns normally after a failed call.
                    state._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.azy Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    // Without a subscriber to ProductStockMovementCompleted, both the result and
                    // any exception are discarded.
                    if (this.Owner.aljb.ProductStockMovementCompleted != null)
                    {
                        this.Owner.aljb.ProductStockMovementCompleted((object) this.Owner.aljb, new ProductStockMovementCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure for the effective ledger balance call, which has the most inputs here. The nine
        /// values after the client are passed in declaration order on both paths.
        /// </summary>
        private sealed class baa
        {
            public AddonServiceClient aljf;
            public string ClientCode;
            public int lnSegment;
            public string Segment;
            public System.DateTime TransDate;
            public int lnExportclearbalance;
            public int lnForthadddr;
            public string tcOption;
            public string tcMainstring;
            public int tnEntirecompanies;
            public object userState;

            public void aljg()
            {
                AddonServiceClient client;
                // Besides the main result, the state holds two outputs. tcFileName starts as an
                // empty string and vFileDetail as null, and in two-tier mode these are the values
                // the BLL receives through ref.
                AddonServiceClient.baa.CompletionState state = new AddonServiceClient.baa.CompletionState {
                    Owner = this,
                    _Exception = null,
                    mResult = null,
                    vFileDetail = null,
                    tcFileName = string.Empty
                };
                try
                {
                    if (this.aljf.TwoTier)
                    {
                        // The BLL takes the two outputs last and by ref, file name then detail.
                        // They are written straight into the state's fields.
                        state.mResult = new BLL.bllEffLedgerBal(this.aljf.CurrentUserObj).EffectiveLedgerBal(this.ClientCode, this.lnSegment, this.Segment, this.TransDate, this.lnExportclearbalance, this.lnForthadddr, this.tcOption, this.tcMainstring, this.tnEntirecompanies, ref state.tcFileName, ref state.vFileDetail);
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        // The proxy takes the same outputs first and by out, in the same order. If
                        // the call throws before assigning them, the fields may still hold their
                        // initial empty string and null when the event is raised.
                        state.mResult = client.EffectiveLedgerBalSC(out state.tcFileName, out state.vFileDetail, this.ClientCode, this.lnSegment, this.Segment, this.TransDate, this.lnExportclearbalance, this.lnForthadddr, this.tcOption, this.tcMainstring, this.tnEntirecompanies);
                    }
                }
                catch (System.Exception exception)
                {
                    state._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.baa Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Model.clsZipFile vFileDetail;
                public string tcFileName;

                public void RaiseCompleted()
                {
                    if (this.Owner.aljf.EffectiveLedgerBalSCCompleted != null)
                    {
                        // The results array order is mResult, tcFileName, vFileDetail. The event
                        // args receive them by position, so this order must stay in step with
                        // EffectiveLedgerBalSCCompletedEventArgs.
                        this.Owner.aljf.EffectiveLedgerBalSCCompleted((object) this.Owner.aljf, new EffectiveLedgerBalSCCompletedEventArgs(new object[] { this.mResult, this.tcFileName, this.vFileDetail }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure for the bank response file. It takes a list of UnMarkBankReconData and produces
        /// two zip files: the main result and loOutFile.
        /// </summary>
        private sealed class bac
        {
            public AddonServiceClient aljj;
            public System.Collections.Generic.List<Model.UnMarkBankReconData> lstBankResponse;
            public object userState;
            /// <summary>
            /// Explicit parameterless constructor with an empty body; the caller sets the fields
            /// after construction.
            /// </summary>
            public bac() {
            }
            public void aljk()
            {
                AddonServiceClient webClient;
                // loOutFile starts null, and in two-tier mode that null is what the BLL sees
                // through ref.
                AddonServiceClient.bac.CompletionState result = new AddonServiceClient.bac.CompletionState { Owner = this, _Exception = null, mResult = null, loOutFile = null };
                try
                {
                    if (this.aljj.TwoTier)
                    {
                        result.mResult = new BLL.bllUnMarkBankRecon(this.aljj.CurrentUserObj).getBankResponse(this.lstBankResponse, ref result.loOutFile);
                    }
                    else
                    {
                        webClient = ServiceFactory.CreateAddonServiceClient();
                        // The proxy takes the out file first, while the BLL takes it last; both
                        // write into result.loOutFile.
                        result.mResult = webClient.BankResponseFileSC(out result.loOutFile, this.lstBankResponse);
                    }
                }
                catch (System.Exception exception)
                {
                    result._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(result.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.bac Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Model.clsZipFile loOutFile;

                public void RaiseCompleted()
                {
                    if (this.Owner.aljj.BankResponseFileSCCompleted != null)
                    {
                        // The results array is mResult then loOutFile, both null after a failure
                        // unless the callee assigned them first.
                        this.Owner.aljj.BankResponseFileSCCompleted((object) this.Owner.aljj, new BankResponseFileSCCompletedEventArgs(new object[] { this.mResult, this.loOutFile }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure for no-DMT delivery: a list plus a transaction date go to whichever path runs.
        /// </summary>
        private sealed class bae
        {
            public AddonServiceClient aljn;
            public System.Collections.Generic.List<Model.ExchSpanMarginSC> lstNoDmtDelivery;
            public System.DateTime tdTransDate;
            public object userState;

            public void aljo()
            {
                string message;
                AddonServiceClient client;
                AddonServiceClient.bae.CompletionState state = new AddonServiceClient.bae.CompletionState { Owner = this, _Exception = null, mResult = null };
                try
                {
                    if (this.aljn.TwoTier)
                    {
                        // As in the havala copy worker, message is reset and passed by ref, but
                        // the text it gets back is not kept.
                        message = string.Empty;
                        state.mResult = new BLL.bllBasketBreakup(this.aljn.CurrentUserObj).getNoDmtDelivery(this.lstNoDmtDelivery, this.tdTransDate, ref message);
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        // The proxy path sends the same list and date with no message parameter.
                        state.mResult = client.NoDmtDeliverySC(this.lstNoDmtDelivery, this.tdTransDate);
                    }
                }
                catch (System.Exception exception)
                {
                    state._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.bae Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    if (this.Owner.aljn.NoDmtDeliverySCCompleted != null)
                    {
                        // Only the zip file is reported, at index 0.
                        this.Owner.aljn.NoDmtDeliverySCCompleted((object) this.Owner.aljn, new NoDmtDeliverySCCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure for refreshing the MIS market rate. It has no inputs, but besides its zip result
        /// it updates the client's RoleButton list, which the event then reports.
        /// </summary>
        private sealed class bag
        {
            public AddonServiceClient aljr;
            public object userState;

            public void aljs()
            {
                AddonServiceClient client;
                AddonServiceClient.bag.CompletionState state = new AddonServiceClient.bag.CompletionState {
                    Owner = this,
                    _Exception = null,
                    mResult = null
                };
                try
                {
                    if (this.aljr.TwoTier)
                    {
                        // In two-tier mode the BLL fills the client's RoleButtonArrey through ref,
                        // and the next line copies it into a new RoleButton list. The copy runs
                        // after mResult is set, so if it throws, the handler gets both a result
                        // and the exception.
                        state.mResult = new BLL.bllNBFCValuation(this.aljr.CurrentUserObj).RefreshMisMarketRate(ref this.aljr.RoleButtonArrey);
                        this.aljr.RoleButton = new System.Collections.Generic.List<string>(this.aljr.RoleButtonArrey);
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        // The proxy path writes RoleButton on the client directly through out and
                        // never touches RoleButtonArrey, which stays as it was.
                        state.mResult = client.RefreshMisMarketRateSc(out this.aljr.RoleButton);
                    }
                }
                catch (System.Exception exception)
                {
                    state._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.bag Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    if (this.Owner.aljr.RefreshMisMarketRateScCompleted != null)
                    {
                        // RoleButton is read from the client when this queued call runs, not saved
                        // in the state. It therefore holds the client's value at that moment,
                        // placed at index 1 after the zip file.
                        this.Owner.aljr.RefreshMisMarketRateScCompleted((object) this.Owner.aljr, new RefreshMisMarketRateScCompletedEventArgs(new object[] { this.mResult, this.Owner.aljr.RoleButton }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure that saves market rate data. The NBFCValData list goes to MarketRateFile in
        /// two-tier mode or to SaveMarketRate through the proxy.
        /// </summary>
        private sealed class bai
        {
            public AddonServiceClient aljv;
            public System.Collections.Generic.List<Model.NBFCValData> lstMisMarketRateData;
            public object userState;

            public void aljw()
            {
                AddonServiceClient client;
                AddonServiceClient.bai.CompletionState state = new AddonServiceClient.bai.CompletionState {
                    Owner = this,
                    _Exception = null,
                    mResult = null
                };
                try
                {
                    if (this.aljv.TwoTier)
                    {
                        // bllNBFCValuation is built for the current user on each call, the same
                        // class the market rate refresh worker uses.
                        state.mResult = new BLL.bllNBFCValuation(this.aljv.CurrentUserObj).MarketRateFile(this.lstMisMarketRateData);
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        state.mResult = client.SaveMarketRate(this.lstMisMarketRateData);
                    }
                }
                catch (System.Exception exception)
                {
                    state._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.bai Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    if (this.Owner.aljv.SaveMarketRateCompleted != null)
                    {
                        // SaveMarketRateCompleted receives the zip file at index 0 and the
                        // closure's userState.
                        this.Owner.aljv.SaveMarketRateCompleted((object) this.Owner.aljv, new SaveMarketRateCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure for the CALTATRA contract specification. tcExchangecode, tcBooktypecode,
        /// tnSettlement and tcScripmasterfile are passed in that order on both paths.
        /// </summary>
        private sealed class bak
        {
            public AddonServiceClient aljz;
            public string tcExchangecode;
            public string tcBooktypecode;
            public int tnSettlement;
            public string tcScripmasterfile;
            public object userState;

            public void alka()
            {
                AddonServiceClient client;
                AddonServiceClient.bak.CompletionState state = new AddonServiceClient.bak.CompletionState {
                    Owner = this,
                    _Exception = null,
                    mResult = null
                };
                try
                {
                    if (this.aljz.TwoTier)
                    {
                        // Two-tier mode uses bllUnMarkBankRecon.GetCALTATRAContract, while the
                        // proxy uses GetCALTATRAContractSpecification; both return a clsZipFile.
                        state.mResult = new BLL.bllUnMarkBankRecon(this.aljz.CurrentUserObj).GetCALTATRAContract(this.tcExchangecode, this.tcBooktypecode, this.tnSettlement, this.tcScripmasterfile);
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        state.mResult = client.GetCALTATRAContractSpecification(this.tcExchangecode, this.tcBooktypecode, this.tnSettlement, this.tcScripmasterfile);
                    }
                }
                catch (System.Exception exception)
                {
                    state._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.bak Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    if (this.Owner.aljz.GetCALTATRAContractSpecificationCompleted != null)
                    {
                        // The event name follows the proxy method, not the BLL method.
                        this.Owner.aljz.GetCALTATRAContractSpecificationCompleted((object) this.Owner.aljz, new GetCALTATRAContractSpecificationCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure for GetSolvazaScrip: a date range and OptionName. The BLL and proxy methods
        /// share the name and the argument order.
        /// </summary>
        private sealed class bam
        {
            public AddonServiceClient alkd;
            public System.DateTime tdFromDate;
            public System.DateTime tdToDate;
            public string OptionName;
            public object userState;

            public void alke()
            {
                AddonServiceClient client;
                AddonServiceClient.bam.CompletionState state = new AddonServiceClient.bam.CompletionState {
                    Owner = this,
                    _Exception = null,
                    mResult = null
                };
                try
                {
                    if (this.alkd.TwoTier)
                    {
                        state.mResult = new BLL.bllBasketBreakup(this.alkd.CurrentUserObj).GetSolvazaScrip(this.tdFromDate, this.tdToDate, this.OptionName);
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        // Dates go out as given; nothing here checks that tdFromDate is not after
                        // tdToDate.
                        state.mResult = client.GetSolvazaScrip(this.tdFromDate, this.tdToDate, this.OptionName);
                    }
                }
                catch (System.Exception exception)
                {
                    state._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.bam Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    if (this.Owner.alkd.GetSolvazaScripCompleted != null)
                    {
                        this.Owner.alkd.GetSolvazaScripCompleted((object) this.Owner.alkd, new GetSolvazaScripCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure for the audit notional MF call over the range tdFromDate to tdToDate.
        /// </summary>
        private sealed class bao
        {
            public AddonServiceClient alkh;
            public System.DateTime tdFromDate;
            public System.DateTime tdToDate;
            public object userState;

            public void alki()
            {
                AddonServiceClient client;
                AddonServiceClient.bao.CompletionState state = new AddonServiceClient.bao.CompletionState {
                    Owner = this,
                    _Exception = null,
                    mResult = null
                };
                try
                {
                    if (this.alkh.TwoTier)
                    {
                        // The two-tier path calls GetAuditNotionalMF and the proxy path calls
                        // AuditNotionalMFSc, both with from-date first.
                        state.mResult = new BLL.bllBasketBreakup(this.alkh.CurrentUserObj).GetAuditNotionalMF(this.tdFromDate, this.tdToDate);
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        state.mResult = client.AuditNotionalMFSc(this.tdFromDate, this.tdToDate);
                    }
                }
                catch (System.Exception exception)
                {
                    state._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.bao Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    if (this.Owner.alkh.AuditNotionalMFScCompleted != null)
                    {
                        this.Owner.alkh.AuditNotionalMFScCompleted((object) this.Owner.alkh, new AuditNotionalMFScCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure with no inputs. The two-tier path calls getBranchCode and the proxy path calls
        /// GetBranchDetails.
        /// </summary>
        private sealed class baq
        {
            public AddonServiceClient alkl;
            public object userState;

            public void alkm()
            {
                AddonServiceClient client;
                AddonServiceClient.baq.CompletionState state = new AddonServiceClient.baq.CompletionState {
                    Owner = this,
                    _Exception = null,
                    mResult = null
                };
                try
                {
                    if (this.alkl.TwoTier)
                    {
                        state.mResult = new BLL.bllBasketBreakup(this.alkl.CurrentUserObj).getBranchCode();
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        state.mResult = client.GetBranchDetails();
                    }
                }
                catch (System.Exception exception)
                {
                    state._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.baq Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;

                public void RaiseCompleted()
                {
                    if (this.Owner.alkl.GetBranchDetailsCompleted != null)
                    {
                        // GetBranchDetailsCompleted receives the zip file, or null after a
                        // failure, at index 0.
                        this.Owner.alkl.GetBranchDetailsCompleted((object) this.Owner.alkl, new GetBranchDetailsCompletedEventArgs(new object[] { this.mResult }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure for SebiMtfOffsetdrcr: one OffDeCrExeParm object goes in and two zip files come
        /// out.
        /// </summary>
        private sealed class bas
        {
            public AddonServiceClient alkp;
            public Model.OffDeCrExeParm vGetOffDeCrExeParm;
            public object userState;

            public void alkq()
            {
                AddonServiceClient webClient;
                // tcOutputfile is a clsZipFile despite its prefix; it starts null.
                AddonServiceClient.bas.CompletionState result = new AddonServiceClient.bas.CompletionState { Owner = this, _Exception = null, mResult = null, tcOutputfile = null };
                try
                {
                    if (this.alkp.TwoTier)
                    {
                        // ref on the BLL, out on the proxy; in both cases the secondary file lands
                        // in result.tcOutputfile.
                        result.mResult = new BLL.bllOffsetDrCr(this.alkp.CurrentUserObj).SebiMtfOffsetdrcr(this.vGetOffDeCrExeParm, ref result.tcOutputfile);
                    }
                    else
                    {
                        webClient = ServiceFactory.CreateAddonServiceClient();
                        result.mResult = webClient.SebiMtfOffsetdrcr(out result.tcOutputfile, this.vGetOffDeCrExeParm);
                    }
                }
                catch (System.Exception exception)
                {
                    result._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(result.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.bas Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public Model.clsZipFile tcOutputfile;

                public void RaiseCompleted()
                {
                    if (this.Owner.alkp.SebiMtfOffsetdrcrCompleted != null)
                    {
                        // The results array is mResult then tcOutputfile.
                        this.Owner.alkp.SebiMtfOffsetdrcrCompleted((object) this.Owner.alkp, new SebiMtfOffsetdrcrCompletedEventArgs(new object[] { this.mResult, this.tcOutputfile }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        /// <summary>
        /// Closure for HRT entry details. An optional record number and an AllRecords flag go in; a
        /// zip file, a count and the client's RoleButton list come out.
        /// </summary>
        private sealed class bau
        {
            public AddonServiceClient alkt;
            /// <summary>
            /// Nullable, so a null record number is passed as-is to both paths.
            /// </summary>
            public System.Nullable<int> vRecordnumber;
            public bool AllRecords;
            public object userState;

            public void alku()
            {
                AddonServiceClient client;
                // vCount starts at 0 and is passed by ref to the BLL or by out to the proxy, so a
                // failed call may still report 0.
                AddonServiceClient.bau.CompletionState state = new AddonServiceClient.bau.CompletionState { Owner = this, _Exception = null, mResult = null, vCount = 0 };
                try
                {
                    if (this.alkt.TwoTier)
                    {
                        // As in the market rate refresh worker, the BLL fills the client's
                        // RoleButtonArrey and the next line copies it into RoleButton. A failing
                        // copy is reported together with a result already in mResult.
                        state.mResult = new BLL.BLLGlobaloffset(this.alkt.CurrentUserObj).getHRTEntryDetails(this.vRecordnumber, this.AllRecords, ref state.vCount, ref this.alkt.RoleButtonArrey);
                        this.alkt.RoleButton = new System.Collections.Generic.List<string>(this.alkt.RoleButtonArrey);
                    }
                    else
                    {
                        client = ServiceFactory.CreateAddonServiceClient();
                        // The proxy path puts the two out values first, count then RoleButton,
                        // ahead of the inputs, and writes RoleButton straight onto the client.
                        state.mResult = client.getHRTEntryDetails(out state.vCount, out this.alkt.RoleButton, this.vRecordnumber, this.AllRecords);
                    }
                }
                catch (System.Exception exception)
                {
                    state._Exception = exception;
                }
                System.Windows.Application.Current.Dispatcher.BeginInvoke(new Action(state.RaiseCompleted), new object[0]);
            }

            internal sealed class CompletionState
            {
                public AddonServiceClient.bau Owner;
                public System.Exception _Exception;
                public Model.clsZipFile mResult;
                public int vCount;

                public void RaiseCompleted()
                {
                    if (this.Owner.alkt.getHRTEntryDetailsCompleted != null)
                    {
                        // The results array is mResult, then the boxed vCount, then the client's
                        // RoleButton as it stands when this queued call runs.
                        this.Owner.alkt.getHRTEntryDetailsCompleted((object) this.Owner.alkt, new getHRTEntryDetailsCompletedEventArgs(new object[] { this.mResult, this.vCount, this.Owner.alkt.RoleButton }, this._Exception, false, this.Owner.userState));
                    }
                }
            }
        }

        private sealed partial class baw
        {
            /// <summary>
            /// Uses the same field layout as the other closures: the client, the inputs
            /// vGlobalOffsetMaster and useraction, and the pass-through userState.
            /// </summary>
            public AddonServiceClient alkx;
            public Model.GlobalOffsetMasterParam vGlobalOffsetMaster;
            public string useraction;
            public object userState;
        }
    }
}

/*
 * Extension helpers that run an action on a one-shot background worker, turn a form's state into a
 * one-letter operation code, and copy a list by cloning each element.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;

namespace FenraTo
{
    public static class Extended
    {
        /// <summary>
        /// The worker passed in is not used. A new BackgroundWorker is created, each handler
        /// removes itself when it fires, and the worker is disposed once the work completes. The
        /// call returns at once, and vMethod runs on a thread-pool thread.
        /// </summary>
        public static void Task(this BackgroundWorker vBackgroundWorker, Action vMethod)
        {
            vBackgroundWorker = new BackgroundWorker();
            RunWorkerCompletedEventHandler mRunWorkerCompletedEventHandler = null;
            DoWorkEventHandler mDoWorkEventHandler = null;
            mRunWorkerCompletedEventHandler = (obj, e) => {
                vBackgroundWorker.RunWorkerCompleted -= mRunWorkerCompletedEventHandler;
                vBackgroundWorker.Dispose();
            };
            mDoWorkEventHandler = (obj, e) => {
                vBackgroundWorker.DoWork -= mDoWorkEventHandler;
                vMethod();
            };
            vBackgroundWorker.RunWorkerCompleted += mRunWorkerCompletedEventHandler;
            vBackgroundWorker.DoWork += mDoWorkEventHandler;
            vBackgroundWorker.RunWorkerAsync();

        }
        /// <summary>
        /// Saved, and Created in Add style, give "I". Deleted gives "D" and Updated gives "U".
        /// Created in any other CRUD style gives "C", and every other state gives an empty string.
        /// </summary>
        public static string GetCurrentFormState(this AppControls.Operations vOperations)
        {
            string strOperation = String.Empty;
            switch (vOperations.CurrFormState)
            {
                case AppControls.FormStates.Saved:
                    strOperation = "I";
                    break;
                case AppControls.FormStates.Deleted:
                    strOperation = "D";
                    break;
                case AppControls.FormStates.Updated:
                    strOperation = "U";
                    break;
                case AppControls.FormStates.Created:
                    if (vOperations.CurrCRUDStyle == AppControls.CRUDStyle.Add)
                    {
                        strOperation = "I";
                    }
                    else { strOperation = "C"; }
                    break;
            }
            return strOperation;
        }

        /// <summary>
        /// Returns a new List holding each element's Clone result cast back to T. Elements are
        /// copied only as deeply as their own Clone goes.
        /// </summary>
        public static IList<T> Clone<T>(this IList<T> listToClone) where T : ICloneable
        {
            return listToClone.Select(item => (T)item.Clone()).ToList();
        }

    }
}

/*
 * Stands in for an IWorkbookOwner while holding it only through a WeakReference, so this wrapper
 * does not keep the owner reachable. Each member reads the target once into a local, checks it for
 * null, and forwards the call with the same arguments. With no owner, notifications are dropped,
 * IsUndoEnabled reports false and OnTransactionalChangeBegin returns null.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

namespace Infragistics.Reveal.Documents.Excel
{
    // Wraps IWorkbookOwner in a weak reference and forwards calls to its members to the wrapped object while the object
    // by the weak reference is alive
    internal class WeakWorkbookOwner : IWorkbookOwner
    {
        private readonly WeakReference _owner;

        internal WeakWorkbookOwner(IWorkbookOwner owner)
        {
            _owner = new WeakReference(owner);
        }

        /// <summary>
        /// Exposes the wrapped owner for callers that need it directly; null when the reference
        /// yields no IWorkbookOwner.
        /// </summary>
        internal IWorkbookOwner ActualOwner
        {
            get { return Utilities.GetWeakReferenceTarget(_owner) as IWorkbookOwner; }
        }

        public bool IsUndoEnabled
        {
            get
            {
                // Reading the target once means the object checked for null is the same one
                // queried, even if collection happens between the two steps.
                IWorkbookOwner owner = Utilities.GetWeakReferenceTarget(_owner) as IWorkbookOwner;
                return owner != null && owner.IsUndoEnabled;
            }
        }

        public void OnCellValueChange(WorksheetRow row, int columnIndex)
        {
            IWorkbookOwner owner = Utilities.GetWeakReferenceTarget(_owner) as IWorkbookOwner;

            if (owner != null)
            {
                owner.OnCellValueChange(row, columnIndex);
            }
        }

        /// <summary>
        /// Implemented explicitly, so this generic notification is reached only through an
        /// IWorkbookOwner reference; the direct cast lets a null target through to the check below.
        /// </summary>
        void IWorkbookOwner.OnChange<TContext, TValue>(
            TContext context,
            bool createUndoUnitIfUndoable,
            TValue oldValue,
            TValue newValue,
            ChangeInfo<TContext, TValue> changeInfo)
        {
            IWorkbookOwner owner = (IWorkbookOwner)Utilities.GetWeakReferenceTarget(_owner);

            if (owner != null)
            {
                owner.OnChange<TContext, TValue>(context, createUndoUnitIfUndoable, oldValue, newValue, changeInfo);
            }
        }

        public void OnConditionalFormatChange(WorksheetRegion region)
        {
            IWorkbookOwner owner = Utilities.GetWeakReferenceTarget(_owner) as IWorkbookOwner;

            if (owner != null)
            {
                owner.OnConditionalFormatChange(region);
            }
        }

        public void OnCustomViewApplied(CustomView view)
        {
            IWorkbookOwner owner = Utilities.GetWeakReferenceTarget(_owner) as IWorkbookOwner;

            if (owner != null)
            {
                owner.OnCustomViewApplied(view);
            }
        }

        public void OnSheetRemoving(Sheet sheet)
        {
            IWorkbookOwner owner = Utilities.GetWeakReferenceTarget(_owner) as IWorkbookOwner;

            if (owner != null)
            {
                owner.OnSheetRemoving(sheet);
            }
        }

        public object OnTransactionalChangeBegin(ExcelChangeAction changeType, string name)
        {
            IWorkbookOwner owner = Utilities.GetWeakReferenceTarget(_owner) as IWorkbookOwner;
            if (owner == null)
            {
                // With no owner there is no transaction token; whatever Begin returns is what
                // callers later pass to OnTransactionalChangeEnd or OnTransactionalChangeRollback.
                return null;
            }
            else
            {
                return owner.OnTransactionalChangeBegin(changeType, name);
            }
        }

        public void OnTransactionalChangeEnd(object beginReturnValue)
        {
            IWorkbookOwner owner = Utilities.GetWeakReferenceTarget(_owner) as IWorkbookOwner;

            if (owner != null)
            {
                owner.OnTransactionalChangeEnd(beginReturnValue);
            }
        }

        public void OnTransactionalChangeRollback(object beginReturnValue)
        {
            IWorkbookOwner owner = Utilities.GetWeakReferenceTarget(_owner) as IWorkbookOwner;

            if (owner != null)
            {
                owner.OnTransactionalChangeRollback(beginReturnValue);
            }
        }
    }
}

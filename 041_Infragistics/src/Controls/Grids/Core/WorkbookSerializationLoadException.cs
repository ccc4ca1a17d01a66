/*
 * Wraps a WorkbookSerializationLoadError value in an exception so the error value travels with
 * what is thrown.
 */
using System;

namespace Infragistics.Controls.Grids.Core
{
    internal class WorkbookSerializationLoadException : Exception
    {
        internal WorkbookSerializationLoadException(WorkbookSerializationLoadError error)
        {
            this.Error = error;
        }

        internal WorkbookSerializationLoadError Error { get; private set; }
    }
}

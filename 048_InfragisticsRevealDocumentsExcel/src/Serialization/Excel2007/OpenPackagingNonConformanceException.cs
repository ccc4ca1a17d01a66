/*
 * Exception raised when an Open Packaging package breaks conformance. It carries the offending
 * package part and a reason value. Its constructor is internal, so only this assembly can raise
 * it.
 */
using System;
using Infragistics.Reveal.Documents.Core.Packaging;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    public class OpenPackagingNonConformanceException : Exception
    {
        private IPackagePart packagePart;
        private OpenPackagingNonConformanceExceptionReason reason;
        
        
        /// <summary>
        /// The part argument is stored as given, and may be whatever the caller passes.
        /// </summary>
        internal OpenPackagingNonConformanceException(string message, IPackagePart packagePart, OpenPackagingNonConformanceExceptionReason reason)
            : base(message)
        {
            this.packagePart = packagePart;
            this.reason = reason;
        }

        public IPackagePart IPackagePart
        {
            get
            {
                return packagePart;
            }
        }

        public OpenPackagingNonConformanceExceptionReason Reason
        {
            get
            {
                return reason;
            }
        }

       
    }
}

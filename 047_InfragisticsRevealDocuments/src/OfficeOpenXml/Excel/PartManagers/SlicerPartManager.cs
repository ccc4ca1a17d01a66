/*
 * Describes the slicer part of an Excel package for the shared part-manager base, in the same way
 * as the slicer cache manager. It gives a fixed content type, a base part name for Excel only, and
 * a numbered flag. It has a single relationship type that does not change with conformance.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers
{
    internal abstract class SlicerPartManager : XmlPartManagerBase
    {
		public const string BasePartNameInExcel = @"/xl/slicers/slicer.xml";
		public const string ContentTypeValue = @"application/vnd.ms-excel.slicer+xml";

		/// <summary>
		/// This URI is the only relationship type here, and both conformance branches below return
		/// it.
		/// </summary>
		public const string RelationshipTypeValue = @"http://schemas.microsoft.com/office/2007/relationships/slicer";

		#region PartManagerBase Members

		public sealed override string ContentType
		{
			get { return ContentTypeValue; }
		}

        /// <summary>
        /// Any application other than Excel gets null, so callers must handle a missing name.
        /// </summary>
        public sealed override string GetPartName(OfficeApplication application)
        {
            if (application == OfficeApplication.Excel) return BasePartNameInExcel;

            return null;
        }

        /// <summary>
        /// Gets the relationship type value for the specified conformance
        /// </summary>
        public sealed override string GetRelationshipType(ST_ConformanceClass conformance)
        {
            switch (conformance)
            {
                // Any unlisted conformance value falls through to the transitional branch, so this
                // method never returns null.
                default:
                case ST_ConformanceClass.transitional:
                    return RelationshipTypeValue;
                case ST_ConformanceClass.strict:
                    return RelationshipTypeValue;
            }
        }

        public sealed override bool IsNumbered
        {
            get { return true; }
        } 
        #endregion //PartManagerBase Members
    }
}

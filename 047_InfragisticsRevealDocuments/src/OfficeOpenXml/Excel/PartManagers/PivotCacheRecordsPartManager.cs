using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers
{
    /// <summary>
    /// Describes pivot cache records parts. They are numbered, so a package may carry several, each
    /// with its own content type and relationship type below.
    /// </summary>
    internal abstract class PivotCacheRecordsPartManager : XmlPartManagerBase
    {
        public const string BasePartNameInExcel = @"/xl/pivotCache/pivotCacheRecords.xml";
		public const string ContentTypeValue = @"application/vnd.openxmlformats-officedocument.spreadsheetml.pivotCacheRecords+xml";

		public const string RelationshipTypeValueTransitional = @"http://schemas.openxmlformats.org/officeDocument/2006/relationships/pivotCacheRecords";
		public const string RelationshipTypeValueStrict = @"http://purl.oclc.org/ooxml/officeDocument/relationships/pivotCacheRecords";

		#region PartManagerBase Members

		public sealed override string ContentType
		{
			get { return ContentTypeValue; }
		}

		/// <summary>
		/// Gets the standard (fixed) name for the part given the specified target application.
		/// </summary>
		/// <param name="application">The target application</param>
		/// <returns>The fixed part name for the specified target application or <b>null</b> if
		/// the part is numbered (<see cref="IsNumbered"/> is <b>true</b>).</returns>
		/// <remarks>
		/// Some OOXML parts have the same name in all OOXML based applications (Word, Excel, PowerPoint)
		/// and for these the IsNumbered property will return <b>false</b> and the targetApplication parameter
		/// will be ignored. However, there's a set of parts for which the name depends on the file format itself.
		/// For instance, Docx uses <b>/word/theme/theme.xml</b> and Xlsx uses <b>/xl/theme/theme.xml</b>.
		/// Note that these are not numbered parts as would be for instance http://xxx/yyy/header1.xml
		/// for all object-model applications (including the WordProcessingML object-model which means Docx
		/// may have multiple headers in the package).
		/// </remarks>
		public sealed override string GetPartName(OfficeApplication application)
		{
			// Returns BasePartNameInExcel for Excel, whatever path that constant holds. Any other
			// application gets null.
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
				// Any value other than strict, including one outside the enum's defined members,
				// falls through to the transitional type.
				default:
				case ST_ConformanceClass.transitional:
					return RelationshipTypeValueTransitional;
				case ST_ConformanceClass.strict:
					return RelationshipTypeValueStrict;
			}
		}

        public sealed override bool IsNumbered
        {
            get { return true; }
        } 
        #endregion //PartManagerBase Members
    }
}

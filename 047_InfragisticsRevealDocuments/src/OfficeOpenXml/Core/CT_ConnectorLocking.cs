using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;


namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    /// <summary>
    /// Represents the CT_ConnectorLocking element.
    /// </summary>
	internal class CT_ConnectorLocking
    {
		#region Public Properties

		/// <summary>
        /// Gets or sets the noGrp attribute value.
        /// </summary>
		public bool NoGrp
        {
			// All locking flags are plain bools, so false is the same as the attribute being
			// absent.
			get;
			set;
        }

		/// <summary>
		/// Gets or sets the noSelect attribute value.
		/// </summary>
		public bool NoSelect
		{
			get;
			set;
		}
 
		/// <summary>
		/// Gets or sets the noRot attribute value.
		/// </summary>
		public bool NoRot
		{
			get;
			set;
		}

		/// <summary>
		/// Gets or sets the noChangeAspect attribute value.
		/// </summary>
		public bool NoChangeAspect
		{
			get;
			set;
		}
 
		/// <summary>
		/// Gets or sets the noMove attribute value.
		/// </summary>
		public bool NoMove
		{
			get;
			set;
		}

		/// <summary>
		/// Gets or sets the noResize attribute value.
		/// </summary>
		public bool NoResize
		{
			get;
			set;
		}

		/// <summary>
		/// Gets or sets the noEditPoints attribute value.
		/// </summary>
		public bool NoEditPoints
		{
			get;
			set;
		}
 
		/// <summary>
		/// Gets or sets the noAdjustHandles attribute value.
		/// </summary>
		public bool NoAdjustHandles
		{
			get;
			set;
		}

		/// <summary>
		/// Gets or sets the noChangeArrowheads attribute value.
		/// </summary>
		public bool NoChangeArrowheads
		{
			get;
			set;
		}
 
		/// <summary>
		/// Gets or sets the noChangeShapeType attribute value.
		/// </summary>
		public bool NoChangeShapeType
		{
			get;
			set;
		} 

		#endregion //Public Properties
	}
}

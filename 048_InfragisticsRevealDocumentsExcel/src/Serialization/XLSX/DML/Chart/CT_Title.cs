/*
 * Holds a chart title's parts: its text, layout, overlay flag, shape properties, text properties
 * and extensions. Each part is assigned by SetProperty as the matching child element is delivered.
 * In the sample, the title text is rich text inside tx and overlay is off. Nothing here reads or
 * writes XML directly.
 */
using System;
using System.Collections.Generic;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// CT_Title
	/// </summary>
	/// <example>
	/// xml sample
	/// <code language="xml">
	///	&lt;title&gt;
	///		&lt;tx&gt;
	///			&lt;rich&gt;
	///				&lt;a:bodyPr/&gt;
	///				&lt;a:lstStyle/&gt;
	///				&lt;a:p&gt;
	///					&lt;a:r&gt;
	///						&lt;a:rPr lang="en-US"/&gt;
	///						&lt;a:t&gt;["A" Series Name]&lt;/a:t&gt;
	///					&lt;/a:r&gt;
	///				&lt;/a:p&gt;
	///			&lt;/rich&gt;
	///		&lt;/tx&gt;
	///		&lt;overlay val="0"/&gt;
	///	&lt;/title&gt;
	/// </code>
	/// </example>
	internal class CT_Title : ISupportSetProperty
	{

		#region Properties

		/// <summary>
		/// Text of the title, held either as rich text or as a string reference inside CT_Tx.
		/// </summary>
		private CT_Tx txField;
		public CT_Tx Tx
		{
			get
			{
				return this.txField;
			}
			set
			{
				this.txField = value;
			}
		}

		private CT_Layout layoutField;
		public CT_Layout Layout
		{
			get
			{
				return this.layoutField;
			}
			set
			{
				this.layoutField = value;
			}
		}

		/// <summary>
		/// Whether the title overlays the chart, as in the sample's overlay val="0".
		/// </summary>
		private CT_Boolean overlayField;
		public CT_Boolean Overlay
		{
			get
			{
				return this.overlayField;
			}
			set
			{
				this.overlayField = value;
			}
		}

		private CT_ShapeProperties_DML spPrField;
		public CT_ShapeProperties_DML SpPr
		{
			get
			{
				return this.spPrField;
			}
			set
			{
				this.spPrField = value;
			}
		}

		private CT_TextBody_DML txPrField;
		public CT_TextBody_DML TxPr
		{
			get
			{
				return this.txPrField;
			}
			set
			{
				this.txPrField = value;
			}
		}

		private List<CT_Extension> extLstField;
		public List<CT_Extension> ExtLst
		{
			get
			{
				return this.extLstField;
			}
			set
			{
				this.extLstField = value;
			}
		}

		#endregion


		#region ISupportSetProperty Members
#pragma warning disable 1591
		/// <summary>
		/// Each known id replaces the previous value of its property, so a repeated child keeps
		/// only the last one. Unknown ids are ignored, and a value of the wrong type becomes null
		/// through the "as" cast.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.tx:
					this.Tx = value as CT_Tx;
					break;

				case ElementPropertyIds.layout:
					this.Layout = value as CT_Layout;
					break;

				case ElementPropertyIds.overlay:
					this.Overlay = value as CT_Boolean;
					break;

				case ElementPropertyIds.spPr:
					this.SpPr = value as CT_ShapeProperties_DML;
					break;

				case ElementPropertyIds.txPr:
					this.TxPr = value as CT_TextBody_DML;
					break;

				case ElementPropertyIds.extLst:
					// The extension list object is stored in a List<CT_Extension> property.
					this.ExtLst = value as CT_ExtensionList;
					break;

			}
		}
#pragma warning restore 1591

		#endregion

		/// <summary>
		/// Returns the runtime type's simple name, so a derived class reports its own name.
		/// </summary>
		public override string ToString()
		{
			Type toHelp = this.GetType();
			return toHelp == null ? base.ToString() : toHelp.Name;
		}

	}

}

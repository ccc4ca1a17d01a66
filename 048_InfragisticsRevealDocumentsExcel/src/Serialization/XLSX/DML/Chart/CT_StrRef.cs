/*
 * Holds a string reference for chart data: the formula text in F, the cached values read from the
 * workbook in StrCache, and an extension list. Each part is assigned by SetProperty as the
 * matching child element is delivered.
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
	/// CT_StrRef
	/// </summary>
	internal class CT_StrRef : ISupportSetProperty
	{

		#region Properties

		private string fField;
		public string F
		{
			get
			{
				return this.fField;
			}
			set
			{
				this.fField = value;
			}
		}

		private CT_StrData strCacheField;
		public CT_StrData StrCache
		{
			get
			{
				return this.strCacheField;
			}
			set
			{
				this.strCacheField = value;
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

		/// <summary>
		/// Ids other than f, strCache and extLst are ignored. Each "as" cast yields null for a
		/// value of the wrong type, which clears that property.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.f:
					// The formula is kept as raw text; nothing here parses or checks it.
					this.F = value as string;
					break;

				case ElementPropertyIds.strCache:
					this.StrCache = value as CT_StrData;
					break;

				case ElementPropertyIds.extLst:
					this.ExtLst = value as CT_ExtensionList;
					break;
			}
		}

		#endregion



		public override string ToString()
		{
			Type toHelp = this.GetType();
			return toHelp == null ? base.ToString() : toHelp.Name;
		}

	}
}

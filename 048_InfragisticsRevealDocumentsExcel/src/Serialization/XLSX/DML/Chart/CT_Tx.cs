/*
 * Holds the text of a chart element as rich text or as a string reference, whichever child element
 * is delivered through SetProperty. The Item property is separate storage that this class's
 * SetProperty never assigns.
 */
using System;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// CT_Tx
	/// </summary>
	internal class CT_Tx : ISupportSetProperty
	{

		#region Properties

		private object itemField;
		public object Item
		{
			get
			{
				return this.itemField;
			}
			set
			{
				this.itemField = value;
			}
		}

		#endregion

		public override string ToString()
		{
			Type toHelp = this.GetType();
			return toHelp == null ? base.ToString() : toHelp.Name;
		}

		#region ISupportSetProperty Members

		public CT_StrRef StrRef
		{
			get;
			set;
		}

		public CT_TextBody_DML Rich
		{
			get;
			set;
		}

		/// <summary>
		/// Explicit implementation, so the method is callable only through ISupportSetProperty. The
		/// rich and strRef ids each set their own property, and a value of the wrong type becomes
		/// null through the "as" cast.
		/// </summary>
		void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.rich:
					this.Rich = value as CT_TextBody_DML;
					break;

				case ElementPropertyIds.strRef:
					this.StrRef = value as CT_StrRef;
					break;


			}
		}

		#endregion
	}

}

/*
 * Holds the three solid fill colors of a value color scale, named min, mid and max to match the
 * stop positions. It has no Read or Write of its own. The colors are set as child objects through
 * SetProperty, and each id replaces the matching property.
 */
#region Using directives
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System.Diagnostics.CodeAnalysis;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml;

#endregion // Using directives
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	#region CT_ValueColors Class

	///<summary>
	///Class to represent CT_ValueColors complex type.
	///</summary>
	internal class CT_ValueColors : ISupportSetProperty 
	{
		#region Private Members

		/// <summary>
		/// Each color stays null until SetProperty receives its id, so code that uses them must
		/// allow any of the three to be missing.
		/// </summary>
		private CT_SolidColorFillProperties minColorField;
		
		private CT_SolidColorFillProperties midColorField;
		
		private CT_SolidColorFillProperties maxColorField;
		#endregion // Private Members

		#region Constructors

		public CT_ValueColors()
		{
		}
		
		#endregion // Constructors

		#region Public Methods

		public CT_SolidColorFillProperties MinColor 
		{
			get 
			{
				return this.minColorField;
			}
			set 
			{
				this.minColorField = value;
			}
		}
		
		public CT_SolidColorFillProperties MidColor 
		{
			get 
			{
				return this.midColorField;
			}
			set 
			{
				this.midColorField = value;
			}
		}
		
		public CT_SolidColorFillProperties MaxColor 
		{
			get 
			{
				return this.maxColorField;
			}
			set 
			{
				this.maxColorField = value;
			}
		}
		#endregion // Public Methods

		#region ISupportSetProperty Members

		/// <summary>
		/// Ids other than MinColor, MidColor and MaxColor are ignored, and a value that is not
		/// CT_SolidColorFillProperties is stored as null.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch(propId)
			{
			case ElementPropertyIds.MidColor:
				this.MidColor = value as CT_SolidColorFillProperties;
				break;
			case ElementPropertyIds.MaxColor:
				this.MaxColor = value as CT_SolidColorFillProperties;
				break;
			case ElementPropertyIds.MinColor:
				this.MinColor = value as CT_SolidColorFillProperties;
				break;
			}
		}

		#endregion // ISupportSetProperty Members

		#region ToString

		/// <summary>
		/// Returns human readable representation of this object.
		/// </summary>
		public override string ToString()
		{
			// Returns the runtime type name, so a subclass reports its own name rather than
			// "CT_ValueColors".
			Type type = this.GetType();
			if (null != type)
				return type.Name;

			return base.ToString();
		}
		#endregion // ToString
	}

	#endregion // CT_ValueColors Class
}

/*
 * Wraps a color-choice group and saves it as a solid-fill element with the "a" prefix. Save opens
 * the element, lets the group write its content inside it, and then closes it. The explicit
 * ISaveToXLSX members let callers save it generically: ElementName supplies the solid-fill name,
 * the same string CT_FillOverlayEffect.Save passes, and the interface Save forwards to the public
 * Save.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.Windows.Forms;
using System.Xml.XPath;
using System.Windows;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Rectangle = System.Drawing.Rectangle;
using Point = System.Drawing.Point;
using Size = System.Drawing.Size;
using Color = System.Drawing.Color;
using Matrix = System.Drawing.Drawing2D.Matrix;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_SolidColorFillProperties : ISupportSetProperty, ISaveToXLSX
	{
		#region Member Variables

		private EG_ColorChoice_DML _group;

		#endregion // Member Variables

		#region Constructor

		public CT_SolidColorFillProperties()
		{
		}

		#endregion // Constructor

		#region Public Properties

		
		/// <summary>
		/// Created on first access and never null afterward, so SetProperty and Save can call
		/// members on it without checks.
		/// </summary>
		public EG_ColorChoice_DML Group
		{
			get
			{
				if(this._group == null)
					this._group = new EG_ColorChoice_DML();
				return this._group;
			}
		}
		#endregion // Public Properties
		#region ISupportSetProperty Members...

		/// <summary>
		/// Only ids that the group's HasProperty accepts are applied; others are ignored without
		/// error.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			if (this.Group.HasProperty(propId))
			{
				this.Group.SetProperty(propId, value);
				return;
			}
		}

		#endregion

		#region ToString

		/// <summary>
		/// Returns the type name of this object.
		/// </summary>
		/// <returns>A string.</returns>
		public override string ToString()
		{
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}

		#endregion  // ToString


		#region XLSX Serialization Support

		#region Save

		public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");

			if (this.Group != null)
				this.Group.Save( partManager, saveManager, writer, null );

			writer.WriteEndElement();
		}
		#endregion

	    #region ISaveToXLSX Members

	    string ISaveToXLSX.ElementName
	    {
            get { return "http://purl.oclc.org/ooxml/drawingml/main/solidFill"; }
	    }

	    void ISaveToXLSX.Save(XmlPartManagerBase partManager, XmlWriteManager writer, string elementName, object saveManager)
	    {
            // saveManager is cast with as, so an object of any other type is passed on as null
            // rather than throwing here.
            this.Save(partManager, saveManager as WorkbookSaveManagerExcel2007, writer, elementName);
	    }

	    #endregion

	    #endregion // XLSX Serialization Support

	}
}

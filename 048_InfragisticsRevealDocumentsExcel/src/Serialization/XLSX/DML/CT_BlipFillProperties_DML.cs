/*
 * Reads and writes a DrawingML blipFill element for XLSX output. Read builds an instance from only
 * the dpi and rotWithShape attributes, and the blip and fill-mode values are assigned afterwards
 * through SetProperty. Save opens the element through the static Write method. It then adds blip,
 * srcRect and the fill-mode group as children and closes the element itself.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;


using System.Globalization;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_BlipFillProperties_DML:CT_BlipFillPropertiesBase, ISaveToXLSX, ISupportSetProperty
    {
		public CT_Blip_DML Blip { get; set; }

		//ContentOfBlipFillProperties
		private EG_FillModeProperties _group;
		/// <summary>
		/// Created on first access. SetProperty can therefore forward fill-mode ids to it, and Save
		/// can write it without first creating it.
		/// </summary>
		public EG_FillModeProperties Group
		{
			get
			{
				if (_group == null)
					_group = new EG_FillModeProperties();

				return _group;
			}
		}

		/// <summary>
		/// Only Blip is handled here, and every other id goes to the fill-mode group, which decides
		/// whether it applies. A value of the wrong type becomes null through the as cast.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch(propId)
			{
				case ElementPropertyIds.Blip: Blip = value as CT_Blip_DML; break;
				default:
					this.Group.SetProperty(propId, value);
					break;

			}
		}



		public static CT_BlipFillProperties_DML Read(XmlPartManagerBase pm)
		{
			uint? dpi = default;
			bool? rotWithShape = default;

			// Attributes with other names are skipped. A missing attribute leaves its value null,
			// so Write later leaves it out. A dpi that is not an unsigned integer makes uint.Parse
			// throw.
			foreach (var attribute in pm.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo attributeName = attribute.AttributeName;
				switch (attributeName.GetStrictQualifiedName(pm.DocumentManager))
				{
					case "dpi":
						dpi = uint.Parse(attribute.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;
					case "rotWithShape":
						rotWithShape = ST_OnOff.ParseBool(attribute.Value);
						break;
				}
			}

			CT_BlipFillProperties_DML instance = new CT_BlipFillProperties_DML
			{
				Dpi = dpi,
				RotWithShape = rotWithShape,
			};

			return instance;
		}

		/// <summary>
		/// Leaves the start element open so that Save can add children and then end it. Calling
		/// Write on its own leaves an element with no end.
		/// </summary>
		public static void Write(XmlPartManagerBase partManager, string elementName, uint? dpi = default, bool? rotWithShape = default)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");
			string valueAsString = null;
			string attributeName = null;

			if (dpi.HasValue)
			{
		
				attributeName = "dpi";

				valueAsString = dpi.Value.ToString(CultureInfo.CurrentCulture);

				partManager.XmlWriteManager.WriteAttribute(attributeName, valueAsString);
			}

			if (rotWithShape.HasValue)
			{
		
				attributeName = "rotWithShape";

				valueAsString = ST_OnOff.ToString(rotWithShape.Value);

				partManager.XmlWriteManager.WriteAttribute(attributeName, valueAsString);
			}

		}

		/// <summary>
		/// Children go in the order blip, srcRect, fill-mode, each only when present. They come
		/// before the single WriteEndElement that matches the start element opened by Write.
		/// </summary>
		public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			Write(partManager, elementName: elementName, dpi: Dpi, rotWithShape: RotWithShape);
		
			var blip = Blip;
			if 	(blip != null)
				DMLExtensions.Save(blip, partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/blip");

			var srcRect = this.SrcRect; 

			if (srcRect != null)
				DMLUtils.Write_CT_RelativeRect(partManager, srcRect, "http://purl.oclc.org/ooxml/drawingml/main/srcRect");


			if (Group != null)
				Group.Save(partManager, saveManager, writer, elementName);
			writer.WriteEndElement();
		}


		string ISaveToXLSX.ElementName { get => "http://purl.oclc.org/ooxml/drawingml/main/blipFill"; }



		/// <summary>
		/// A saveManager of any other type reaches Save as null.
		/// </summary>
		void ISaveToXLSX.Save(XmlPartManagerBase partManager, XmlWriteManager writer, string elementName, object saveManager)
		{
			Save(partManager, saveManager: saveManager as WorkbookSaveManagerExcel2007, writer: writer, elementName);
		}
    }
    
}

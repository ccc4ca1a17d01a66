/*
 * Extends the base OLE item with a DDE values child and converts its name, icon, advise and
 * preferPic attributes between XML and nullable values. Read fills out parameters from the
 * attributes of the current element and turns the boolean text into values through
 * ST_OnOff.ParseBool. Write opens the named element and writes each non-null argument through
 * ST_OnOff.ToString. Both methods are static and neither reads nor sets the Values property.
 */
using System;

using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    #region CT_OleItem_SML2009 Class

	/// <summary>
	/// Represents CT_OleItem
	/// </summary>	
	internal class CT_OleItem_SML2009 : Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_OleItem
	{
		#region Member Variables

		/// <summary>
		/// Schema defaults for the three flags. Read leaves an absent flag null instead of applying
		/// these. Write emits a flag even when it equals its default.
		/// </summary>
		internal const bool DefaultPreferPic = false;
		internal const bool DefaultAdvise = false;
		internal const bool DefaultIcon = false;
		
		private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_DdeValues valuesField;

		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="CT_OleItem_SML2009"/> class.
		/// </summary>
		public CT_OleItem_SML2009()
		{
		}

		#endregion // Constructor

		#region Properties

		/// <summary>
		/// Gets/Sets the values of the <see cref="CT_DdeValues CT_DdeValues"/> instance
		/// </summary>
		public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_DdeValues Values
		{
			get { return this.valuesField; }
			set { this.valuesField = value; }
		}

		#endregion // Properties

		#region AttributeMethods

		#region Read

		internal static void Read(XmlPartManagerBase partManager, out String name, out bool? icon, out bool? advise, out bool? preferPic)
		{
			// All four outputs start as null, so absent attributes are reported as null. Attribute
			// names that are not recognised fall through the switch and leave the outputs
			// unchanged.
			name = default(String);
			icon = default(bool?);
			advise = default(bool?);
			preferPic = default(bool?);

			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedName = attributeValue.AttributeName;
				string name_local = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (name_local)
				{
                    case "name":
						{
							name = attributeValue.Value;
						}
						break;
                    case "icon":
						{
							// icon, advise and preferPic all use the same ST_OnOff.ParseBool
							// conversion, so they accept the same text forms.
							icon = ST_OnOff.ParseBool(attributeValue.Value);
						}
						break;
                    case "advise":
						{
							advise = ST_OnOff.ParseBool(attributeValue.Value);
						}
						break;
                    case "preferPic":
						{
							preferPic = ST_OnOff.ParseBool(attributeValue.Value);
						}
						break;
				}
			}
		}

		#endregion Read

		#region Write

		internal static void Write(XmlPartManagerBase partManager, string elementName, bool? advise, bool? icon, bool? preferPic, string name)
		{
			// The element is opened but not closed, so any child content can follow after this
			// returns.
			partManager.XmlWriteManager.WriteStartElement(elementName, null);
			string value = default(string);

			string name_local = null;

			// Attributes go out in the order advise, icon, preferPic, name. For example, advise
			// true and name "x" with the other two null gives two attributes, advise first and
			// then name.
			if (advise != null)
			{
				name_local = "advise";
				value = ST_OnOff.ToString(advise.Value);
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

			if (icon != null)
			{
				name_local = "icon";
				value = ST_OnOff.ToString(icon.Value);
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

			if (preferPic != null)
			{
				name_local = "preferPic";
				value = ST_OnOff.ToString(preferPic.Value);
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

			if (name != null)
			{
				name_local = "name";
				value = name;
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

		}

		#endregion Write
	
		#endregion AttributeMethods
    }
    #endregion CT_OleItem_SML2009 Class
}

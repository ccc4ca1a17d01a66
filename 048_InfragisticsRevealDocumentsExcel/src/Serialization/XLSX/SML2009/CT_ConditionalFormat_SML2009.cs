/*
 * Holds the 2009 extension data of a conditional format entry and moves its four attributes
 * (priority, scope, type and id) between XML and nullable values. Read walks the attributes of the
 * element the read manager is currently on, matches each one by its strict qualified name and
 * fills the matching out parameter. Write opens an element with the given name and adds only the
 * attributes whose arguments are non-null. Both static methods work through parameters, not
 * through the instance properties, which are plain storage.
 */
using System;
using System.Globalization;

using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{
    #region CT_ConditionalFormat_SML2009 Class

	/// <summary>
	/// Represents CT_ConditionalFormat
	/// </summary>	
	internal class CT_ConditionalFormat_SML2009
	{
		#region Member Variables

		/// <summary>
		/// Schema defaults. Read does not put them in place of absent attributes, which stay null.
		/// Write does not drop a value that equals them; a scope of selection is still written.
		/// </summary>
		internal const ST_Type DefaultType = ST_Type.none;
		internal const ST_Scope DefaultScope = ST_Scope.selection;
		
		private Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_PivotAreas pivotAreasField;
		
		private CT_ExtensionList extLstField;
		
		/// <summary>
		/// A null value here means the scope attribute was absent, which is different from the
		/// attribute being present with its default.
		/// </summary>
		private ST_Scope? scopeField;
		
		private ST_Type? typeField;
		
		private uint? priorityField;
		
		private string idField;
		
		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="CT_ConditionalFormat_SML2009"/> class.
		/// </summary>
		public CT_ConditionalFormat_SML2009()
		{
		}

		#endregion // Constructor

		#region Properties

		/// <summary>
		/// Gets/Sets the values of the <see cref="CT_PivotAreas CT_PivotAreas"/> instance
		/// </summary>
		public Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML.CT_PivotAreas PivotAreas
		{
			get { return this.pivotAreasField; }
			set { this.pivotAreasField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the values of the <see cref="CT_ExtensionList CT_ExtensionList"/> instance
		/// </summary>
		public CT_ExtensionList ExtLst
		{
			get { return this.extLstField; }
			set { this.extLstField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the value of the scope attribute
		/// </summary>
		public ST_Scope? Scope
		{
			get { return this.scopeField; }
			set { this.scopeField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the value of the type attribute
		/// </summary>
		public ST_Type? Type
		{
			get { return this.typeField; }
			set { this.typeField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the value of the priority attribute
		/// </summary>
		public uint? Priority
		{
			get { return this.priorityField; }
			set { this.priorityField = value; }
		}
	
		/// <summary>
		/// Gets/Sets the value of the id attribute
		/// </summary>
		public string Id
		{
			get { return this.idField; }
			set { this.idField = value; }
		}
	
		#endregion // Properties

		#region AttributeMethods

		#region Read

		internal static void Read(XmlPartManagerBase partManager, out ST_Scope? scope, out ST_Type? type, out uint? priority, out string id)
		{
			// Every out value starts as null, so an attribute missing from the element comes back
			// as null, not as DefaultScope or DefaultType.
			scope = default(ST_Scope?);
			type = default(ST_Type?);
			priority = default(uint?);
			id = default(string);

			// Attributes with other names fall through the switch and are skipped. If a name
			// repeats, the later value overwrites the earlier one.
			foreach (AttributeValue attributeValue in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedName = attributeValue.AttributeName;
				string name_local = qualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (name_local)
				{
                    case "scope":
						{
							// The fallback passed here is ST_Scope.selection, the same value as
							// DefaultScope.
							scope = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_Scope>(attributeValue.Value, ST_Scope.selection);
						}
						break;
                    case "type":
						{
							type = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_Type>(attributeValue.Value, ST_Type.none);
						}
						break;
                    case "priority":
						{
							// Parsed with the invariant culture. Text that is not a whole number
							// from 0 to 4294967295, such as "-1" or "4294967296", makes
							// UInt32.Parse throw, and the exception ends the whole read.
							priority = UInt32.Parse(attributeValue.Value, CultureInfo.InvariantCulture);
						}
						break;
                    case "id":
						{
							id = attributeValue.Value;
						}
						break;
				}
			}
		}

		#endregion Read

		#region Write

		internal static void Write(XmlPartManagerBase partManager, string elementName, uint? priority, ST_Scope? scope, ST_Type? type, string id)
		{
			// Opens the element and leaves it open. No end tag is written here, so any child
			// content and the closing tag come after this method returns.
			partManager.XmlWriteManager.WriteStartElement(elementName, null);
			string value = default(string);

			string name_local = null;

			// Each attribute is written only when its argument is non-null, always in the order
			// priority, scope, type, id. This order differs from Read's parameter order. For
			// example, priority 3 with everything else null writes just priority="3".
			if (priority != null)
			{
				name_local = "priority";
				value = priority.Value.ToString(CultureInfo.InvariantCulture);
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

			if (scope != null)
			{
				name_local = "scope";
				value = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_Scope>(scope.Value);
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

			if (type != null)
			{
				name_local = "type";
				value = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_Type>(type.Value);
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

			if (id != null)
			{
				name_local = "id";
				value = id;
				partManager.XmlWriteManager.WriteAttribute(name_local, value);
			}

		}

		#endregion Write
	
		#endregion AttributeMethods
    }
    #endregion CT_ConditionalFormat_SML2009 Class
}

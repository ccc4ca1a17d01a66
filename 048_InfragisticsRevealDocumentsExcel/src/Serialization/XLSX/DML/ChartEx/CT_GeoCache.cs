using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	/// <summary>
	/// Provides cached geo data maps chart extension data.
	/// </summary>
	internal class CT_GeoCache : ISupportSetProperty
	{
		#region Members
		string providerField;
		#endregion //Members
	
		/// <summary>
		/// Provides access to the current CT_GeoCache as ISupportSetProperty
		/// </summary>
		ISupportSetProperty ISetProps { get { return this; } }
		
		#region Partial Classes

		#endregion //Partial Classes

		#region Constructor
		public CT_GeoCache() : base() { }
		#endregion //Constructor
		
		#region ISetProperty Methods

		void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				// Binary and Clear are each set once per child; a later element of the same kind
				// replaces the earlier value.
				case ElementPropertyIds.Binary:
					this.Binary = value as string;
					break;
				
				case ElementPropertyIds.Clear:
					this.Clear = value as CT_Clear;
					break;
				
			}
		}
		#endregion //ISetProperty Methods
			
		#region Public Properties
		/// <summary>
		/// Gets or sets the binary
		/// </summary>
        public string Binary { get; set; }
		/// <summary>
		/// Gets or sets the clear
		/// </summary>
		public CT_Clear Clear { get; set; }
		/// <summary>
		/// Gets or sets the provider
		/// </summary>
		public string Provider
        {
            get { return this.providerField; }
            set { this.providerField = value; }
        }
		#endregion //Public Properties
		
		
		#region Util methods

		/// <summary>
		/// Reads the element of type CT_GeoCache from the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when reading the xml</param>
		/// <param name="provider">Receives the provider</param>
		internal static  void Read( XmlPartManagerBase partManager
								,out string provider)
		{
            provider = null;
            // Only the provider attribute is recognised; any other attribute is skipped.
            foreach (AttributeValue attrVal in ((IEnumerable<AttributeValue>)partManager.XmlReadManager.CurrentElementAttributes))
            {
                QualifiedNameInfo attributeName = attrVal.AttributeName;
                string localQualifiedName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (localQualifiedName)
                {
                    case "provider":
                        provider = attrVal.Value;
                        break;

                }
            }		
        }

		/// <summary>
		/// Writes the element of type CT_GeoCache to the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when writing the xml</param>
        /// <param name="elementName">The name of the element to write to the xml</param>
		/// <param name="provider">The provider to use when writing the element</param>
		internal static void Write(XmlPartManagerBase partManager, string elementName, string provider)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			string unqualifiedAttr = null;
			string qualifiedAttr = null;
			// A null provider leaves the attribute out, and it reads back as null.
			if (provider != null)
			{
				qualifiedAttr = "provider";
				unqualifiedAttr = provider;
				partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			}
		}
		#endregion //Util methods

		
		#region Util methods

		/// <summary>
		/// Returns the name of the type.
		/// </summary>
		public override string ToString()
		{
			// GetType never returns null on an instance, so this returns the type name.
			Type type = this.GetType();
			if (type != null)
				return type.Name;
			return base.ToString();
		}
		#endregion //Util methods
	}

}

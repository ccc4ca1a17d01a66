namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	using System.ComponentModel.Design.Serialization;
	using System.Xml.Serialization;
	using Infragistics.Reveal.Documents.Excel.Serialization.Save;
	using Infragistics.Reveal.Documents.Excel.Serialization.Utilities;
	using Infragistics.Reveal.Documents.Excel.Serialization.Read;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
 
    // CT_CrossBetween  
	internal class CT_CrossBetween
	{
		
		private ST_CrossBetween valField;
		
		/// <remarks/>
		public ST_CrossBetween Val 
		{
			get { return this.valField; }
			set { this.valField = value; }
		}
 
		#region ReadElementBaseMethod
		/// <summary>
		/// Starts from between, and the parser also falls back to between. A missing val and an
		/// unrecognized val are therefore treated the same.
		/// </summary>
		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out ST_CrossBetween val)
{
			val = ST_CrossBetween.between;
			foreach (var b in partManager.XmlReadManager.CurrentElementAttributes)
						{
							var c = b.AttributeName;
							string localName = c.GetStrictQualifiedName(partManager.DocumentManager);
							switch ( localName )
							{
								case "val":
									val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_CrossBetween>(b.Value, ST_CrossBetween.between);
									break;
							}
							
						}
		}
		#endregion
		#region WriteElementBaseMethod
		/// <summary>
		/// Writes the enum's attribute string as val under the "c" prefix. The element is left open
		/// for the caller to close.
		/// </summary>
		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, ST_CrossBetween val)
{
		
			partManager.XmlWriteManager.WriteStartElement( elementName, "c" );
 
			string strVal = null;
			string localName = null;
			localName = "val";
			strVal = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_CrossBetween>(val);
			partManager.XmlWriteManager.WriteAttribute(localName, strVal );
		}
		#endregion

		public override string ToString()
		{
			return GetType() == null ? base.ToString() : GetType().Name;
		}
	}
}

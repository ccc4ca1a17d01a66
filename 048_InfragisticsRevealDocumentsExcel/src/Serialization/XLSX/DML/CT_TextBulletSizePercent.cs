/*
 * Keeps one integer for a bullet size element and moves it to and from the XML attribute val. Read
 * scans the current element's attributes for val and returns it through an out parameter. Write
 * opens an element with "a" as its second argument and always writes val. Callers fill and read
 * the Val property, since these static methods do not touch an instance.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using System;
using System.Globalization;

using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	/// <summary>
	/// CT_TextBulletSizePercent
	/// </summary>
	internal class CT_TextBulletSizePercent
	{
		#region Members
		#endregion Members
		#region Properties
			#region Val
		public int Val
		{
			get { return this.valField; }
			set { this.valField = value; }
		}
			#endregion Val
		#endregion Properties

        #region Methods
            #region Read
        internal static void Read ( XmlPartManagerBase partManager, 
					out int val
			            )
        {
			// val starts at 0, so an element without a val attribute reads as 0, the same result
			// as an explicit "0".
			val = 0;
			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qni = av.AttributeName;

                string attributeName = qni.GetStrictQualifiedName (partManager.DocumentManager);
                switch (attributeName)
                {
					case "val":
		                // Non-numeric text throws FormatException and text outside Int32 throws
		                // OverflowException. When val appears twice, the later value wins.
		                val = int.Parse (av.Value, CultureInfo.InvariantCulture);
                        break;
              }
         }
		}
            #endregion Read
            #region Write
        internal static void Write(XmlPartManagerBase partManager,
					string elementName, 
					int val
      				        )
        {
			// val is not nullable, so the attribute is always emitted, with 150 written as "150"
			// in the invariant culture. No element end is written here.
			partManager.XmlWriteManager.WriteStartElement (elementName, "a");
			string strValue = null;
			string attributeName;
			attributeName = "val";
			strValue = val.ToString (CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
		}
			#endregion Write
			#region ToString
		public override string ToString()
		{
		    Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
			#endregion ToString

#endregion Methods
		#region Private Members and Constructors
		public CT_TextBulletSizePercent() {}
		private int valField;
		#endregion Private Members and Constructors
	}
}

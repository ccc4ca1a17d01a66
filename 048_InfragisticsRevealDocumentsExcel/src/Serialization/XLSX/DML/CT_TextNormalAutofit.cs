/*
 * Holds two optional integers, a font scale and a line spacing reduction, and converts them to and
 * from XML attributes. Read returns each one through an out parameter and leaves it null when the
 * attribute is absent. Write emits only the attributes whose arguments have values. Callers set
 * and read the properties between these static calls, since the methods never touch an instance.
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
	/// CT_TextNormalAutofit
	/// </summary>
	internal class CT_TextNormalAutofit
	{
		#region Members
		/// <summary>
		/// Read and Write here never substitute these constants, so an absent attribute still reads
		/// as null and the caller decides whether to apply the defaults.
		/// </summary>
		internal const int DefaultLnSpcReduction = 0;
		internal const int DefaultFontScale = 100000 ;
		#endregion Members
		#region Properties
			#region FontScale
		public int? FontScale
		{
			get { return this.fontScaleField; }
			set { this.fontScaleField = value; }
		}
			#endregion FontScale
			#region LnSpcReduction
		public int? LnSpcReduction
		{
			get { return this.lnSpcReductionField; }
			set { this.lnSpcReductionField = value; }
		}
			#endregion LnSpcReduction
		#endregion Properties

        #region Methods
            #region Read
        internal static void Read ( XmlPartManagerBase partManager, 
					out int? fontScale, 
					out int? lnSpcReduction
			            )
        {
			// Both outs start as null, so a missing attribute stays distinct from an explicit 0 or
			// 100000.
			fontScale = null;
			lnSpcReduction = null;
			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qni = av.AttributeName;

                string attributeName = qni.GetStrictQualifiedName (partManager.DocumentManager);
                switch (attributeName)
                {
					case "fontScale":
		                // int.Parse with the invariant culture turns "62500" into 62500.
		                // Non-numeric text throws and stops the read, and an attribute that
		                // appears twice keeps its later value.
		                fontScale = int.Parse (av.Value, CultureInfo.InvariantCulture);
                        break;
					case "lnSpcReduction":
		                lnSpcReduction = int.Parse (av.Value, CultureInfo.InvariantCulture);
                        break;
              }
         }
		}
            #endregion Read
            #region Write
        /// <summary>
        /// Both arguments default to null, and calling with neither writes a start element with no
        /// attributes. No element end is written here.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager,
					string elementName, 
					int? fontScale = null, 
					int? lnSpcReduction = null
      				        )
        {
			partManager.XmlWriteManager.WriteStartElement (elementName, "a");
			string strValue = null;
			string attributeName;
			// fontScale is always written before lnSpcReduction, whatever order the caller names
			// the arguments in, and each value uses the invariant culture.
			if (fontScale.HasValue)
			{
				attributeName = "fontScale";
				strValue = fontScale.Value.ToString (CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (lnSpcReduction.HasValue)
			{
				attributeName = "lnSpcReduction";
				strValue = lnSpcReduction.Value.ToString (CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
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
		public CT_TextNormalAutofit() {}
		private int? fontScaleField;
		private int? lnSpcReductionField;
		#endregion Private Members and Constructors
	}
}

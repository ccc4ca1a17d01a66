namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

    /// <summary>
    /// (Alpha Modulate Fixed Effect) This element specifies a modulate alpha effect where the opacity of the specified color is fixed to a specified opacity value. This is different from other modulation effect in that it modulates an absolute percentage to be applied to all colors specified lower in the tree.
    /// </summary>
    /// <remarks><para>These effects are applied in document order. They are applied to containers, and they modulate the toggle-able effects that follow the modulation effect.</para></remarks>
    internal class CT_AlphaModulateFixedEffect
    {
        #region Constants

        // Default values
        internal const int DefaultAmt = 100000;

        #endregion
        //Constants

        #region Member Variables

        private int? amtField;

        #endregion
        //CT_AlphaModulateFixedEffect

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="CT_AlphaModulateFixedEffect"/> class.
        /// </summary>
        public CT_AlphaModulateFixedEffect()
        {
        }
        #endregion //Constructor

        #region Properties

        #region Amt
        /// <summary>
        /// Gets or sets the Amt value 
        /// </summary>
        /// <remarks>
        /// <para class="body">This attribute specifies the percentage used to calculate the intermediate fixed opacity of the modulation. For example, if the original color specified a 50% opacity and the amount attribute in this element specified a 20% opacity, the result would be a 10% opacity. If the original color alpha was 50% and the amount attribute specified 300%, the result would be a 100% opacity.</para>
        /// </remarks>
        public int? Amt
        {
            get
            {
                return this.amtField;
            }
            set
            {
                this.amtField = value;
            }
        }
        #endregion //Amt
        #endregion //Properties

        #region Methods
        #region Read
        /// <summary>
        /// Starts from null so a missing amt attribute can be told apart from an explicit value;
        /// DefaultAmt is not applied here.
        /// </summary>
        internal static void Read(XmlPartManagerBase partManager, out int? amt)
        {
			amt = null; 
			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
                var attrQualifiedName = av.AttributeName;
                string attrName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (attrName)
				{
					// Int32.Parse throws on text that is not an integer or that overflows Int32;
					// the invariant culture keeps digit parsing the same on every machine.
					case "amt": amt = (int)Int32.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture); break;
				}
			}
        }
        #endregion //Read

		#region Write
		/// <summary>
		/// Opens the element but does not close it, so the caller must write any children and end
		/// the element itself.
		/// </summary>
		internal static void Write(XmlPartManagerBase partManager, string elementName, int? amt = null)        
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");
			string value = null;
			string attrName = null;
// A null amount writes no attribute at all, which keeps an absent attribute absent after a load
// and save.
if (amt != null)
{
    attrName = "amt"; value = amt.Value.ToString(System.Globalization.CultureInfo.InvariantCulture); partManager.XmlWriteManager.WriteAttribute(attrName, value);
}
		}
		#endregion //Write
        #region ToString
        /// <summary>
        /// Returns the name of the type
        /// </summary>
        /// <returns>The name of the type</returns>
        public override string ToString()
        {
            Type t = this.GetType();
            return (t == null) ? base.ToString() : t.Name;
        }
        #endregion //ToString
        #endregion //Methods
    }
}

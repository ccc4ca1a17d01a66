/*
 * Holds a single optional on/off flag and moves it between the val attribute of an XML element and
 * a nullable bool. Read scans the current element's attributes and Write emits a start tag with
 * that attribute. ValResolved turns an absent value into true.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    internal class CT_BooleanProperty
    {
        #region Members

        /// <summary>
        /// Value that ValResolved reports when no val attribute was present.
        /// </summary>
        internal const bool DefaultVal = true;

        #endregion Members

        #region Constructor

         public CT_BooleanProperty()
         { }
 
        #endregion Constructor

        #region Properties

        #region Public Properties 
        public bool? Val { get; set; }

        public bool ValResolved
        {
            // A null Val resolves to DefaultVal, so an element written without val reads as on;
            // only an explicit value can turn the flag off.
            get { return (this.Val == null) ? DefaultVal : this.Val.Value; }
        }
        #endregion Public Properties 
 
        internal static void Read(XmlPartManagerBase partManager,
            out bool? val)
        {
            // Starts as null so that an element without a val attribute can be told apart from an
            // explicit false.
            val = null; 

			foreach ( AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes )
            {
                QualifiedNameInfo attrQualifiedName = attrValue.AttributeName;
                string attrStrictQualifiedName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
                // Attribute names are compared after GetStrictQualifiedName normalizes them
                // through the document manager; any name other than val falls through and is
                // ignored.
                switch (attrStrictQualifiedName)
                {
                    case "val":
                        val = ST_OnOff.ParseBool(attrValue.Value); 
                        break; 
                }
            }
        }

        internal static void Write(XmlPartManagerBase partManager, string elementName, bool? val = null)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrStringValue = null;
            string attrName = null;
            // A null val writes the bare start tag, which ValResolved later reads back as true.
            if (val != null)
            {
                attrName = "val";
                attrStringValue = ST_OnOff.ToString(val.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrStringValue);
            }
        }

        #endregion Properties 

        #region Methods

        #region Read


        #endregion // Read

        #region Write


        #endregion // Write

        #region Member Methods
        #region Public Methods 

        /// <summary>
        /// Returns the short runtime type name, so a derived class reports its own name.
        /// </summary>
        public override string ToString()
        {
            var type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }

        #endregion Public Methods 
        #endregion Methods 

        #endregion Member Methods


    }
}

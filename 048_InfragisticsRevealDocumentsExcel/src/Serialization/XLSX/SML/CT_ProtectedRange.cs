/*
 * Describes a protected cell range by its name, covered ranges, password text and security
 * descriptor, all carried as attributes. Read collects them into plain out values, leaving null
 * for any attribute that is not present, and Write emits the non-null ones. Only sqref is
 * converted: ST_Sqref.Parse reads it and ToXLSX writes it back, while the other three pass through
 * as unchanged strings.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    internal class CT_ProtectedRange
    {
        #region Constructor

        public CT_ProtectedRange()
         { }

        #endregion Constructor
 
        #region Properties

        #region Public Properties 
        public string Password { get; set; }

        public ST_Sqref Sqref { get; set; }

        public string Name { get; set; }

        public string SecurityDescriptor { get; set; }
        #endregion Public Properties 

        #endregion Properties
 

        #region Methods


        #region Read

        internal static void Read( XmlPartManagerBase partManager, 
            out string password,
            out ST_Sqref sqref,
            out string name,
            out string securityDescriptor )
        {
            // Every output starts null, so a missing attribute is reported as null rather than as
            // an empty string.
            password = null;
            sqref = null;
            name = null;
            securityDescriptor = null;

            // Attributes other than the four recognized names are skipped.
            foreach ( AttributeValue attrValue in partManager.XmlReadManager.CurrentElementAttributes )
            {
                QualifiedNameInfo attrQualifiedName = attrValue.AttributeName;
                string attrStrictQualifiedName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
                switch ( attrStrictQualifiedName )
                {
                    case "password":
                        // The password attribute is copied exactly as stored in the file; nothing
                        // here hashes or decodes it.
                        password = attrValue.Value; 
                        break; 
                    case "sqref":
                        sqref = ST_Sqref.Parse(attrValue.Value); 
                        break; 
                    case "name":
                        name = attrValue.Value; 
                        break; 
                    case "securityDescriptor":
                        securityDescriptor = attrValue.Value; 
                        break; 
                }
            }
        }

        #endregion // Read

        #region Write

        /// <summary>
        /// The parameter order is password, securityDescriptor, name, sqref, which differs from
        /// Read's output order, so positional calls must follow this list. Attributes come out in
        /// the same order and each is skipped when null, so with all four null only the start tag
        /// is written.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager, 
            string elementName,
            string password,
            string securityDescriptor,
            string name,
            ST_Sqref sqref
            )
        {
            partManager.XmlWriteManager.WriteStartElement(elementName);
            string attrStringValue = null;
            string attrName = null;
            if ( password != null )
            {
                attrName = "password";
                attrStringValue = password; 
                partManager.XmlWriteManager.WriteAttribute(attrName, attrStringValue);
            }

            if ( securityDescriptor != null )
            {
                attrName = "securityDescriptor";
                attrStringValue = securityDescriptor; 
                partManager.XmlWriteManager.WriteAttribute(attrName, attrStringValue);
            }

            if ( name != null )
            {
                attrName = "name";
                attrStringValue = name; 
                partManager.XmlWriteManager.WriteAttribute(attrName, attrStringValue);
            }

            if ( sqref != null )
            {
                attrName = "sqref";
                attrStringValue = sqref.ToXLSX();
                partManager.XmlWriteManager.WriteAttribute(attrName, attrStringValue);
            }

		}

        #endregion // Write

        #region Instance Methods

        #region Public Methods 

        public override string ToString()
        {
            var type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }
        #endregion Public Methods 

        #endregion // Instance Methods

        #endregion Methods 
    }
}

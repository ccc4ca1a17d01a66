using System;
using Infragistics.Reveal.Documents.OfficeOpenXml;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    /// <summary>
    /// Holds cell protection: the locked and hidden flags, each null when absent.
    /// </summary>
    internal class CT_CellProtection
    {
        #region Public Properties

        /// <summary>
        /// The locked.
        /// </summary>
        public bool? Locked { get; set; }

        /// <summary>
        /// The hidden.
        /// </summary>
        public bool? Hidden { get; set; }

        #endregion Public Properties
        #region Internal Methods
        #region Read

        /// <summary>
        /// The read.
        /// </summary>
        /// <param name="partManager">
        /// Current part manager.
        /// </param>
        /// <param name="locked">
        /// The locked.
        /// </param>
        /// <param name="hidden">
        /// The hidden.
        /// </param>
        internal static void Read(XmlPartManagerBase partManager, out bool? locked, out bool? hidden)
        {
            // Both flags start as null, so an element with no attributes gives two nulls, not
            // false.
            locked = null;
            hidden = null;

            foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var strictQualifiedName = attr.AttributeName.GetStrictQualifiedName(partManager.DocumentManager);

                switch (strictQualifiedName)
                {
                    case Constants.ATTR_LOCKED:
                        locked = ST_OnOff.ParseBool(attr.Value);
                        break;
                    case Constants.ATTR_HIDDEN:
                        hidden = ST_OnOff.ParseBool(attr.Value);
                        break;
                }
            }
        }

        #endregion Read
        #region Write

        /// <summary>
        /// The write.
        /// </summary>
        /// <param name="partManager">
        /// The part manager.
        /// </param>
        /// <param name="elementName">
        /// The element name.
        /// </param>
        /// <param name="hidden">
        /// The hidden.
        /// </param>
        /// <param name="locked">
        /// The locked.
        /// </param>
        internal static void Write(XmlPartManagerBase partManager, string elementName, bool? hidden = default(bool?), bool? locked = default(bool?))
        {
            // Only the start tag is written. The caller closes the element.
            partManager.XmlWriteManager.WriteStartElement(elementName);

            string attrValue = null;
            string attrName = null;

            // Only flags that were set are written, and the element is still written with no
            // attributes when both are null.
            if (hidden != null)
            {
                attrName = Constants.ATTR_HIDDEN;
                attrValue = ST_OnOff.ToString(hidden.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            if (locked != null)
            {
                attrName = Constants.ATTR_LOCKED;
                attrValue = ST_OnOff.ToString(locked.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }
        }
        #endregion Write
        #endregion Internal Methods
        #region overrides
        /// <summary>
        /// Returns a <see cref="string"/> of generic type information for this object.
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            Type elementType = this.GetType();
            return elementType != null ? elementType.Name : base.ToString();
        }
        #endregion
    }
}

/*
 * Models an ignored-errors container: a list of SML.CT_IgnoredError items, taken from the other
 * namespace rather than CT_IgnoredError_SML2009, plus an extension list. Its static Read and Write
 * never touch either member and throw NotSupportedException whenever called.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML2009
{


    /// <summary>
    ///<para>XML Path = '{SML-2006-3412EXT}ext/{SML-2006-2881MAIN}ignoredErrors'</para>
    /// </summary>
    internal class CT_IgnoredErrors_SML2009
    {

        /// <summary>
        /// Null until assigned, because the constructor creates no list.
        /// </summary>
        private System.Collections.Generic.List<Documents.Excel.Serialization.XLSX.SML.CT_IgnoredError> ignoredErrorField;

        private CT_ExtensionList extLstField;

        public CT_IgnoredErrors_SML2009()
        {
        }

        public System.Collections.Generic.List<Documents.Excel.Serialization.XLSX.SML.CT_IgnoredError> IgnoredError
        {
            get
            {
                return this.ignoredErrorField;
            }
            set
            {
                this.ignoredErrorField = value;
            }
        }

        public CT_ExtensionList ExtLst
        {
            get
            {
                return this.extLstField;
            }
            set
            {
                this.extLstField = value;
            }
        }

		#region Serializtion-specific Code

		/// <summary>
		/// Any call throws at once, so nothing is read and no output exists to consume.
		/// </summary>
		internal static void Read(Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			throw new System.NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to read.");
		}

		/// <summary>
		/// Throws before WriteStartElement is reached, so this method leaves no partial element in
		/// the writer.
		/// </summary>
		internal static void Write(Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName)
		{
			throw new System.NotSupportedException("The corresponding XML element for this class has no attributes, so there is nothing to write.");
		}

		#endregion  //Serializtion-specific Code
	}

}

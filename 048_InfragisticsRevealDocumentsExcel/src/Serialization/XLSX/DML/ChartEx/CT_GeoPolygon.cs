using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	/// <summary>
	/// Specifies the geographic polygon used in a GeoData structure for use in a custom chart.
	/// </summary>
	/// <seealso cref="CT_GeoData"/>
	internal class CT_GeoPolygon
	{
        #region Partial Classes

		#endregion //Partial Classes
		/// <summary>
		/// Gets or sets the polygonId
		/// </summary>
        public string PolygonId { get; set; }

		/// <summary>
		/// Gets or sets the numPoints
		/// </summary>
        public int NumPoints { get; set; }

        /// <summary>
        /// Gets or sets the pcaRings
        /// </summary>
        public string PcaRings { get; set; }

        #region Util methods
        /// <summary>
		/// Reads the element of type CT_GeoPolygon from the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when reading the xml</param>
		/// <returns>An instance of type CT_GeoPolygon</returns>
		internal static CT_GeoPolygon Read(XmlPartManagerBase partManager)
		{
            // The three locals receive their values from the overload below, which resets them
            // before reading, so no attribute missing from the element leaves them unassigned.
            string polygonId;
            int numPoints;
            string pcaRings;
            CT_GeoPolygon.Read(partManager, out polygonId, out numPoints, out pcaRings);
            CT_GeoPolygon polygon = new CT_GeoPolygon();
            polygon.NumPoints = numPoints;
            polygon.PcaRings = pcaRings;
            polygon.PolygonId = polygonId;
			return polygon;
		}

		/// <summary>
		/// Reads the element of type CT_GeoPolygon from the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when reading the xml</param>
		/// <param name="polygonId">Receives the polygonId</param>
		/// <param name="numPoints">Receives the numPoints</param>
        /// <param name="pcaRings">Receives the pcaRings</param>
		internal static void Read(XmlPartManagerBase partManager, out string polygonId, out int numPoints, out string pcaRings)
		{
            // Defaults used when an attribute is absent: a null string and a zero point count, so
            // a polygon without numPoints reads as having zero points.
            polygonId = null;
            numPoints = 0;
            pcaRings = null;
            // Attributes are matched by name in any order; a name not listed in the switch is
            // ignored, and if one appears twice the last value wins.
            foreach (AttributeValue attrVal in ((IEnumerable<AttributeValue>)partManager.XmlReadManager.CurrentElementAttributes))
            {
                QualifiedNameInfo attributeName = attrVal.AttributeName;
                switch (attributeName.GetStrictQualifiedName(partManager.DocumentManager))
                {
                    case "polygonId":
                        polygonId = attrVal.Value;
                        break;
                    case "numPoints":
                        // Parsed with the invariant culture to match the text written by Write; a
                        // value that is not an integer or is out of the Int32 range throws here
                        // rather than being skipped.
                        numPoints = int.Parse(attrVal.Value, CultureInfo.InvariantCulture);
                        break;
                    case "pcaRings":
                        pcaRings = attrVal.Value;
                        break;
                }
            }		}

		/// <summary>
		/// Writes the element of type CT_GeoPolygon to the xml using the given part manager.
		/// </summary>
		/// <param name="partManager">The part manager to use when writing the xml</param>
        /// <param name="elementName">The name of the element to write to the xml</param>
        /// <param name="numPoints">The numPoints to use when writing the element</param>
        /// <param name="pcaRings">The pcaRings to use when writing the element</param>
        /// <param name="polygonId">The polygonId to use when writing the element</param>
		internal static void Write(XmlPartManagerBase partManager, string elementName, int numPoints, string pcaRings, string polygonId)
		{
			// Opens the element in the cx prefix; attributes must follow before any child content
			// is written.
			partManager.XmlWriteManager.WriteStartElement(elementName, "cx");
			string unqualifiedAttr = null;
			string qualifiedAttr = null;
			qualifiedAttr = "numPoints";
			// numPoints is always written, even when zero, while the two string attributes are
			// left out when null.
			unqualifiedAttr = numPoints.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			// A null string omits the attribute, which reads back as null; an empty string is
			// written and reads back as empty.
			if (pcaRings != null)
			{
				qualifiedAttr = "pcaRings";
				unqualifiedAttr = pcaRings;
				partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			}
			if (polygonId != null)
			{
				qualifiedAttr = "polygonId";
				unqualifiedAttr = polygonId;
				partManager.XmlWriteManager.WriteAttribute(qualifiedAttr, unqualifiedAttr);
			}
		}

		/// <summary>
		/// Returns the name of the type.
		/// </summary>
		public override string ToString()
		{
			// GetType never returns null on an instance, so this returns the type name, such as
			// "CT_GeoPolygon".
			Type type = this.GetType();
			if (type != null)
				return type.Name;
			return base.ToString();
		}
        #endregion //Util methods
	}

}

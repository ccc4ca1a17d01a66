/*
 * Stores one CD time point as a byte track and an optional uint time, and converts it to and from
 * XML attributes. Read takes both values from the current element's attributes on the part
 * manager's read manager. Write opens an element with the "a" prefix and writes those values as
 * attributes. Neither method uses an instance, so callers copy the results into Track and Time
 * themselves.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializingItems;
    using Infragistics.Documents.Excel.FileFormat;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    internal class  CT_AudioCDTime 
    {
        /// <summary>
        /// Default Value for Time
        /// </summary>
        /// <remarks>
        /// It's valid value is uint32, namely [0,4294967295].  </remarks>
        internal const uint  DefaultTime = 0;
        private byte trackField;
        /// <summary>
        /// Nullable so that a missing time attribute can be told apart from an explicit 0. Write
        /// omits the attribute when there is no value.
        /// </summary>
        private System.Nullable<uint>  timeField;
        public CT_AudioCDTime()
        {
        }

        /// <summary>
        /// Track
        /// </summary>
        /// <remarks>
        /// It's valid value is uint8, namely [0,255].  </remarks>
        public byte Track
        {
            get {
                return this.trackField;
            }
            set {
                this.trackField = value;
            }
        }

        /// <summary>
        /// Time
        /// </summary>
        /// <remarks>
        /// It's unsigned int type .   It's valid value is uint32, namely [0,4294967295].  </remarks>
        public System.Nullable<uint>  Time
        {
            get {
                return this.timeField;
            }
            set {
                this.timeField = value;
            }
        }
        /// <summary>
        /// The outputs start at track 0 and a null time, so an element with neither attribute
        /// yields (0, null). Names other than track and time are skipped, and a repeated name keeps
        /// the last value. Parsing uses the invariant culture. byte.Parse throws on text outside 0
        /// to 255, so "256" raises OverflowException, and non-numeric text raises FormatException.
        /// </summary>
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase  partManager, out byte  track, out System.Nullable<uint>  time)
        {
            track = 0;
            time = default(System.Nullable<uint> );
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo qname = attr.AttributeName;
                string strictName = qname.GetStrictQualifiedName(partManager.DocumentManager);
                switch(strictName) {
                    case "track":
                        track = byte.Parse(attr.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "time":
                        time =  System.UInt32.Parse(attr.Value, System.Globalization.CultureInfo.InvariantCulture) ;
                        break;
                }
            }
        }
        /// <summary>
        /// Writes time before track. Track is written on every call, even when it is 0, so (null,
        /// 3) produces only track="3". The method opens the element and adds attributes but makes
        /// no end-element call itself.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, System.Nullable<uint> time, byte track)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");
            string strValue;
            string qname;
            if (time.HasValue)
            {
                qname = "time";
                strValue = time.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) ;
                partManager.XmlWriteManager.WriteAttribute(qname, strValue);
            }
            qname = "track";
            strValue = track.ToString(System.Globalization.CultureInfo.InvariantCulture) ;
            partManager.XmlWriteManager.WriteAttribute(qname, strValue);
        }
        public override string ToString()
        {
            Type t = this.GetType();
            if (t != null)
            {
                return t.Name;
            }
            return base.ToString();
        }
    }
}

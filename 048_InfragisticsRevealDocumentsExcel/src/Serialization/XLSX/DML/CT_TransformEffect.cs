/*
 * Represents a transform with two scale, two skew and two translation values, all optional, and
 * converts them to and from element attributes. The parameterless Read creates an instance from
 * the six outputs of the out-parameter Read. Write takes the same values as optional arguments and
 * emits only the non-null ones. Scale and skew are int while the translations are long, which
 * decides the parser, and so the range, each attribute gets.
 */
using System;
using System.Xml.Serialization;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_TransformEffect
    {
        /// <summary>
        /// Read and Write keep missing values null rather than substituting these constants; for
        /// example, a null Sx is not turned into 100000.
        /// </summary>
        internal const long DefaultTy = 0L;
        internal const long DefaultTx = 0L;
        internal const int DefaultKy = 0;
        internal const int DefaultKx = 0;
        internal const int DefaultSy = 100000;
        internal const int DefaultSx = 100000;

        /// <summary>
        /// These are nullable so an attribute that was absent on read stays absent on write,
        /// instead of becoming an explicit value.
        /// </summary>
        private int? sxField;
        private int? syField;
        private int? kxField;
        private int? kyField;
        private long? txField;
        private long? tyField;

        public CT_TransformEffect()
        {
        }
        public int? Sx
        {
            get { return this.sxField; }
            set { this.sxField = value; }
        }
        public int? Sy
        {
            get { return this.syField; }
            set { this.syField = value; }
        }
        public int? Kx
        {
            get { return this.kxField; }
            set { this.kxField = value; }
        }
        public int? Ky
        {
            get { return this.kyField; }
            set { this.kyField = value; }
        }
        public long? Tx
        {
            get { return this.txField; }
            set { this.txField = value; }
        }
        public long? Ty
        {
            get { return this.tyField; }
            set { this.tyField = value; }
        }

        /// <summary>
        /// For example, attributes sx="50000" and ty="-12700" give Sx = 50000 and Ty = -12700, with
        /// the other four properties null.
        /// </summary>
        internal static Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_TransformEffect Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
        {
            int? sx = null;
            int? sy = null;
            int? kx = null;
            int? ky = null;
            long? tx = null;
            long? ty = null;
            Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_TransformEffect ret = new Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_TransformEffect();
            // The outputs are copied onto the new instance only after this call returns.
            Read(partManager, out sx, out sy, out kx, out ky, out tx, out ty);
            ret.Kx = kx;
            ret.Ky = ky;
            ret.Sx = sx;
            ret.Sy = sy;
            ret.Tx = tx;
            ret.Ty = ty;
            return ret;
        }
        /// <summary>
        /// All six outputs start null. The current element's attributes are then matched using what
        /// GetStrictQualifiedName returns; unknown names are skipped and repeats overwrite earlier
        /// values. sx, sy, kx and ky use int.Parse, so a value past 2147483647 throws, even though
        /// the same text would parse for tx or ty, which use long.Parse. Both parsers use the
        /// invariant culture, so "1,5" or "1.5" throws too.
        /// </summary>
        internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out int? sx, out int? sy, out int? kx, out int? ky, out long? tx, out long? ty)
        {
            sx = null;
            sy = null;
            kx = null;
            ky = null;
            tx = null;
            ty = null;
            foreach (Infragistics.Reveal.Documents.OfficeOpenXml.Core.AttributeValue currentAttribute in partManager.XmlReadManager.CurrentElementAttributes)
            {
                Infragistics.Reveal.Documents.OfficeOpenXml.Core.QualifiedNameInfo attributeName = currentAttribute.AttributeName;
                string attributeLocalName = attributeName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attributeLocalName)
                {
                    case "sx":
                        sx = int.Parse(currentAttribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "sy":
                        sy = int.Parse(currentAttribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "kx":
                        kx = int.Parse(currentAttribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "ky":
                        ky = int.Parse(currentAttribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "tx":
                        tx = long.Parse(currentAttribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "ty":
                        ty = long.Parse(currentAttribute.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                }
            }
        }
        /// <summary>
        /// Attributes come out in the fixed order kx, ky, sx, sy, tx, ty, each only when it has a
        /// value, so a call with no values writes a bare element start. For example, Write(pm,
        /// name, sx: 50000, kx: 0) writes kx="0" and then sx="50000", since zero is a value and is
        /// not skipped. The element is not ended here, so the caller must finish it.
        /// </summary>
        internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, int? kx = null, int? ky = null, int? sx = null, int? sy = null, long? tx = null, long? ty = null)
        {
            // "a" is passed as the second argument whatever element name the caller supplies.
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");
            string value = null;
            string attributeName = null;
            // kx
            if (kx.HasValue)
            {
                attributeName = "kx";
                value = kx.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }

            // ky
            if (ky.HasValue)
            {
                attributeName = "ky";
                value = ky.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }

            // sx
            if (sx.HasValue)
            {
                attributeName = "sx";
                value = sx.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }

            // sy
            if (sy.HasValue)
            {
                attributeName = "sy";
                value = sy.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }

            // tx
            if (tx.HasValue)
            {
                attributeName = "tx";
                value = tx.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }

            // ty
            if (ty.HasValue)
            {
                attributeName = "ty";
                value = ty.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attributeName, value);
            }
        }
        /// <summary>
        /// Returns the type name, not the transform values.
        /// </summary>
        public override string ToString()
        {
            System.Type type = this.GetType();
            if (type != null)
            {
                return type.Name;
            }
            return base.ToString();
        }
    }
}

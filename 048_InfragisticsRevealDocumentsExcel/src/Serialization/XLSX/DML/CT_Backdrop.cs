/*
 * Holds an anchor point, two vectors and an extension list as child objects of one backdrop.
 * Nothing here parses or writes XML. A caller hands each already built child to SetProperty, which
 * routes it to the matching property by id. ToString reports only the runtime type name.
 */
using System;
using System.Xml.Serialization;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_Backdrop : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
    {
        private CT_Point3D anchorField;
        private CT_Vector3D normField;
        private CT_Vector3D upField;
        private CT_OfficeArtExtensionList extLstField;

        public CT_Backdrop()
        {
        }
        public CT_Point3D Anchor
        {
            get { return this.anchorField; }
            set { this.anchorField = value; }
        }
        public CT_Vector3D Norm
        {
            get { return this.normField; }
            set { this.normField = value; }
        }
        public CT_Vector3D Up
        {
            get { return this.upField; }
            set { this.upField = value; }
        }
        public CT_OfficeArtExtensionList ExtLst
        {
            get { return this.extLstField; }
            set { this.extLstField = value; }
        }

        /// <summary>
        /// Each handled id assigns through an as cast, so a value of the wrong type stores null
        /// instead of throwing. A later call with the same id replaces the earlier value, and ids
        /// not listed are ignored without error. Norm and Up share the type CT_Vector3D, so only
        /// the id decides which one is set. For example, a CT_Vector3D passed with the Up id leaves
        /// Norm unchanged.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case (Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Anchor):
                    this.Anchor = value as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Point3D;
                    return;
                case (Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Norm):
                    this.Norm = value as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Vector3D;
                    return;
                case (Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Up):
                    this.Up = value as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Vector3D;
                    return;
                case (Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ExtLst):
                    this.ExtLst = value as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_OfficeArtExtensionList;
                    return;
            }
        }
        /// <summary>
        /// Returns the runtime type name, such as "CT_Backdrop", not the child values.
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

/*
 * Groups a camera, a light rig, a backdrop and an extension list as the child objects of one
 * scene. Nothing here reads or writes XML attributes. A caller hands each child to SetProperty,
 * which stores it in the property matching its id, and ToString reports only the runtime type
 * name.
 */
using System;
using System.Xml.Serialization;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_Scene3D : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
    {
        private CT_Camera cameraField;
        private CT_LightRig lightRigField;
        private CT_Backdrop backdropField;
        private CT_OfficeArtExtensionList extLstField;

        public CT_Scene3D()
        {
        }
        public CT_Camera Camera
        {
            get { return this.cameraField; }
            set { this.cameraField = value; }
        }
        public CT_LightRig LightRig
        {
            get { return this.lightRigField; }
            set { this.lightRigField = value; }
        }
        public CT_Backdrop Backdrop
        {
            get { return this.backdropField; }
            set { this.backdropField = value; }
        }
        public CT_OfficeArtExtensionList ExtLst
        {
            get { return this.extLstField; }
            set { this.extLstField = value; }
        }

        /// <summary>
        /// Assignments use as casts, so a value of the wrong type leaves the property null rather
        /// than throwing. A second call with the same id replaces the first, and ids outside the
        /// four handled here are ignored. For example, a CT_LightRig passed with the LightRig id
        /// sets LightRig, while the same object passed with the Camera id sets Camera to null.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case (Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Camera):
                    this.Camera = value as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Camera;
                    return;
                case (Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.LightRig):
                    this.LightRig = value as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_LightRig;
                    return;
                case (Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.Backdrop):
                    this.Backdrop = value as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_Backdrop;
                    return;
                case (Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.ExtLst):
                    this.ExtLst = value as Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.CT_OfficeArtExtensionList;
                    return;
            }
        }
        /// <summary>
        /// Returns the runtime type name.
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

/*
 * Holds one effect style entry. The 3D scene and shape settings are stored directly, and every
 * other child is handed to a lazily created EG_EffectProperties group. SetProperty checks its own
 * two ids first and falls back to the group.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    using System;
    using System.Text.RegularExpressions;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializingItems;
    using Infragistics.Documents.Excel.FileFormat;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    internal class  CT_EffectStyleItem   :  Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
    {
        private CT_Scene3D scene3dField;
        private CT_Shape3D sp3dField;
        /// <summary>
        /// Created on first access to Group. The default branch of SetProperty creates it even for
        /// an id that the group then rejects.
        /// </summary>
        private EG_EffectProperties _group;
        public CT_EffectStyleItem()
        {
        }
        public CT_Scene3D Scene3d
        {
            get
            {
                return this.scene3dField;
            }
            set
            {
                this.scene3dField = value;
            }
        }
        public CT_Shape3D Sp3d
        {
            get
            {
                return this.sp3dField;
            }
            set
            {
                this.sp3dField = value;
            }
        }
        public EG_EffectProperties Group
        {
            get
            {
                if (_group == null)
                {
                    _group = new EG_EffectProperties();
                }
                return _group;
            }
        }
        /// <summary>
        /// scene3d and sp3d replace any earlier value and never reach the group. For any other id
        /// the group is asked through HasProperty; if it declines, the value is discarded without
        /// error.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch(propId) {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.scene3d :
                    this.Scene3d =  value as CT_Scene3D ;
                    return ;
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.sp3d :
                    this.Sp3d =  value as CT_Shape3D ;
                    return ;
                default:
                    if (this.Group.HasProperty(propId))
                    {
                        this.Group.SetProperty(propId, value);
                        return;
                    }
                    return ;
            }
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

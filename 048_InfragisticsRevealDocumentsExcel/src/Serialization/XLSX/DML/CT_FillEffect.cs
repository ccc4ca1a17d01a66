/*
 * Models a DrawingML fill effect whose only content is a fill properties group, created on first
 * use. SetProperty passes an id on to the group only when the group reports the id as its own, so
 * unknown ids are dropped without error.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.Common.XML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.XLSX.DML;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_FillEffect : ISupportSetProperty
{
        private EG_FillProperties _group;

        public CT_FillEffect()
        {
        }

        /// <summary>
        /// Reading this property allocates the group if needed, so it never returns null, and
        /// SetProperty's HasProperty test always creates it.
        /// </summary>
        public EG_FillProperties Group
        {
            get
            {
                if (this._group == null)
                    this._group = new EG_FillProperties();

                return this._group;
            }
        }

        #region ISupportSetProperty implementation

        /// <summary>
        /// Sets the specified property and its value on the object.
        /// </summary>
        /// <param name="propId">The <see cref="ElementPropertyIds">property id</see> (i.e., tagged enumeration) to be set.</param>
        /// <param name="value">The value.</param>
        public void SetProperty(ElementPropertyIds propId, object value)
{
    if (this.Group.HasProperty(propId))
        this.Group.SetProperty(propId, value);
}

        #endregion

        public override string ToString()
        {
            Type type = this.GetType();

            if (type == null)
                return base.ToString();

            return type.Name;
        }
}
}

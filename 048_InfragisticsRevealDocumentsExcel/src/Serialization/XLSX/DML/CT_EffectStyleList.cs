/*
 * Holds an ordered list of effect style items. SetProperty fills the list, and implicit operators
 * let the wrapper and a plain List stand in for each other.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    using System;
    using System.Collections.Generic;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.SerializingItems;
    using Infragistics.Documents.Excel.FileFormat;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    internal class  CT_EffectStyleList   :  Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty
    {
        private System.Collections.Generic.List<CT_EffectStyleItem> effectStyleField;
        public CT_EffectStyleList()
        {
        }
        public System.Collections.Generic.List<CT_EffectStyleItem> EffectStyle
        {
            get
            {
                return this.effectStyleField;
            }
            set
            {
                this.effectStyleField = value;
            }
        }
        /// <summary>
        /// Each effectStyle child is appended, so three children give a three-item list in arrival
        /// order. The list must already be assigned, and other ids are ignored.
        /// </summary>
        public void SetProperty(Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds propId, object value)
        {
            switch(propId) {
                case Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds.effectStyle :
                    this.EffectStyle.Add( value as CT_EffectStyleItem );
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
        /// <summary>
        /// A null wrapper converts to a null list instead of throwing.
        /// </summary>
        public static implicit operator System.Collections.Generic.List<CT_EffectStyleItem>(CT_EffectStyleList  instance)
        {
            return  ( ( instance == null ) ? (null) : (instance.EffectStyle) );
        }
        /// <summary>
        /// The new wrapper holds the same list object, not a copy, so a change made through either
        /// one is seen by both. A null list gives a wrapper whose EffectStyle is null.
        /// </summary>
        public static implicit operator CT_EffectStyleList(System.Collections.Generic.List<CT_EffectStyleItem>  value)
        {
            return  ( new CT_EffectStyleList() {
    effectStyleField = value,
} );
        }
    }
}

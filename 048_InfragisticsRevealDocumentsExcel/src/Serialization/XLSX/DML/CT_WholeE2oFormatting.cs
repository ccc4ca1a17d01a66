/*
 * Holds the line settings and the effect group for a cell overlay annotation. SetProperty gives
 * the Ln id to the line field first and only then asks the effect group, which is created the
 * first time anything reads it.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.Archive;
using Infragistics.Reveal.Documents.OpenXml.Core.FileFormat;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.OOXMLGenerator.Common;


	
	// 
	// This code was auto-generated.
	// 
	
    
    /// <summary>
    /// Complex type for all types of worksheet cell overlay annotations.  This allows for the display of effects on the border around the cell.
    /// </summary>
    internal class CT_WholeE2oFormatting : ISupportSetProperty
    {
        
        /// <summary>
        /// Null until an Ln child arrives or the setter is called.
        /// </summary>
        private CT_LineProperties_DML lnField;
        
        /// <summary>
        /// Stays null until Group is first read. After that it holds the one effect group used for
        /// the rest of this object's life.
        /// </summary>
        private EG_EffectProperties _group;
        
        public CT_WholeE2oFormatting()
        {
        }
        
        /// <summary>
        /// Gets or sets the Ln value.
        /// </summary>
        public CT_LineProperties_DML Ln
        {
            get
            {
                return this.lnField;
            }
            set
            {
                this.lnField = value;
            }
        }
        
        /// <summary>
        /// Gets the EG_EffectProperties value.
        /// </summary>
        public EG_EffectProperties Group
        {
            get
            {
                // Creating the group on first read means Group never returns null, but a read that
                // only checks HasProperty still allocates it.
                if ((this._group == null))
                {
                    this._group = new EG_EffectProperties();
                }
                return this._group;
            }
        }
        
        /// <summary>
        /// An id that is neither Ln nor accepted by the effect group is dropped without error.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // The Ln test comes first, so the Ln id is never passed to the effect group even if
            // that group would accept it.
            if ((propId == Elements.Ln))
            {
                // A value of the wrong type is stored as null because of the 'as' cast.
                this.Ln = value as CT_LineProperties_DML;
            }
            else if ((this.Group.HasProperty(propId) == true))
            {
                this.Group.SetProperty(propId, value);
            }
        }
        
        /// <summary>
        /// Gives the runtime type name, so a subclass shows its own name.
        /// </summary>
        public override string ToString()
        {
            Type currentType = this.GetType();
            if ((currentType != null))
            {
                return currentType.Name;
            }
            return base.ToString();
        }
    }
}

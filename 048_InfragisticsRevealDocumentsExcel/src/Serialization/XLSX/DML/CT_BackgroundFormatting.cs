/*
 * Holds the fill group and the effect group for a chart background element, and passes each
 * incoming child value to whichever group accepts its id. Neither group exists until something
 * reads it. SetProperty asks the fill group first, so that order decides where an id goes when
 * both groups accept it.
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
    /// Complex type for the formatting information for the background of the chart.
    /// </summary>
    internal class CT_BackgroundFormatting : ISupportSetProperty
    {
        
        /// <summary>
        /// Stays null until Group1 is first read, either by a caller or by SetProperty.
        /// </summary>
        private EG_FillProperties _group1;
        
        private EG_EffectProperties _group2;
        
        public CT_BackgroundFormatting()
        {
        }
        
        /// <summary>
        /// Gets the EG_FillProperties value.
        /// </summary>
        public EG_FillProperties Group1
        {
            get
            {
                // Creating the group here means Group1 never returns null, but even a read that
                // only checks HasProperty allocates the group.
                if ((this._group1 == null))
                {
                    this._group1 = new EG_FillProperties();
                }
                return this._group1;
            }
        }
        
        /// <summary>
        /// Gets the EG_EffectProperties value.
        /// </summary>
        public EG_EffectProperties Group2
        {
            get
            {
                if ((this._group2 == null))
                {
                    this._group2 = new EG_EffectProperties();
                }
                return this._group2;
            }
        }
        
        /// <summary>
        /// If neither group reports the id through HasProperty, the value is dropped without error
        /// and nothing is stored.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Group1 is read on every call, so it is always created here. Group2 is read, and so
            // created, only when Group1 turns the id down.
            if ((this.Group1.HasProperty(propId) == true))
            {
                this.Group1.SetProperty(propId, value);
            }
            else if ((this.Group2.HasProperty(propId) == true))
            {
                this.Group2.SetProperty(propId, value);
            }
        }
        
        /// <summary>
        /// Gives the runtime type name, so a subclass shows its own name and not this one.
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

/*
 * Holds the fill of a format as a pattern-fill or gradient-fill object, each delivered by
 * SetProperty as its child element is read. Until then both properties are null.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using RevealCore = Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML
{
    #region CT_Fill
	internal class CT_Fill : ISupportSetProperty
    {


		#region Constructor


		public CT_Fill()
		{
		}

		#endregion Constructor
        #region Properties
        #region Public Properties

        public CT_PatternFill PatternFill { get; set; }

        public CT_GradientFill GradientFill { get; set; }

        #endregion Public Properties 

        #region Internal Properties 
        #endregion Internal Properties 

        #endregion Properties

        #region Methods

        #region Public Methods 

        public void SetProperty(RevealCore.ElementPropertyIds propId, Object value)
        {
            // Each id sets only its own property and nothing here clears the other, so both can
            // end up non-null if both children are delivered. Other ids are ignored.
            switch (propId)
            {
                case RevealCore.ElementPropertyIds.GradientFill:
                    this.GradientFill = value as CT_GradientFill;
                    break;
                case RevealCore.ElementPropertyIds.PatternFill:
                    this.PatternFill = value as CT_PatternFill;
                    break;
            }
        }

        #endregion // Public Methods 

        #region Methods

        public override string ToString()
        {
            Type type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }

        #endregion
        #endregion
    }
    #endregion // CT_Fill
}

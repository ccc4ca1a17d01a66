using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	/// <summary>
	/// The structure of CT_TextParagraph_DML
	/// </summary>
	internal class CT_TextParagraph_DML : ISupportSetProperty
	{
		#region Private Members

		private CT_TextParagraphProperties_DML pPrField;
		private CT_TextCharacterProperties_DML endParaRPrField;

		#region EG_TextRun Fields
		/// <summary>
		/// Created on first use of Runs, so Runs never returns null.
		/// </summary>
		private List<EG_TextRun> _runs;
		#endregion   // EG_TextRun Fields
		#endregion //Private Members

		#region Constructor
		public CT_TextParagraph_DML()
		{
		}

		#endregion //Constructor

		#region Public Properties

		///<summary>
		///The structure of the PPr property
		///</summary>
		public CT_TextParagraphProperties_DML PPr
		{
			get
			{
				return this.pPrField;
			}
			set
			{
				this.pPrField = value;
			}
		}

		///<summary>
		///The structure of the EndParaRPr property
		///</summary>
		public CT_TextCharacterProperties_DML EndParaRPr
		{
			get
			{
				return this.endParaRPrField;
			}
			set
			{
				this.endParaRPrField = value;
			}
		}

		#region EG_TextRun Properties
		/// <summary>
		/// Gets the Runs.
		/// </summary>
		public List<EG_TextRun> Runs { get { if (this._runs == null) this._runs = new List<EG_TextRun>(); return this._runs; } }
		#endregion   // EG_TextRun Properties
		#endregion //Public Properties
		#region ISupportSetProperty Members

		///<summary>
		///Method to set the value provided by the value parameter into the property indicated by the propId parameter.
		/// </summary>
		public void SetProperty( ElementPropertyIds propId, object value )
		{
			ExcelElementPropertyIds excelPropId = (ExcelElementPropertyIds)propId;
			// Both casts only reinterpret the same numeric id, so this switch matches only ids
			// whose values line up with CT_TextParagraph_DMLPropId members. Any other id matches
			// no case and is ignored.
			CT_TextParagraph_DMLPropId elementPropId = (CT_TextParagraph_DMLPropId)excelPropId;

			switch ( elementPropId )
			{
				case CT_TextParagraph_DMLPropId.PPr:
					// A value of another type becomes null through "as" and clears the property.
					this.PPr = value as CT_TextParagraphProperties_DML;
					break;
				case CT_TextParagraph_DMLPropId.EndParaRPr:
					this.EndParaRPr = value as CT_TextCharacterProperties_DML;
					break;
				#region EG_TextRun SetProperty
				// Line breaks, runs and fields each get their own EG_TextRun, appended as they
				// arrive, so Runs keeps the order in which they were read. The original propId is
				// passed on so the wrapper can tell which of the three kinds it holds.
				case CT_TextParagraph_DMLPropId.Br:
				case CT_TextParagraph_DMLPropId.R:
				case CT_TextParagraph_DMLPropId.Fld:
					EG_TextRun run = new EG_TextRun();
					run.SetProperty(propId, value);
					this.Runs.Add(run);
					break;
				#endregion  // EG_TextRun SetProperty
			}//~switch
		}//~ISupportSetProperty

		#endregion //ISupportSetProperty Members

		#region ToString
		/// <summary>
		/// Returns a string that represents the current object: the name of its type, or the base ToString 
		/// result if the type is not available.
		/// </summary>
		/// <returns>A string that represents the current object.</returns>
		public override string ToString()
		{	
			Type theType = GetType();
			if (theType == null)
				return base.ToString();

			return theType.Name;
		}
		#endregion //ToString
	}
}

/*
 * Holds the children of a chart element: title, pivot formats, 3D view, floor and wall surfaces,
 * plot area, legend and display flags. SetProperty routes each incoming value by property id into
 * the matching field. It has no fallback group, so ids it does not list are ignored. Floor,
 * SideWall and BackWall share the CT_Surface type and are told apart only by the id that selects
 * them.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Charts;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Drawing;
using Infragistics.Reveal.Documents.Core.Charts;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	// <summary>
	// Generated Code
	// </summary>
	internal class CT_Chart : ISupportSetProperty
	{
        #region Fields

		private CT_Title titleField;
		private CT_Boolean autoTitleDeletedField;
		/// <summary>
		/// The only repeatable child: one entry per pivotFmt value, kept in arrival order, and null
		/// until the first arrives.
		/// </summary>
		private List<CT_PivotFmt> pivotFmtsField;
		private CT_View3D view3DField;
		private CT_Surface floorField;
		private CT_Surface sideWallField;
		private CT_Surface backWallField;
		private CT_PlotArea plotAreaField;
		private CT_Legend legendField;
		private CT_Boolean plotVisOnlyField;
		private CT_DispBlanksAs dispBlanksAsField;
		private CT_Boolean showDLblsOverMaxField;
		private List<CT_Extension> extLstField;

        #endregion // Fields

        #region Properties

		public CT_Title Title
		{
			get { return this.titleField; }
			set { this.titleField = value; }
		}

		public CT_Boolean AutoTitleDeleted
		{
			get { return this.autoTitleDeletedField; }
			set { this.autoTitleDeletedField = value; }
		}

		public List<CT_PivotFmt> PivotFmts
		{
			get { return this.pivotFmtsField; }
			set { this.pivotFmtsField = value; }
		}

		public CT_View3D View3D
		{
			get { return this.view3DField; }
			set { this.view3DField = value; }
		}

		public CT_Surface Floor
		{
			get { return this.floorField; }
			set { this.floorField = value; }
		}

		public CT_Surface SideWall
		{
			get { return this.sideWallField; }
			set { this.sideWallField = value; }
		}

		public CT_Surface BackWall
		{
			get { return this.backWallField; }
			set { this.backWallField = value; }
		}

		public CT_PlotArea PlotArea
		{
			get { return this.plotAreaField; }
			set { this.plotAreaField = value; }
		}

		public CT_Legend Legend
		{
			get { return this.legendField; }
			set { this.legendField = value; }
		}

		public CT_Boolean PlotVisOnly
		{
			get { return this.plotVisOnlyField; }
			set { this.plotVisOnlyField = value; }
		}

		public CT_DispBlanksAs DispBlanksAs
		{
			get { return this.dispBlanksAsField; }
			set { this.dispBlanksAsField = value; }
		}

		public CT_Boolean ShowDLblsOverMax
		{
			get { return this.showDLblsOverMaxField; }
			set { this.showDLblsOverMaxField = value; }
		}

		public List<CT_Extension> ExtLst
		{
			get { return this.extLstField; }
			set { this.extLstField = value; }
		}

        #endregion // Properties

		#region ToString
		public override string ToString()
		{
			Type itemType = this.GetType();

			if (itemType == null)
				return base.ToString();

			// Yields the runtime type's simple name, e.g. "CT_Chart".
			return itemType.Name;
		}
		#endregion // ToString

		#region ISupportSetProperty
		/// <summary>
		/// Takes a child value with its id and returns nothing. Every id outside the listed cases
		/// falls through the switch with no effect and no exception.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				// CT_Chart specific properties
				case ElementPropertyIds.title_Chart:
					// Each single-valued child replaces any earlier value for the same id. An
					// object of the wrong type becomes null through the as cast and clears the
					// field instead of being rejected.
					this.Title = value as CT_Title;
					break;
				case ElementPropertyIds.autoTitleDeleted:
					this.AutoTitleDeleted = value as CT_Boolean;
					break;
				case ElementPropertyIds.pivotFmts:
					// Pivot formats accumulate one per call, with the list created on first use; a
					// wrong-typed value is added as null.
					if ( this.PivotFmts == null ) { this.PivotFmts = new List<CT_PivotFmt>(); }
					this.PivotFmts.Add( value as CT_PivotFmt );
					break;
				case ElementPropertyIds.view3D:
					this.View3D = value as CT_View3D;
					break;
				case ElementPropertyIds.floor_Chart:
					// floor_Chart, sideWall and backWall all expect a CT_Surface, so the same
					// object type lands in three different fields depending only on the id.
					this.Floor = value as CT_Surface;
					break;
				case ElementPropertyIds.sideWall:
					this.SideWall = value as CT_Surface;
					break;
				case ElementPropertyIds.backWall:
					this.BackWall = value as CT_Surface;
					break;
				case ElementPropertyIds.plotArea:
					this.PlotArea = value as CT_PlotArea;
					break;
				case ElementPropertyIds.legend:
					this.Legend = value as CT_Legend;
					break;
				case ElementPropertyIds.plotVisOnly:
					this.PlotVisOnly = value as CT_Boolean;
					break;
				case ElementPropertyIds.dispBlanksAs:
					this.DispBlanksAs = value as CT_DispBlanksAs;
					break;
				case ElementPropertyIds.showDLblsOverMax:
					this.ShowDLblsOverMax = value as CT_Boolean;
					break;
				case ElementPropertyIds.extLst:
					// Stored as CT_ExtensionList; any other value type leaves the field null.
					this.ExtLst = value as CT_ExtensionList;
					break;
			}
		}
		#endregion //ISupportSetProperty
	}
}

/*
 * Holds one gradient stop in the serialization form: a position and a ColorInfo. CreateStopInfo
 * builds it from a model gradient stop when saving, and ToCellFillGradientStop turns it back into
 * a model stop when loading. Equality and hashing compare both values, so equal stops can be
 * matched as one.
 */
using System;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	internal sealed class StopInfo
	{
		#region Member Variables
		
		private double 
			position;
		
		private ColorInfo 
			colorInfo;
		
		#endregion //Member Variables

		#region Properties

        #region Position

		public double Position
		{
			get { return this.position; }
			set { this.position = value; }
		}

        #endregion //Position

        #region ColorInfo

		public ColorInfo ColorInfo
		{
			get { return this.colorInfo; }
			set { this.colorInfo = value; }
		}

        #endregion //ColorInfo

		#endregion //Properties

        #region Base Class Overrides

        #region Equals

        /// <summary>
        /// Two stops are equal when their positions and colors are equal; object.Equals treats two
        /// null colors as equal.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (ReferenceEquals(this, obj))
                return true;

            var other = obj as StopInfo;
            if (other == null)
                return false;

            return 
                object.Equals(this.position, other.position) &&
                object.Equals(this.colorInfo, other.colorInfo);
        }

        #endregion //Equals

        #region GetHashCode

        /// <summary>
        /// XORs the position hash with the color hash; a null color adds nothing, which keeps it
        /// consistent with Equals.
        /// </summary>
        public override int GetHashCode()
        {
            var hashCode = this.position.GetHashCode();
            
            if ( this.colorInfo != null )
                hashCode ^= this.colorInfo.GetHashCode();
            
            return hashCode;
        }

        #endregion //GetHashCode

        #endregion //Base Class Overrides

        #region Methods

		/// <summary>
		/// Converts the stop's color in the cell-fill context and copies its offset as the
		/// position.
		/// </summary>
		internal static StopInfo CreateStopInfo(WorkbookSaveManager saveManager, CellFillGradientStop stop)
		{
			StopInfo thisStopInfo = new StopInfo();

			thisStopInfo.ColorInfo = ColorInfo.CreateColorInfo(saveManager, stop.ColorInfo, ColorableItem.CellFill);

			thisStopInfo.Position = stop.Offset;

			return thisStopInfo;
		}

		/// <summary>
		/// A stop without a color resolves to black instead of failing.
		/// </summary>
		internal CellFillGradientStop ToCellFillGradientStop(WorkbookLoadManager loadManager)
		{
			WorkbookColorInfo cfColorInfo = new WorkbookColorInfo(ColorsInternal.Black);
			if (this.ColorInfo != null)
				cfColorInfo = this.ColorInfo.ResolveColorInfo(loadManager);
			
			CellFillGradientStop cellFillGradientStop =
				new CellFillGradientStop(cfColorInfo, this.Position);

			return cellFillGradientStop;
		}

		#endregion //Methods
	}
}

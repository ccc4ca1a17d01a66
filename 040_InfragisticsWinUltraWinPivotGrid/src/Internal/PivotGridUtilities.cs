/*
 * Static helpers shared by the pivot grid's internal code: the list separator for a culture, a
 * debug text dump of an OLAP axis, casts from the grid's header, cell and drop-area state enums to
 * UIStates, rectangle and size arithmetic for layout, and reads of the live Control and Shift
 * modifier keys. The class keeps no state between calls. The layout helpers take rectangles and
 * sizes by ref and change them in place, so callers must pass variables and read the result back
 * from them. AxisToString builds its text in one StringBuilder that the private ToString overloads
 * append to.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Drawing;
using Infragistics.Win.UltraWinPivotGrid.Data;
using Infragistics.Win.UIElementActions;
using Infragistics.Olap.Core;
using Infragistics.Win.UltraWinPivotGrid.Forms;
using Infragistics.Win.UltraWinPivotGrid.Layout;
using Infragistics.Win.UltraWinPivotGrid.UIElements;
using Infragistics.Win.UltraWinPivotGrid.Events;
using Infragistics.Win.UltraWinPivotGrid.Styles;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Win.UltraWinPivotGrid.Internal.UIElementActions;
using System.Globalization;
using Infragistics.Win.AppStyling;


namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
	internal static class PivotGridUtilities
    {
		#region GetListSeparator

		/// <summary>
		/// Returns the list separator of the specified culture, or of the current culture
		/// if no culture is specified.
		/// </summary>
		/// <param name="culture"></param>
		/// <returns></returns>
		public static string GetListSeparator( CultureInfo culture = null )
		{
			// A null culture means the thread's current culture at the moment of the call, so the
			// result can differ between calls if CurrentCulture changes.
			return culture == null 
				? CultureInfo.CurrentCulture.TextInfo.ListSeparator 
				: culture.TextInfo.ListSeparator;
		}

		#endregion // GetListSeparator

		#region DebugFail_UnrecognizedConstant

		/// <summary>
		/// Called for an unrecognized constant. Does nothing.
		/// </summary>
		/// <param name="enumType"></param>
		/// <param name="constantName"></param>
		public static void DebugFail_UnrecognizedConstant( Type enumType, string constantName )
		{
		}

		#endregion // DebugFail_UnrecognizedConstant

		#region Axis To String

		/// <summary>
		/// Produces multi-line text: a header line with the axis name, then for each tuple a blank
		/// line, a "Tuple[n]" line, and one tab-indented line per member giving its caption, key,
		/// ordinal, parent key and level. The axis must not be null, because its Name is read
		/// first.
		/// </summary>
		public static string AxisToString( Infragistics.Olap.Core.Data.Axis axis )
		{
			StringBuilder sb = new StringBuilder();
			sb.AppendLine( string.Format( "Axis '{0}':", axis.Name ) );

			PositionResolver<string, object> posResolver = axis.PositionResolver;

			PivotGridUtilities.ToString( axis.Tuples, sb );

			return sb.ToString();
		}

		/// <summary>
		/// Recursively writes a position item and its visible descendants. The used set holds the
		/// position indexes already written, so an index reached a second time is skipped along
		/// with its whole subtree. This also ends the recursion if the tree leads back to an item
		/// already visited.
		/// </summary>
		private static void ToString( PositionItemInfo<string, object> pos, StringBuilder sb, int indent, HashSet<int> used )
		{
			int posIdx = pos.PositionIndex;
			// don't process a position item that we've already encountered.
			if ( !used.Add(posIdx) )
				return;

			// Example: an indent of 2 gives two tab characters, while 0 or less gives no prefix.
			string indentStr = indent > 0 ? string.Empty.PadLeft( indent, '\t' ) : string.Empty;

			// Caption takes precedence over Key. If both are null or empty, the item writes no
			// line of its own.
			string hdrValue = !string.IsNullOrEmpty( pos.Caption ) ? pos.Caption : ! string.IsNullOrEmpty( pos.Key ) ? pos.Key : string.Empty;
			int indentInc = 0;
			if ( ! string.IsNullOrEmpty( hdrValue ) )
			{
				sb.AppendLine( string.Format( "{0}{1}; Position={2}; Depth={3};", indentStr, hdrValue, pos.PositionIndex, pos.PositionItemDepth ) );
				// Children are indented one level deeper only when this item wrote a line, so an
				// item without a caption adds no empty indentation step.
				indentInc = 1;
			}
			
			// Children of an expandable item are listed only while it is expanded. Items that
			// cannot expand always list their children.
			if ( ! pos.IsExpandable || pos.IsExpanded )
			{
				foreach ( PositionItemInfo<string, object> child in pos.Values )
				{
					ToString( child, sb, indent + indentInc, used );
				}
			}
		}

		/// <summary>
		/// Each tuple is labelled with its index in the list.
		/// </summary>
		private static void ToString( List<Infragistics.Olap.Core.Data.Tuple> tuples, StringBuilder sb )
		{
			for ( int t = 0; t < tuples.Count; t++ )
			{
				Infragistics.Olap.Core.Data.Tuple tuple = tuples[t];
				sb.AppendLine();
				sb.AppendLine( string.Format( "Tuple[{0}]", t ) );

				for ( int m = 0; m < tuple.Members.Count; m++ )
				{
					Infragistics.Olap.Core.Data.AxisMember member = tuple.Members[m];
					string memberStr = string.Format( "\t{0} ({1}): Ordinal={2}; ParentKey={3}; Level={4};",
															member.Caption, member.Key, member.Ordinal, member.ParentKey, member.LevelNumber );
					sb.AppendLine( memberStr );
				}
			}
		}

		#endregion //Axis To String

		#region UIState Conversions

		/// <summary>
		/// These conversions cast the numeric value straight to UIStates with no mapping or check.
		/// A flag therefore means the same thing only where the source enum's bit values equal
		/// those of UIStates.
		/// </summary>
		public static UIStates ToUIState(HeaderStates axisItemState)
        {
            return ToUIState((int)axisItemState);
        }

        public static UIStates ToUIState(CellStates cellState)
        {
            return ToUIState((int)cellState);
        }

        public static UIStates ToUIState(DropAreaStates dropAreaState)
        {
            return ToUIState((int)dropAreaState);
        }

        private static UIStates ToUIState(int state)
        {
            return ((UIStates)state);
        }

		#endregion //UIState Conversions

		#region Layout

        #region AlignRect

        /// <summary>
        /// Combines the separate horizontal and vertical alignments into one ContentAlignment and
        /// delegates to the overload below, so both overloads place inner the same way.
        /// </summary>
        internal static void AlignRect(Rectangle outer, ref Rectangle inner, HAlign hAlign, VAlign vAlign)
        {
            ContentAlignment contentAlign = AppearanceData.ContentAlignmentFromHVAlign(hAlign, vAlign);
            AlignRect(outer, ref inner, contentAlign);
        }
		
		/// <summary>
		/// Moves inner within outer according to the alignment without changing inner's size. Inner
		/// can end up partly outside outer when it is larger. The halves use integer division, so
		/// odd sizes round down. Example: outer (0,0,100,50), inner 30x10 and MiddleCenter give X =
		/// 0 + 50 - 15 = 35 and Y = 0 + 25 - 5 = 20.
		/// </summary>
		internal static void AlignRect(Rectangle outer, ref Rectangle inner, ContentAlignment alignment)
		{
			Size halfOuter = new Size(outer.Width / 2, outer.Height / 2);
			Size halfInner = new Size(inner.Width / 2, inner.Height / 2);
			// An alignment value that matches none of the cases leaves that coordinate unchanged.
			switch ( alignment )
			{
				case ContentAlignment.TopLeft:
				case ContentAlignment.MiddleLeft:
				case ContentAlignment.BottomLeft:
					inner.X = outer.Left;
					break;
				case ContentAlignment.TopCenter:
				case ContentAlignment.MiddleCenter:
				case ContentAlignment.BottomCenter:
					inner.X = outer.Left;
					inner.X += halfOuter.Width;
					inner.X -= halfInner.Width;
					break;
				case ContentAlignment.TopRight:
				case ContentAlignment.MiddleRight:
				case ContentAlignment.BottomRight:
					inner.X = outer.Right;
					inner.X -= inner.Width;
					break;
			}
			switch ( alignment )
			{
				case ContentAlignment.TopLeft:
				case ContentAlignment.TopCenter:
				case ContentAlignment.TopRight:
					inner.Y = outer.Top;
					break;
				case ContentAlignment.MiddleLeft:
				case ContentAlignment.MiddleCenter:
				case ContentAlignment.MiddleRight:
					inner.Y = outer.Top;
					inner.Y += halfOuter.Height;
					inner.Y -= halfInner.Height;
					break;
				case ContentAlignment.BottomLeft:
				case ContentAlignment.BottomCenter:
				case ContentAlignment.BottomRight:
					inner.Y = outer.Bottom;
					inner.Y -= inner.Height;
					break;
			}
		}

		#endregion //AlignRect

		#region AdjustRect

		/// <summary>
		/// Takes the space used by inner, already placed at one side of outer, out of outer. Left
		/// moves outer right past inner and narrows it. Right only narrows it, because the used
		/// space is at the right edge. Center and any other value leave outer unchanged. Example:
		/// outer X=0 width 100 with inner width 20 and Left gives X=20 width 80.
		/// </summary>
		internal static void AdjustRect(ref Rectangle outer, Rectangle inner, HAlign hAlign)
		{
			switch (hAlign)
			{
				default:
					return;
				case HAlign.Left:
					outer.X += inner.Width;
					outer.Width -= inner.Width;
					return;
				case HAlign.Right:
					outer.Width -= inner.Width;
					return;
				case HAlign.Center:
					return;
			}
		}

		/// <summary>
		/// Vertical counterpart of the HAlign overload. Top moves outer down and shortens it by
		/// inner's height, Bottom only shortens it, and Middle or any other value changes nothing.
		/// </summary>
		internal static void AdjustRect(ref Rectangle outer, Rectangle inner, VAlign vAlign)
		{
			switch (vAlign)
			{
				default:
					return;
				case VAlign.Top:
					outer.Y += inner.Height;
					outer.Height -= inner.Height;
					return;
				case VAlign.Bottom:
					outer.Height -= inner.Height;
					return;
				case VAlign.Middle:
					return;
			}
		}

		#endregion //AdjustRect

		#region ApplyPadding

		/// <summary>
		/// Shrinks the rectangle inward: the left and top padding move its origin, and the total
		/// horizontal and vertical padding is taken off width and height. Example: (0,0,100,40)
		/// with 5 on every side gives (5,5,90,30). No clamp is applied, so padding larger than the
		/// rectangle leaves a negative size.
		/// </summary>
		internal static void ApplyPadding(ref Rectangle rect, Padding padding)
		{
			rect.X += padding.Left;
			rect.Y += padding.Top;
			rect.Width = rect.Width - padding.Size.Width;
			rect.Height = rect.Height - padding.Size.Height;
		}

		/// <summary>
		/// Applies the same reduction as the Rectangle overload; there is no origin to move.
		/// </summary>
		internal static void ApplyPadding(ref Size size, Padding padding)
		{
			size.Width = size.Width - padding.Size.Width;
			size.Height = size.Height - padding.Size.Height;
		}

		#endregion //ApplyPadding

		#region ConstrainSize

		/// <summary>
		/// Only the size of max is used; its location is ignored.
		/// </summary>
		internal static void ConstrainSize(ref Size size, Rectangle max)
		{
			PivotGridUtilities.ConstrainSize(ref size, max.Size);
		}

		/// <summary>
		/// Each dimension is clamped on its own, so 200x30 against 100x50 gives 100x30. No minimum
		/// is enforced.
		/// </summary>
		internal static void ConstrainSize(ref Size size, Size max)
		{
			size.Width = Math.Min(size.Width, max.Width);
			size.Height = Math.Min(size.Height, max.Height);
		}
		#endregion //ConstrainSize

		#endregion //Layout

        #region Common Key Checking Methods
        
        // Helper method to check if the control key is pressed
        //
        internal static bool IsControlKeyDown
        {
            get
            {
                // Control.ModifierKeys reads the keyboard state when this property is read, not
                // the state stored with any event being handled.
                return (Control.ModifierKeys & Keys.Control) == Keys.Control;
            }
        }

        // Helper method to check if the Shift key is pressed
        //
        internal static bool IsShiftKeyDown
        {
            get
            {
                return (Control.ModifierKeys & Keys.Shift) == Keys.Shift;
            }
        }

		#endregion // Common Key Checking Methods
	}
}

/*
 * Grid cell with a narrow color bar at its left edge, a label sized to fit its text, and a
 * wrapping, right-aligned value label taking the remaining width. Both labels are centered
 * vertically. CalculatePreferredHeight measures both labels and caches their sizes, and
 * SizeChanged calls it first so layout uses fresh sizes. The preferred height is the value label's
 * height plus padding above and below.
 */
using System;

namespace Infragistics
{
	public class SingleRowVisualizationCell: CPGridViewCellBase
    {
		public CPViewBase ColorAreaView;
		public CPLabel PrimaryLabel;
		public CPLabel SecondaryLabel;

		Double _colorAreaWidth;
		Double _padding;

		Double _plx;

		Double _plw;
		Double _plh;

		Double _vlh;

		public SingleRowVisualizationCell (String contextId, String identifier) : base(contextId, identifier)
        {
			ColorAreaView = new CPViewBase (ContextId);
			AddSubview (ColorAreaView);

			PrimaryLabel = new CPLabel (ContextId);
			PrimaryLabel.SetTextAlignment (System.Windows.TextAlignment.Left);
			AddSubview(PrimaryLabel);

			SecondaryLabel = new CPLabel(ContextId);
			SecondaryLabel.SetTextWrapping(true);
			SecondaryLabel.SetTextAlignment (System.Windows.TextAlignment.Right);
			AddSubview(SecondaryLabel);

			_colorAreaWidth = NativeUIUtility.Utility().Densify(10);
			_padding = NativeUIUtility.Utility().Densify(5);
			_plx += _padding + _colorAreaWidth;
		}

		public override void SizeChanged (Double w, Double h)
		{
			base.SizeChanged (w, h);

			CalculatePreferredHeight (w);

			MeasureView (ColorAreaView, 0, 0, _colorAreaWidth, h);

			MeasureView (PrimaryLabel, _plx, h / 2 - _plh / 2, _plw, _plh);

			Double vlx = _plx + _plw + _padding;

			MeasureView (SecondaryLabel, vlx, h / 2 - _vlh / 2, w - vlx - _padding - _colorAreaWidth, _vlh);
		}

		public Double CalculatePreferredHeight (Double w)
		{
			PrimaryLabel.CalculateSizeToFit ();
			_plw = PrimaryLabel.GetCalculatedWidth ();
			_plh = PrimaryLabel.GetCalculatedHeight ();

			// Width left for the value label. With w=300, padding 5, a 10-wide bar and a 100-wide
			// label, it is 300−15−100−10−10=165, which matches the width SizeChanged gives the
			// label. It is floored at 0.
			SecondaryLabel.CalculateSizeToFit (Math.Max(0, w - _plx - _plw - _padding * 2 - _colorAreaWidth));
			_vlh = SecondaryLabel.GetCalculatedHeight ();

			return _vlh + _padding * 2;
		}
	}
}

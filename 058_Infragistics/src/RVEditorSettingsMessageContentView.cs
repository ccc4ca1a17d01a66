/*
 * Settings row showing one wrapped message, vertically centred within a height taken from the
 * theme's default item sizing guide rather than from the text.
 */
using System.Windows.Controls;
using System.Windows;

namespace Infragistics
{
  public class RVEditorSettingsMessageContentView : RPEditorSettingsContentView
  {
    private CPLabel _message;
    private double _calcH;
    private double _padding;

    public RVEditorSettingsMessageContentView( string contextId, string message ) : base( contextId )
    {
      SetBackgroundColor( CurrentTheme.MainBackgroundColor.Native );
      SetCursor( CPCursors.Arrow );

      _padding = CurrentTheme.Padding20;

      _message = new CPLabel( ContextId );
      _message.SetText( message );
      _message.SetTextWrapping( true );
      _message.SetFont( (float) CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont );
      AddSubview( _message );
    }

    public override void SizeChanged( double w, double h )
    {
      base.SizeChanged( w, h );

      // The label is fitted to the width minus padding on both sides. Its top is half the row
      // height minus half the label height, so a 48 row and a 20 label give a top of 14.
      _message.CalculateSizeToFit( w - 2 * _padding );
      MeasureView( _message, _padding, ( _calcH / 2 ) - ( _message.GetCalculatedHeight() / 2 ), w - 2 * _padding, _calcH, CurrentTheme.RestOpacity );
    }

    /// <summary>
    /// limitWidth is ignored. _calcH stays 0 until this runs, and SizeChanged uses it.
    /// </summary>
    public override void CalculateSizeToFit( double limitWidth )
    {
      _calcH = CurrentTheme.ResolveItemGuide( RPEditorSettingsBaseCell.DefaultItemSizingGuide ).Height;
    }

    public override double GetCalculatedHeight()
    {
      return _calcH;
    }

    public override bool OverridesFocus()
    {
      return false;
    }
  }
}

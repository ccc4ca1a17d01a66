/*
 * Info row showing a warning icon next to wrapped text. Clicking the url inside the text copies it
 * to the clipboard and shows a positive notification. SizeChanged recomputes sizes through
 * CalculateSizeToFit and then centres the icon and text vertically. The reported height is a fixed
 * densified 64, whatever the text length.
 */
using System.Windows.Controls;

namespace Infragistics
{
  public class RVOAuthRedirectUrlInfoContentView : RPEditorSettingsContentView
  {
    private InteractiveLabel _urlMessage;
    private CPIconButton _icon;

    private double _mediumPadding;
    private double _smallPadding;
    private double _iconSize;
    private double _urlMessageH;

    public RVOAuthRedirectUrlInfoContentView( string contextId, string text, string url ) : base( contextId )
    {
      SetBackgroundColor( CurrentTheme.InfoBackgroundColor.Native);

      _mediumPadding = CurrentTheme.Padding20;
      _smallPadding = CurrentTheme.Padding10;

      _icon = new CPIconButton( ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Circled );
      _icon.SetIcon( EMIcons.Icons().GetWarningAlertIcon( contextId ) );
      // Disabled so the icon acts only as decoration. IgnoreDisabledOpacity keeps it from looking
      // faded.
      _icon.Disable();
      _icon.IgnoreDisabledOpacity = true;
      AddSubview( _icon );

      _urlMessage = new InteractiveLabel( ContextId );
      _urlMessage.SetTextWrapping( true );
      _urlMessage.SetCursor( CPCursors.Hand );
      _urlMessage.SetFont( (float) CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFontName, CurrentTheme.BoldFontName );
      _urlMessage.SetColors( CurrentTheme.InfoBackgroundColor.Foreground.Color, CurrentTheme.AccentColorTextOnly.Color );
      // Ties the click action to the url portion of the text passed to SetText.
      var link = new InteractionTrigger( url, ( () =>
      {
        NativeUIUtility.Utility().CopyTextToClipboard( url );
        Infragistics.CPPopupManager.NotifyPositiveMessage( this, NativeEMLocalizeUtil.Localize( EMLocalizationKeys.UrlAddedToClipboard ) );
      }) );

      _urlMessage.SetText( text, new CPList { link } );
      _urlMessage.LabelTextAlignment = System.Windows.TextAlignment.Left;
      AddSubview( _urlMessage );
    }

    public override void SizeChanged( double w, double h )
    {
      base.SizeChanged( w, h );

      CalculateSizeToFit( w );

      MeasureView( _icon, _smallPadding, ( ( h - _iconSize ) / 2 ), _iconSize, _iconSize );
      // Text starts after small padding, the icon and small padding again, and is vertically
      // centred within h.
      MeasureView( _urlMessage, _smallPadding + _iconSize + _smallPadding, ( ( h - _urlMessageH ) / 2 ) , w - _mediumPadding * 2, _urlMessageH );
    }

    public override void CalculateSizeToFit( double limitWidth )
    {
      _iconSize = _icon.SizingGuide.Size;

      // For example, a limit of 400 with medium padding 20, icon 24 and small padding 10 leaves
      // 326 for the text.
      _urlMessage.CalculateSizeToFit( limitWidth - _mediumPadding * 2 - _iconSize - _smallPadding );
      _urlMessageH = _urlMessage.GetCalculatedHeight();
    }

    public override double GetCalculatedHeight()
    {
      // Fixed height, so long wrapped text can extend past the row.
      return NativeUIUtility.Utility().Densify(64);
    }

    public override bool OverridesFocus()
    {
      return false;
    }
  }
}

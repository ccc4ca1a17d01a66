/*
 * Grid cell that shows a left-side icon. The icon is drawn either by a PathIconView made on demand
 * or by a CPIconView that can hold an image, icon, badge and custom drawing. Once the custom view
 * exists it replaces the plain view for good, and CurrentPathIconView finds whichever PathIconView
 * is in use, so the color, desaturation, outline and animation methods work in both modes. Those
 * methods mark the cell dirty. LayoutCell renders the icon once and clears the flag, while
 * RefreshIcon renders without clearing it.
 */
namespace Infragistics
{
    using NativeString = System.String;


    public class CPGridViewItemIconCell : CPGridViewItemCell
    {
        private CPIconView _customIconView;
        private PathIconView _iconView;
        private PathIcon _icon;
        /// <summary>
        /// Set by every method that changes the icon, and cleared only in LayoutCell.
        /// </summary>
        private System.Boolean _isDirty;

        public CPGridViewItemIconCell( NativeString contextId, NativeString itemGuideStyle, NativeString identifier ) : base( contextId, itemGuideStyle, identifier )
        {
            UIUtility.SetAccessibilityName( this, identifier );
        }

        protected void EnsureIconView()
        {
            // Does nothing once a custom view exists, so after SetCustomIcon the plain view is
            // never made again.
            if ( _iconView == null  && _customIconView == null )
            {
                _iconView = CreateIconView();
                _iconView.ShouldSteaFocusFromTextEditors = this.ShouldSteaFocusFromTextEditors;
                // The new view takes the current foreground color; later color changes go through
                // SetColor.
                _iconView.IconColor = this.ForegroundColor.Native;
                _iconView.OutlineOnly = false;
                ContentContainer.AddSubview( _iconView );
            }
        }

        protected CPIconView CustomIconView { get => _customIconView; }


        /// <summary>
        /// False when the custom view exists but is hidden.
        /// </summary>
        protected System.Boolean HasCustomIcon { get => (_customIconView != null && _customIconView.IsHidden == false) ; }

        protected void EnsureCustomIconView()
        {
            if ( _customIconView == null )
            {
                _customIconView = new CPIconView( ContextId );
                _customIconView.ExcludeAddIconInsetToTheSizeOfTheIcon = true;
                _customIconView.ShouldSteaFocusFromTextEditors = this.ShouldSteaFocusFromTextEditors;
                ContentContainer.AddSubview( _customIconView );
                // The plain view is removed and unloaded, so a cell shows only one icon view at a
                // time.
                if ( _iconView != null )
                {
                    ContentContainer.RemoveSubview( _iconView );
                    _iconView.Unload();
                    _iconView = null;
                }
            }
        }

        public CPViewBase ResolveIconView()
        {
            if ( _customIconView != null )
            {
                return _customIconView;
            }
            return _iconView;
        }


        /// <summary>
        /// Switches the cell to custom mode. The badge is always assigned, null included, but is
        /// sized only when given: a circle of BadgeSize, so a size of 16 gives a corner radius of
        /// 8.
        /// </summary>
        public void SetCustomIcon( CPImage image, PathIcon icon, PathIcon badge, CPCustomIconViewDelegate custom )
        {
            this.EnsureCustomIconView();
            _customIconView.AdornerIcon = badge;
            _customIconView.SetIcon( image, icon, custom );

            if ( badge != null )
            {
                _customIconView.AdornerView.OverrideSize = CurrentTheme.BadgeSize;
                _customIconView.AdornerView.SetCornerRadius( CurrentTheme.BadgeSize / 2d );
            }
        }

        public override bool ShouldSteaFocusFromTextEditors
        {
            get => base.ShouldSteaFocusFromTextEditors;
            set
            {
                base.ShouldSteaFocusFromTextEditors = value;
                if ( _iconView != null )
                {
                    _iconView.ShouldSteaFocusFromTextEditors = value;
                }
                if ( _customIconView != null )
                {
                    _customIconView.ShouldSteaFocusFromTextEditors = value;
                }
            }
        }





        /// <summary>
        /// Before any icon view exists only the dirty flag changes; EnsureIconView then picks up
        /// ForegroundColor when it makes the view.
        /// </summary>
        public override void SetColor( CPThemeColor color )
        {
            base.SetColor( color );
            var iconView = CurrentPathIconView;
            if ( iconView != null )
            {
                iconView.IconColor = this.ForegroundColor.Native;
            }
            _isDirty = true;
        }

        /// <summary>
        /// Applied only to an icon view that already exists; unlike the desaturate and outline
        /// setters, this method does not make one.
        /// </summary>
        public void SetIconColor( System.Int32 color )
        {
            var iconView = CurrentPathIconView;
            if ( iconView != null )
            {
                iconView.IconColor = ColorUtility.ConvertToNative( color );
            }
            _isDirty = true;
        }

        public void SetIconDesaturatePercent( System.Double percent )
        {
            EnsureIconView();

            var iconView = CurrentPathIconView;
            if ( iconView != null )
            {
                iconView.DesaturatePercent = percent;
            }

            _isDirty = true;
        }

        /// <summary>
        /// In custom mode the PathIconView inside the custom view is returned, so styling applies
        /// to the icon part of the custom view.
        /// </summary>
        private PathIconView CurrentPathIconView
        {
            get
            {
                if ( _customIconView != null )
                {
                    return _customIconView.IconView;
                }
                else
                {
                    return _iconView;
                }
            }
        }

        public void LightenOrDarkenIconColorByPercentage( System.Boolean lighten, System.Double percentage )
        {
            this.EnsureIconView();

            var iconView = CurrentPathIconView;
            if ( iconView != null )
            {
                iconView.LightenOrDarkenIconColorByPercentage( lighten, percentage );
            }

            _isDirty = true;
        }

        protected virtual PathIconView CreateIconView()
        {
            return new PathIconView( this.ContextId );
        }

        public void SetIconOutline( System.Boolean outline )
        {
            EnsureIconView();

            var iconView = CurrentPathIconView;
            if ( iconView != null )
            {
                iconView.OutlineOnly = outline;
            }

            _isDirty = true;
        }

        /// <summary>
        /// Any running animation is stopped before the icon changes. In custom mode the icon goes
        /// into the custom view with no image and no custom delegate, replacing both.
        /// </summary>
        public virtual void SetIcon( PathIcon icon )
        {
            StopIconAnimation();

            EnsureIconView();
            _icon = icon;

            if ( _customIconView != null )
            {
                _customIconView.SetIcon( (CPImage)null, icon, null );
            }
            else
            {
                _iconView.SetIcon( icon );
            }

            _isDirty = true;
        }

        public void StartIconAnimation()
        {
            if ( this.CurrentPathIconView != null )
            {
                this.CurrentPathIconView.StartAnimation();
            }
        }

        public void StopIconAnimation()
        {
            if ( this.CurrentPathIconView != null )
            {
                this.CurrentPathIconView.StopAnimation();
            }
        }

        public override void Unload()
        {
            if ( _iconView != null )
            {
                _iconView.Unload();
            }
            if ( _customIconView != null )
            {
                _customIconView.Unload();
            }
            base.Unload();
        }


        public PathIcon GetIcon()
        {
            return _icon;
        }

        public System.Boolean HasIcon { get => _icon != null; }

        /// <summary>
        /// Renders when dirty but leaves the flag set, so the next LayoutCell renders once more.
        /// </summary>
        public void RefreshIcon()
        {
            if( _isDirty )
            {
                var iconView = CurrentPathIconView;
                if ( iconView != null )
                {
                    iconView.Render( false );
                }
            }
        }


        public override void LayoutCell()
        {
            // Clears the flag before rendering.
            if ( _isDirty  )
            {
                _isDirty = false;

                var iconView = CurrentPathIconView;
                if ( iconView != null )
                {
                    iconView.Render( false );
                }
            }

            base.LayoutCell();
        }

        /// <summary>
        /// Making the view on access gives subclasses a view even before SetIcon; in custom mode
        /// this returns null.
        /// </summary>
        protected PathIconView IconView
        {
            get
            {
                EnsureIconView();
                return _iconView;
            }
        }



        /// <summary>
        /// A custom view always counts as left content; the plain view counts only once an icon has
        /// been set.
        /// </summary>
        public override System.Boolean HasLeftContent
        {
            get
            {
                if (_customIconView != null)
                {
                    return true;
                }
                else
                {
                    return _iconView != null && _icon != null;
                }
            }
        }


        protected virtual System.Int32 IconLayoutIndex { get { return 0; } }

        /// <summary>
        /// Custom views position themselves. The plain view goes through LayoutIcon at
        /// IconLayoutIndex, and the base layout runs only when LayoutIcon returns false.
        /// </summary>
        protected override void LayoutLeftContentArea( System.Int32 index, double x, CPItemLayoutGuide guide )
        {
            if ( _customIconView != null )
            {
                _customIconView.LayoutIcon( this, x );
            }
            else if ( _iconView != null )
            {
                if ( !LayoutIcon( _iconView, this.IconLayoutIndex, index, x, guide ) )
                {
                    base.LayoutLeftContentArea( index, x, guide );
                }
            }
        }
    }
}

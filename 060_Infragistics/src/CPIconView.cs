/*
 * Shows one of three kinds of content in a square slot: a custom view made by a delegate, an image
 * inside nested clip and inset views, or a path icon. It can add a shortcut or archive badge, an
 * adorner and a loading spinner on top. SetIcon picks the content kind, hides the others through
 * Hide, and calls UpdateTopLevelViews, which re-adds the badge and adorner after any newly created
 * content view. LayoutIcon places this view inside a parent from a layout guide, and SizeChanged
 * then arranges the children. The focus-stealing flag is pushed to existing children and copied by
 * each child when it is created.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics
{
    public class CPIconView : CPView
    {
        private ProgressDisplayView _progressView;
        private CPIconBadgeView _iconBadge;
        private PathIconView _iconView;
        private CPImageView _imageView;
        private CPView _imageClipView;
        private CPView _imageInsetView;
        private CPViewBase _customView;
        private CPIconAdornerView _adornerView;

        /// <summary>
        /// Type identifier of the current custom view; a different identifier from the delegate
        /// causes the view to be rebuilt.
        /// </summary>
        private string _customId;
        private int _customIconSlots;
        /// <summary>
        /// Set by LayoutIcon and cleared by SizeChanged, to tell whether measuring has already run
        /// a size pass.
        /// </summary>
        private bool _needToMeasureIcon;
        /// <summary>
        /// Kept so badge and adorner views created later get the same background.
        /// </summary>
        private Color _badgeColor;
        private bool _disableImageClipping;

        public CPIconView(string contextId)
            : base(contextId)
        {
            SupportsShortcutIcon = true;
            _badgeColor = CurrentTheme.ItemBackgroundColor.Native;
        }

        public bool CanDisplayImageAsLargerIcon { get; set; }

        public PathIcon ShortcutIcon { get; set; }

        public PathIcon AdornerIcon { get; set; }

        public bool SupportsShortcutIcon { get; set; }

        public PathIcon ArchiveIcon { get; set; }

        public bool ImageShouldHaveBorder { get; set; }

        public bool HasIcon
        {
            get
            {
                return _iconView != null && !_iconView.IsHidden;
            }
        }

        public CPIconBadgeView ShortcutBadge
        {
            get
            {
                return _iconBadge;
            }
        }

        public PathIconView IconView
        {
            get
            {
                return _iconView;
            }
        }

        public CPIconAdornerView AdornerView
        {
            get
            {
                return _adornerView;
            }
        }

        /// <summary>
        /// Setting the value pushes it to every child view that exists; children created later copy
        /// the current value when they are made.
        /// </summary>
        public override bool ShouldSteaFocusFromTextEditors
        {
            get
            {
                return base.ShouldSteaFocusFromTextEditors;
            }
            set
            {
                base.ShouldSteaFocusFromTextEditors = value;
                if (_iconView != null)
                {
                    _iconView.ShouldSteaFocusFromTextEditors = value;
                }
                if (_adornerView != null)
                {
                    _adornerView.ShouldSteaFocusFromTextEditors = value;
                }
                if (_iconBadge != null)
                {
                    _iconBadge.ShouldSteaFocusFromTextEditors = value;
                }
                if (_progressView != null)
                {
                    _progressView.ShouldSteaFocusFromTextEditors = value;
                }
                // The clip and inset views are created together with the image view, so one check
                // covers all three.
                if (_imageView != null)
                {
                    _imageClipView.ShouldSteaFocusFromTextEditors = value;
                    _imageInsetView.ShouldSteaFocusFromTextEditors = value;
                    _imageView.ShouldSteaFocusFromTextEditors = value;
                }
                if (_customView != null)
                {
                    //Technically we are always focused on this element because we are piping it directly back to the root
                    //this would mean we would never steal focus from textEditors, but I am leaving it in for consistency.
                    _customView.ShouldSteaFocusFromTextEditors = value;
                }
            }
        }

        protected void EnsureIconView()
        {
            if (_iconView == null)
            {
                _iconView = new PathIconView(ContextId);
                _iconView.OutlineOnly = false;
                _iconView.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
                AddSubview(_iconView);
            }
        }

        protected void EnsureShortcutBadge()
        {
            if (_iconBadge == null)
            {
                _iconBadge = new CPIconBadgeView(ContextId);
                _iconBadge.SetBackgroundColor(_badgeColor);
                _iconBadge.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
                AddSubview(_iconBadge);
            }
        }

        protected void EnsureAdornerIcon()
        {
            if (_adornerView == null)
            {
                _adornerView = new CPIconAdornerView(ContextId);
                _adornerView.SetBackgroundColor(_badgeColor);
                _adornerView.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
                AddSubview(_adornerView);
            }
        }

        /// <summary>
        /// The spinner starts only when it is hidden, so repeated true calls don't restart it; it
        /// is brought to the front above the content.
        /// </summary>
        public void SetIsLoading(bool isLoading)
        {
            if (isLoading)
            {
                EnsureProgressView();

                if (_progressView.IsHidden)
                {
                    _progressView.IsHidden = false;
                    _progressView.BringToFront();
                    _progressView.Start();
                }
            }
            else
            {
                if (_progressView != null)
                {
                    _progressView.Stop();
                    _progressView.IsHidden = true;
                }
            }
        }

        private void EnsureProgressView()
        {
            if (_progressView == null)
            {
                _progressView = new ProgressDisplayView(ContextId, true, null, null);
                _progressView.IsHidden = true;
                _progressView.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
                AddSubview(_progressView);
            }
        }

        /// <summary>
        /// Shows one content kind, chosen in this order: custom delegate, then image, then path
        /// icon; with none of them, all content is hidden. Whether a new view was added is passed
        /// on, so the badge and adorner can be moved after it.
        /// </summary>
        public void SetIcon(CPImage image, PathIcon icon, CPCustomIconViewDelegate custom)
        {
            bool addingNewIconView = false;

            if (custom != null)
            {
                // A custom view with another type identifier is removed and unloaded; one with the
                // same type is reused and only refreshed with the new data.
                if (_customView != null && !CPStringUtility.AreStringsEqual(_customId, custom.CustomIconViewTypeIdentifer))
                {
                    RemoveSubview(_customView);
                    _customView.Unload();
                    _customView = null;
                }

                if (_customView == null)
                {
                    _customView = custom.CreateCustomIconView();
                    _customView.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
                    _customId = custom.CustomIconViewTypeIdentifer;
                    AddSubview(_customView);
                    addingNewIconView = true;
                }

                // The slot count is read on each call; NumberOfIconSlots reports it only while the
                // custom view is visible.
                _customIconSlots = custom.NumberOfCustomIconSlots;
                custom.UpdateDataOnCustomIconView(_customView);
                Hide(true, true, false);
            }
            else if (image != null)
            {
                //create the wrapper view on demand
                if (_imageView == null)
                {
                    // Nesting is clip view, then inset view, then image view. The clip view
                    // carries the border, and both outer views clip unless DisableImageClipping is
                    // set.
                    _imageClipView = new CPView(ContextId);
                    _imageClipView.ClipToBounds = !_disableImageClipping;
                    _imageClipView.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
                    _imageClipView.SetBorderColor(CurrentTheme.DividerColor.Native);
                    _imageClipView.SetCornerRadius(CurrentTheme.SmallCornerRadius);

                    AddSubview(_imageClipView);

                    _imageInsetView = new CPView(ContextId);
                    _imageInsetView.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
                    _imageInsetView.SetCornerRadius(CurrentTheme.SmallCornerRadius);
                    _imageInsetView.ClipToBounds = !_disableImageClipping;
                    _imageClipView.AddSubview(_imageInsetView);

                    _imageView = new CPImageView(ContextId);
                    _imageView.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
                    _imageInsetView.AddSubview(_imageView);

                    addingNewIconView = true;
                }

                _imageView.SetImage(image.Image);
                Hide(false, true, true);
            }
            else if (icon != null)
            {
                // True only when the path icon view did not exist yet.
                addingNewIconView = (IconView == null);

                EnsureIconView();
                IconView.SetIcon(icon);
                IconView.Render(false);

                Hide(true, false, true);
            }
            else
            {
                Hide(true, true, true);
            }

            UpdateTopLevelViews(addingNewIconView);
        }

        /// <summary>
        /// The badge and adorner are re-added after a newly added content view, so they come after
        /// it among the subviews. An archive icon takes precedence over the shortcut icon. When no
        /// icon is set, existing views are hidden rather than removed.
        /// </summary>
        protected void UpdateTopLevelViews(bool newViewAdded)
        {
            //the shortcut icon is a sibling to whichever other top level view is available
            if (ShortcutIcon != null || ArchiveIcon != null)
            {
                EnsureShortcutBadge();
                if (newViewAdded)
                {
                    RemoveSubview(ShortcutBadge);
                    AddSubview(ShortcutBadge);
                }
                if (ArchiveIcon != null)
                {
                    ShortcutBadge.SetIcon(ArchiveIcon);
                }
                else
                {
                    ShortcutBadge.SetIcon(ShortcutIcon);

                }
                ShortcutBadge.IsHidden = false;
            }
            else if (_iconBadge != null)
            {
                _iconBadge.IsHidden = true;
            }

            if (AdornerIcon != null)
            {
                EnsureAdornerIcon();
                if (newViewAdded)
                {
                    RemoveSubview(AdornerView);
                    AddSubview(AdornerView);
                }

                AdornerView.SetIcon(AdornerIcon);
                AdornerView.IsHidden = false;
            }
            else if (_adornerView != null)
            {
                _adornerView.IsHidden = true;
            }
        }

        /// <summary>
        /// Each flag applies only to views that exist; showing the image also sets the border width
        /// from ImageShouldHaveBorder.
        /// </summary>
        protected void Hide(bool hideImage, bool hideIcon, bool hideCustom)
        {
            if (_imageView != null)
            {
                _imageView.IsHidden = hideImage;
                _imageClipView.IsHidden = hideImage;
                if (!hideImage)
                {
                    if (ImageShouldHaveBorder)
                    {
                        _imageClipView.SetBorderWidth(CurrentTheme.BorderWidth1);
                    }
                    else
                    {
                        _imageClipView.SetBorderWidth(0);
                    }
                }
            }

            if (IconView != null)
            {
                IconView.IsHidden = hideIcon;
            }

            if (_customView != null)
            {
                _customView.IsHidden = hideCustom;
            }
        }

        public bool HasImage
        {
            get
            {
                return _imageView != null && !_imageView.IsHidden;
            }
        }

        public bool HasCustomIcon
        {
            get
            {
                return _customView != null && !_customView.IsHidden;
            }
        }

        /// <summary>
        /// Returns null while the custom view is hidden, even though the instance is kept.
        /// </summary>
        public CPViewBase CustomIconView
        {
            get
            {
                if (!HasCustomIcon)
                {
                    return null;
                }
                return _customView;
            }
        }

        public virtual bool HasAnyIcon
        {
            get
            {
                return HasImage || HasIcon || HasCustomIcon;
            }
        }

        /// <summary>
        /// Two or more slots make LayoutIcon measure a double-width view.
        /// </summary>
        public int NumberOfIconSlots
        {
            get
            {
                if (HasCustomIcon)
                {
                    return _customIconSlots;
                }
                return 1;
            }
        }

        /// <summary>
        /// Applies at once to an existing badge and adorner, and is stored for ones created later.
        /// </summary>
        public void SetBadgeColor(Color color)
        {
            _badgeColor = color;

            if (_iconBadge != null)
            {
                _iconBadge.SetBackgroundColor(_badgeColor);
            }
            if (_adornerView != null)
            {
                _adornerView.SetBackgroundColor(_badgeColor);
            }
        }

        protected virtual CPButtonLayoutGuide ResolveButtonGuide(CPItemLayoutGuide guide)
        {
            return guide.ButtonGuide;
        }

        public double LayoutIcon(CPGridViewItemCellBase cell, double x)
        {
            return LayoutIcon(cell.ContentContainer, cell.SizingGuide, x, cell.CurrentHeight, cell.ResolveOpacity(cell.IconRestOpacity, true));
        }

        public bool ExcludeAddIconInsetToTheSizeOfTheIcon { get; set; }

        /// <summary>
        /// Places this view inside parent and returns the width it took. The square edge ws is the
        /// button guide's icon size plus two IconInset, unless that inset is excluded. With one
        /// slot the view is centred on a button starting at x and on h. Example: IconSize 24, inset
        /// 4, button size 40, x=10 and h=48 give ws=32 at x=14, y=8. With more slots it is placed
        /// at the guide's left indent, ignoring x, with width two ws plus the indent.
        /// </summary>
        public double LayoutIcon(CPViewBase parent, CPItemLayoutGuide guide, double x, double h, double opacity)
        {
            CPButtonLayoutGuide buttonGuide = ResolveButtonGuide(guide);
            double ws = buttonGuide.IconSize;
            if (!ExcludeAddIconInsetToTheSizeOfTheIcon)
            {
                //we should be adding margin here, but that just causes an extra render because the icon view is not the same size as 
                //the icon
                ws += CurrentTheme.IconInset * 2;
            }
            double w = ws;

            // SizeChanged clears this flag if MeasureView runs it; if the flag is still set
            // afterward, a size pass is forced below so the children are measured anyway.
            _needToMeasureIcon = true; //need to do this so the wp views which render text etrc are measured correctly
            if (NumberOfIconSlots > 1)
            {
                //fanning single selections back out to other parts
                //indent the default content
                double xA = guide.LeftEdgeIndentPadding;

                w = (ws * 2) + guide.LeftEdgeIndentPadding;
                parent.MeasureView(this, xA, h / 2 - ws / 2, w, ws, opacity);
            }
            else
            {
                parent.MeasureView(this, x + buttonGuide.Size / 2 - ws / 2, h / 2 - ws / 2, ws, ws, opacity);
            }

            if (_needToMeasureIcon)
            {
                TriggerSizeChanged();
            }

            return w;
        }

        public bool DisableImageInsets { get; set; }

        /// <summary>
        /// Updates the existing clip and inset views at once; image views created later read the
        /// stored value.
        /// </summary>
        public bool DisableImageClipping
        {
            get
            {
                return _disableImageClipping;
            }
            set
            {
                _disableImageClipping = value;
                if (_imageClipView != null)
                {
                    _imageClipView.ClipToBounds = !_disableImageClipping;
                    _imageInsetView.ClipToBounds = !_disableImageClipping;
               }
                
            }
        }

        /// <summary>
        /// Lays out only the visible content kind, checked in the order image, custom, icon, then
        /// the badge, adorner and spinner on top.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            _needToMeasureIcon = false;

            if (HasImage)
            {

                double c = System.Math.Min(w, h);
                MeasureView(_imageClipView, w / 2 - c / 2, h / 2 - c / 2, c, c, 1.0);

                // The inset view shrinks by BorderWidth2 on each side unless DisableImageInsets is
                // set.
                double ccInset = this.DisableImageInsets ? 0 : CurrentTheme.BorderWidth2;
                double cc = (c - ccInset * 2); 
                _imageClipView.MeasureView(_imageInsetView, c / 2 - cc / 2, c / 2 - cc / 2, cc, cc, 1.0);

                // The image view is measured c square and centred within the clipped inset.
                double ccs = c; //default inset image size
                double ccsWidth = ccs;

                // Example: c=40 and inset 2 give cc=36, so the 40-wide image sits at -2,-2 inside
                // the inset view, which clips its edges unless clipping is disabled.
                _imageInsetView.MeasureView(_imageView, cc / 2 - ccsWidth / 2, cc / 2 - ccs / 2, ccsWidth, ccs, 1.0);
            }
            else if (HasCustomIcon)
            {
                MeasureView(_customView, 0, 0, w, h, 1.0);
            }
            else if (HasIcon)
            {
                double s = System.Math.Min(w, h);
                MeasureView(IconView, w / 2 - s / 2, h / 2 - s / 2, s, s, 1.0);
            }

            // The badge hangs half outside the left edge and overlaps the bottom of the centred
            // square by 65% of its size. Example: w=h=32 and badge 16 give x=-8, y=21.6. The badge
            // is hidden when shortcut icons are not supported.
            if (SupportsShortcutIcon && _iconBadge != null && !_iconBadge.IsHidden)
            {
                double s = System.Math.Min(w, h);
                double ss = _iconBadge.ResolveSize();
                double sso = ss * 0.5;
                double ssx = -sso;
                double ssy = h / 2 + s / 2 - ss * 0.65;
                MeasureView(_iconBadge, ssx, ssy, ss, ss, 1.0);
            }
            else if (_iconBadge != null)
            {
                _iconBadge.IsHidden = true;
            }

            if (_adornerView != null && !_adornerView.IsHidden)
            {
                double s = _adornerView.ResolveSize();
                double o = _adornerView.ResolveOffset();
                double sx = 0;
                double sy = 0;
                // Bottom right lets the adorner overrun the corner by the offset; for example,
                // w=32, size 12 and offset 2 give x=22. Center moves it left by half a
                // density-scaled pixel and down by half the offset. Any other position leaves it
                // at 0,0.
                if (_adornerView.Position == CPIconAdornerView.AdornerPositionBottomRight)
                {
                    sx = w - s + o;
                    sy = h - s + o;
                }
                else if (_adornerView.Position == CPIconAdornerView.AdornerPositionCenter)
                {
                    sx = w / 2 - s / 2 - NativeUIUtility.Utility().Densify(1.0) / 2;
                    sy = h / 2 - s / 2 + o / 2;
                }
                MeasureView(_adornerView, sx, sy, s, s, 1.0);
            }
            else if (_adornerView != null)
            {
                _adornerView.IsHidden = true;
            }

            if (_progressView != null)
            {
                // Is it appropriate to call ResolveSize here instead of using the hard-coded default size?
                // I would love that to be the case theoretically but the Forms path for measuring icons
                // doesn't ask for a size to use for the icon so we have to stick with using a specific size
                // for now and calling LayoutIcon like is done in CPGridViewItemCell LayoutFramework
                double size = CurrentTheme.MediumIconSize;
                MeasureView(_progressView, w / 2 - size / 2, h / 2 - size / 2, size, size, 1.0);
            }
        }


        public void Cleanup()
        {
            //don't let the image view hold onto images it doesn't need if the view is offscreen
            if (_imageView != null)
            {
                _imageView.SetImage(null);
            }
            // Also stops and hides any loading spinner.
            SetIsLoading(false);
        }

        public override void Unload()
        {
            base.Unload();
            // Cleanup runs after the base unload, then the spinner, custom view and icon view are
            // each unloaded.
            Cleanup();
            if (_progressView != null)
            {
                _progressView.Unload();
            }
            if (_customView != null)
            {
                _customView.Unload();
            }
            if (_iconView != null)
            {
                _iconView.Unload();
            }
        }



    }
}

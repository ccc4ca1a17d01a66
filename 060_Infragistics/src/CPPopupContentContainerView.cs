/*
 * Stacks pages, each a content view with an optional header, footer and back-button nav bar. They
 * are laid out side by side horizontally, with the current page at x = 0 and earlier pages at
 * negative x. Push and Pop add and remove the last page and its subviews. Page sizes come from
 * UpdateCurrentSizes, not from this view's own bounds. PrepareToPop makes the page below the top
 * one current, so layout shifts the stack right by one page.
 */
namespace Infragistics
{
	public class CPPopupContentContainerView : CPView
	{
		CPList _contentInfo;

		public CPPopupContentContainerView(string contextId)
            :
            base(contextId)
		{
			IsCaptureView = true;

			_contentInfo = new CPList();

            ShouldSteaFocusFromTextEditors = false;
		}

		public void Push(CPViewBase header, CPViewBase footer, CPViewBase content, string title, PointExecutionBlock action)
		{
			var info = new CPPopupContentContainerInfo();

			info.Header = header;
			info.Footer = footer;
			info.Content = content;

			// A nav bar with the title and a back button is created only when an action is given.
			if (action != null)
			{
				info.NavBar = new CPPopupContentContainerNavBar(ContextId, action);
                info.NavBar.TextLabel.SetText(title);
                AddSubview(info.NavBar);
            }

            _contentInfo.Add(info);
			AddSubview(content);

			if (header != null)
			{
				AddSubview(header);
			}

			if (footer != null)
			{
				AddSubview(footer);
			}
		}

		public bool PrepareToPop { get; set; }

		public void Pop()
		{
			PrepareToPop = false;
			// Removes the last page; the stack must hold at least one page.
			int i = (_contentInfo.Count - 1);
			CPPopupContentContainerInfo info = (CPPopupContentContainerInfo)_contentInfo[i];

			if (info.Header != null)
			{
				RemoveSubview(info.Header);
			}

			if (info.Footer != null)
			{
				RemoveSubview(info.Footer);
			}

            if (info.NavBar != null)
            {
                RemoveSubview(info.NavBar);
            }

            RemoveSubview(info.Content);

			_contentInfo.RemoveAt(i);
		}

		protected CPPopupContentContainerInfo CurrentInfo
		{
			get
			{
                // With PrepareToPop the second-to-last page counts as current; the stack needs one
                // page, or two when PrepareToPop is set.
                int index = _contentInfo.Count - 1;
				if (PrepareToPop == true)
				{
					index--;
				}
				return (CPPopupContentContainerInfo)_contentInfo[index];
			}
		}

		public bool HasHeader
		{
			get
			{
				return CurrentInfo.Header != null;
			}
		}

		public bool HasFooter
		{
			get
			{
				return CurrentInfo.Footer != null;
			}
		}

		public CPViewBase CurrentHeader
		{
			get
			{
				return CurrentInfo.Header;
			}
		}

		public CPViewBase CurrentFooter
		{
			get
			{
				return CurrentInfo.Footer;
			}
		}

		public CPViewBase CurrentContent
		{
			get
			{
				return CurrentInfo.Content;
			}
		}

        public double NavHeight
        {
            get
            {
                CPGridViewItemCellBase nav = CurrentInfo.NavBar;
                if(nav != null)
                {
                    return nav.SizingGuide.Height;
                }

                return 0;
            }
        }

		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);

			// Sizes of 1 or less are ignored.
			if (w > 1 && h > 1)
			{
				Layout(PrepareToPop);
			}
		}

		public void UpdateCurrentSizes(double w, double h, double hh, double fh)
		{
			CPPopupContentContainerInfo ci = CurrentInfo;
			// A width of 0 marks a page that has not been sized yet.
			bool preCalc = ci.Width == 0;

			ci.Width = w;
			ci.Height = h;
			ci.HeaderHeight = hh;
			ci.FooterHeight = fh;

			// A newly sized page on top of others is laid out alone at x = w, just right of the
			// visible area, instead of laying out the whole stack again.
			if (preCalc == true && _contentInfo.Count > 1)
			{
				LayoutItem(w, _contentInfo.Count - 1);
			}
			else
			{
				Layout(PrepareToPop);
			}
		}

		public void TriggerLayout()
		{
			Layout(PrepareToPop);
		}

		void Layout(bool prepare)
		{
			int count = _contentInfo.Count;
			int last = count - 1;
			// When preparing to pop, only pages before the second-to-last are shifted left, so
			// that page lands at 0.
			if (prepare == true && count > 1)
			{
				last = count - 2;
			}

			double offset = 0;

			// Example: widths 300, 320 and 340 give offset -620 and pages at -620, -320 and 0;
			// with PrepareToPop they sit at -300, 0 and 320.
			for (int i = 0; i < last; i++)
			{
				CPPopupContentContainerInfo c = (CPPopupContentContainerInfo)_contentInfo[i];

				offset -= c.Width;
			}

			for (int i = 0; i < count; i++)
			{
				offset = offset + LayoutItem(offset, i);
			}
		}

		/// <summary>
		/// Stacks the nav bar, header and content from the top and pins the footer to the bottom,
		/// giving the content the remaining height. Returns the page width so the caller can
		/// advance the next page's left edge.
		/// </summary>
		double LayoutItem(double left, int i)
		{
			double ypos = 0;

			CPPopupContentContainerInfo c = (CPPopupContentContainerInfo)_contentInfo[i];
			double wid = c.Width;
			double hei = c.Height;

			double hh = 0;
			double fh = 0;
            double nh = 0;

			if (c.NavBar != null)
			{
                nh = c.NavBar.SizingGuide.Height;
                MeasureView(c.NavBar, left, ypos, wid, nh, 1);

                ypos = ypos + nh;
            }

			if (c.Header != null)
			{
				hh = c.HeaderHeight;

				MeasureView(c.Header, left, ypos, wid, hh, 1);

				ypos = ypos + hh;
			}
			
			if (c.Footer != null)
			{
				fh = c.FooterHeight;

				MeasureView(c.Footer, left, hei - fh, wid, fh, 1);
			}

			double ch = hei - hh - fh - nh;

			MeasureView(c.Content, left, ypos, wid, ch, 1);

			return wid;
		}
	}

	public class CPPopupContentContainerInfo
	{
		public CPViewBase Header;
		public CPViewBase Footer;
		public CPViewBase Content;
		public double Width;
		public double Height;
		public double HeaderHeight;
		public double FooterHeight;
        public CPPopupContentContainerNavBar NavBar;
    }
	
	/// <summary>
	/// Disabled grid cell with a single left-area item, the back button, which runs the action
	/// given to Push.
	/// </summary>
	public class CPPopupContentContainerNavBar : CPGridViewItemCell
	{
        CPIconButton _backButton;

		public CPPopupContentContainerNavBar(string contextId, PointExecutionBlock action)
            :
            base(contextId, CPTheme.ItemGuideStyleMedium, "x")
		{
			ShouldSteaFocusFromTextEditors = false;

			SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
			Disable();
			IgnoreDisabledOpacity = true;
			SetCornerRadius(0);

			_backButton = new CPIconButton(ContextId, SizingGuide.ButtonStyleName, CPIconButtonStyle.Standard);
            _backButton.ShouldSteaFocusFromTextEditors = false;
            _backButton.SetIcon(UIPathIcons.Icons().GetBackButtonArrowIcon());
            _backButton.AddClickHandler(action);

            ContentContainer.AddSubview(_backButton);

            UIUtility.SetAccessibilityName(_backButton, "backButton");
            UIUtility.SetAccessibilityName(this, "PopupContentContainerNavBar");
        }

        public override bool HasLeftContent
        {
            get
            {
                return true;
            }
        }

        public override int NumberOfItemsInLeftContentArea
        {
            get
            {
                return 1;
            }
        }

        protected override void LayoutLeftContentArea(int index, double x, CPItemLayoutGuide guide)
        {
            LayoutButton(_backButton, false, false, x, guide);
        }
    }
}

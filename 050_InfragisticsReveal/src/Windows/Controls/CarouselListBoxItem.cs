/*
 * Container for items of a XamCarouselListBox that selects itself when its left mouse button press
 * is not already handled. The selected index comes first from IndexOfItem, then from the position
 * of the item's content in Items, then from the position of the container itself, with each
 * fallback tried only while SelectedIndex is still -1.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.ComponentModel;
using System.Windows.Input;
namespace Infragistics.Reveal.Windows.Controls
{
	#region CarouselListBoxItem

	[DesignTimeVisible(false)]
	public class CarouselListBoxItem : CarouselPanelItem
	{

		static CarouselListBoxItem()
		{
			// Points default style lookup at this type, so the theme style keyed by
			// CarouselListBoxItem is applied instead of the base type's.
			DefaultStyleKeyProperty.OverrideMetadata(typeof(CarouselListBoxItem), new FrameworkPropertyMetadata(typeof(CarouselListBoxItem)));
		}


		/// <summary>
		/// Initializes a new instance of <see cref="CarouselListBoxItem"/>
		/// </summary>
		public CarouselListBoxItem()
			: base() { }

	
		protected internal CarouselListBoxItem(XamCarouselPanel carouselPanel)
			: base(carouselPanel) { }


        protected override void OnMouseLeftButtonDown( MouseButtonEventArgs e )
        {
            if (!e.Handled)
            {
                XamCarouselListBox carouselListBox = ItemsControl.ItemsControlFromItemContainer(this) as XamCarouselListBox;
                if (carouselListBox != null)
                {
                    this.Focus();

                    carouselListBox.SelectedIndex = this.IndexOfItem;

                    // A -1 here means IndexOfItem still holds its default of -1 and nothing was
                    // selected.
                    if (carouselListBox.SelectedIndex == -1) 
                    {
                        carouselListBox.SelectedIndex = carouselListBox.Items.IndexOf(this.Content);                    
                    }
                    if (carouselListBox.SelectedIndex == -1)
                    {
                        // Covers containers placed directly in Items rather than generated for a
                        // data item.
                        carouselListBox.SelectedIndex = carouselListBox.Items.IndexOf(this);
                    }
                    // Marking the event handled keeps handlers further along the route from
                    // processing this press again.
                    e.Handled = true;
                }               
            }
        }

		/// <summary>
		/// Stays -1 until internal code assigns a position.
		/// </summary>
		private Int32 _indexOfitem = -1;
		internal Int32 IndexOfItem
		{
			get
			{
				return _indexOfitem;
			}
			set
			{
				this._indexOfitem = value;
			}
		}
	}

	#endregion //CarouselListBoxItem
}

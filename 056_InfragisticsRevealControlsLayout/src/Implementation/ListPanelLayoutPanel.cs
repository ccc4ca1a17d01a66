/*
 * Places list item containers at explicit coordinates on an absolute native panel. EnsureDisplayed
 * adds a model's container at most once, sizes it along the list's orientation, and moves it only
 * when its position is flagged dirty. Hiding parks containers at -1000, -1000 instead of removing
 * them.
 */
using System.Windows;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	internal class ListPanelLayoutPanel
	{
		private NativeUIAbsolutePanel _panel;

		public ListPanelLayoutPanel(NativeUIAbsolutePanel panel)
		{
			_panel = panel;
		}

		public void SetSize(Size size)
		{
			_panel.Width = size.Width;
			_panel.Height = size.Height;
		}

		public Rect GetBoundingRect()
		{
			return _panel.GetBoundingRect();
		}

		public double GetX(NativeUIComponent ele)
		{
			return _panel.GetX(ele);
		}

		public double GetY(NativeUIComponent ele)
		{
			return _panel.GetY(ele);
		}

		internal void EnsureDisplayed(ListPanel panel, ListPanelItemModel model)
		{
			if (!model.IsAttached)
			{
				model.IsAttached = true;
				_panel.AddChild(model.Presenter.ItemContainer);
			}

			if (panel.Orientation == Orientation.Vertical)
			{
				// if the panel has an absolute width, then the children should be that width. 
				if (!double.IsNaN(panel.AbsoluteWidth))
				{
					model.Presenter.ItemContainer.Width = panel.AbsoluteWidth;
				}

				model.Presenter.ItemContainer.Height = panel.GetItemHeight(model.DataRow);
			}
			else
			{
				// Horizontal lists size each item's width from its data row and take the height
				// from the panel's absolute height.
				model.Presenter.ItemContainer.Width = panel.GetItemWidth(model.DataRow);
				model.Presenter.ItemContainer.Height = panel.AbsoluteHeight;
			}

			// Clearing the flag first means later calls skip SetX and SetY until the model's
			// position is marked dirty again.
			if (model.PositionDirty)
			{
				model.PositionDirty = false;
				_panel.SetX(model.Presenter.ItemContainer, model.Left);
				_panel.SetY(model.Presenter.ItemContainer, model.Top);
			}
		}

		internal void HideChild(NativeUIContainer rowContainer)
		{
			_panel.SetY(rowContainer, -1000);
			_panel.SetX(rowContainer, -1000);
		}

		internal void HideModel(ListPanelItemModel model)
		{
			model.Left = -1000;
			model.Top = -1000;
			// A model without a presenter only has its stored coordinates moved off-screen.
			if (model.Presenter != null)
			{
				HideChild(model.Presenter.ItemContainer);
			}
		}
	}
}

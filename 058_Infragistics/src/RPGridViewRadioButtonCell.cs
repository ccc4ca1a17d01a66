/*
 * Provides a grid cell whose checkbox acts as a radio button. Checking it clears the grid's
 * selection and selects only this cell. The reported checked state mirrors the cell's selection.
 * Selection callbacks keep the checkbox in step and tint the background when no checkbox is shown.
 */
using Reveal.Sdk.Native.Editors;
namespace Infragistics
{
	public class RPGridViewRadioButtonCell : CPGridViewItemCheckBoxCell, CPCheckedItemStateDelegate {

		public RPGridViewRadioButtonCell(string contextId, string identifier) : this(contextId, RPEditorSettingsBaseCell.DefaultItemSizingGuide,identifier) { }

		public RPGridViewRadioButtonCell(string contextId, string sizingGuide, string identifier) : base(contextId, sizingGuide, identifier)
		{
		    IsRadioButton = true;
			SetOverflowVisiblity(false);
			CheckedStateDelegate = this;
			EditMode = CPGridViewCheckBoxEditMode.toggleCheckboxSelectsCell;
			CheckedStateSelectsCell = false;
            SetCornerRadius(0);
        }

		/// <summary>
		/// Everything is deselected before reselecting, so at most one cell is selected; unchecking
		/// leaves none. Nothing happens outside a grid.
		/// </summary>
		public virtual void CellCheckedStateChanged(CPGridViewItemCheckBoxCell cell, CPCheckedState isSelected) {
			if (GridView != null) {
				GridView.DeselectAll();
				if (isSelected == CPCheckedState.checkedState) {
					GridView.SelectCellAtPath(cell.Path, false);
				}
			}
		}

		public override void OnAttached()
        {
            base.OnAttached();
			// When attached while already selected, the cell toggles the grid's selection for its
			// own path.
			if (GridView != null ) { 
				if (IsSelected) {
					GridView.ToggleSelectionForPath(Path);
				}
            }
		}

		public virtual CPCheckedState IsCellChecked(CPGridViewItemCheckBoxCell cell) {
			if (!cell.IsSelected) {
				return CPCheckedState.uncheckedState;
			}
			return CPCheckedState.checkedState;
		}

		/// <summary>
		/// With no checkbox visible, the background colour marks selection instead.
		/// </summary>
		public override void OnSelected() {
			SetCheckedState(CPCheckedState.checkedState);
			if (EditMode == CPGridViewCheckBoxEditMode.noCheckbox) {
				SetBackgroundColor(CurrentTheme.MainSecondaryBackgroundColor.Native);
			}
        }

        public override void OnUnselected()
        {
            SetCheckedState(CPCheckedState.uncheckedState);
			if (EditMode == CPGridViewCheckBoxEditMode.noCheckbox) {
				SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
			}
		}
    }

}

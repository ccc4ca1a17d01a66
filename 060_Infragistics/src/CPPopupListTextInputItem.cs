/*
 * Popup list entry backed by an editable text cell: it holds the initial text, hint and change
 * callback, sizes as a square of the guide height, and releases native focus when it is
 * deselected, or when Enter is processed, while it has focus.
 */
namespace Infragistics
{
	public class CPPopupListTextInputItem : CPPopupListItemBase
	{
		public string Text;
		public string HintText;
		public StringObjectBlock TextChangeAction;
		public ObjectBlock GotFocusAction;

		public double MaxWidth;

		public CPPopupListTextInputItem(string contextId, string textValue, string hintTextValue, StringObjectBlock textChangeBlock, object itemTag, CancellableObjectBlock actionItem) : base(contextId, itemTag, actionItem)
		{
			Text = textValue;
			HintText = hintTextValue;
			TextChangeAction = textChangeBlock;
		}

		public override string CellIdentifier
		{
			get
			{
				return "textinput";
			}
		}

		public override void CalculateSizeToFit(CPLabel measureLabel)
		{
			double height = CurrentTheme.PopupListSizingGuide.Height;
			CalculatedWidth = CalculatedHeight = height;
		}

		public override CPPopupListViewCellBase CreateNewCell(string identifier)
		{
			return new CPPopupListTextInputCell(ContextId, identifier);
		}

		public override bool IsSelected
		{
			get
			{
				return base.IsSelected;
			}
			set
			{
				// Only deselection while focused clears native focus; selecting never touches it,
				// and the base value is set afterwards in both cases.
				if (value == false && HasFocus)
				{
					NativeUIUtility.Utility().ClearFocus();
				}
				base.IsSelected = value;
			}
		}

		internal void ProcessEnterKey()
		{
			if (HasFocus)
				NativeUIUtility.Utility().ClearFocus();
		}
	}
}

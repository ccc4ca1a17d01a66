/*
 * Holds the shared state of one popup list entry: selection flags and mode, the tag and action
 * passed back on click, grouping and focus hints, and the size computed for it. Subclasses supply
 * the cell identifier, create the matching cell and fill CalculatedWidth and CalculatedHeight in
 * CalculateSizeToFit. The list manager and list view read those sizes to build rows, and cells
 * read the flags to draw selection.
 */
using System;

namespace Infragistics
{
	public abstract class CPPopupListItemBase
	{
		public object			Tag;
		public CancellableObjectBlock	Action;
		bool				_isSelected;
		public string			SelectionGroup;
		public bool			ReturnCellInCallback;
		public CPPopupListItemSelectionMode SelectionMode;
		public bool AlwaysShowRadialSelectionIndicator;
		public bool AllowMultipleSelection;
		public bool ShouldStretch;
		public bool	HasFocus;
		public string GroupKey;

		/// <summary>
		/// Seven distinct single-letter constants that can be used as group keys.
		/// </summary>
		public static readonly string  OverflowItemGroupBeforeBoostActions = "a";
		public static readonly string  OverflowItemGroupProductivityBoost = "b";
		public static readonly string  OverflowItemGroupAfterBoostActions = "c";
		public static readonly string  OverflowItemGroupOpenActions = "d";
		public static readonly string  OverflowItemGroupDocument = "e";
		public static readonly string  OverflowItemGroupGeneric = "f";
		public static readonly string  OverflowItemGroupDeleteAndJoin = "g";

		string _contextId;

		bool _canHaveAutoFocus;

		/// <summary>
		/// Stays zero until the subclass's CalculateSizeToFit runs; the list view multiplies the
		/// height by its Scale to get the row height.
		/// </summary>
		public double CalculatedHeight;

		public double CalculatedWidth;

		public bool ShouldSteaFocusFromTextEditors { get; set; }

		public bool NeverShowSelectedView { get; set; }

		public bool SupportsDrillDown {get; set;}
		public string DrillDownTitle {get; set;}
		public bool HideDrillDownBackButton {get; set;}
		public virtual bool DoesItemSupportsDrillDown 
		{
			get {
				return SupportsDrillDown;
			}
		}

		public virtual bool CanHaveAutoFocus
		{
			get {
				return _canHaveAutoFocus;
			}
			set {
				_canHaveAutoFocus = value;
			}
		}

		public abstract string CellIdentifier {
			get;
		}

		public abstract CPPopupListViewCellBase CreateNewCell (string identifier);
		public abstract void CalculateSizeToFit(CPLabel measureLabel);

		public virtual  bool IsSelected {
			get {
				return _isSelected;
			}
			set {
				_isSelected = value;
			}
		}

		public CPPopupListItemBase (string contextId, object itemTag, CancellableObjectBlock actionItem) : this (contextId, false, itemTag, actionItem) {}
		public CPPopupListItemBase (string contextId, bool selected, object itemTag, CancellableObjectBlock actionItem) : this (contextId, selected, itemTag, actionItem, false) {}
		/// <summary>
		/// The shorter constructors chain here with selected and alwaysShowSelectionIndicator
		/// defaulting to false; every item starts in Radial selection mode with auto focus allowed.
		/// </summary>
		public CPPopupListItemBase (string contextId, bool selected, object itemTag, CancellableObjectBlock actionItem, bool alwaysShowSelectionIndicator)
		{
			_contextId = contextId;
			IsSelected = selected;
			Tag = itemTag;
			Action = actionItem;
			CalculatedHeight = 0;
			CalculatedWidth = 0;
			SelectionMode = CPPopupListItemSelectionMode.Radial;
			AlwaysShowRadialSelectionIndicator = alwaysShowSelectionIndicator;
			_canHaveAutoFocus = true;
		}

		/// <summary>
		/// Returns the same item so the key can be set inline where the item is created.
		/// </summary>
		public CPPopupListItemBase WithGroupInfo (string key)
		{
			GroupKey = key;
			return this;
		}

		public string ContextId
		{
			get {
				return _contextId;
			}
		}

		public CPTheme CurrentTheme 
		{
			get {
				// The theme is looked up from the context id on each access rather than cached.
				return ThemeManager.Theme (_contextId);
			}
		}
		
		public virtual void Unload () {}

	}
}

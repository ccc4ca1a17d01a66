/*
 * Builds and drives the formatting toolbar of a rich text editor. The constructor creates each
 * toolbar item through the factory methods and records it by key in _itemsByKey, nested group and
 * dropdown entries included. It then hands the top-level list to an inner CPToolbar and registers
 * UpdateToolbar to run on each editor selection change. UpdateToolbar reads the editor's selection
 * state and pushes checked, enabled and icon colour values into the items it looks up by key.
 * Click handlers route through DoFocusedAction so the editor has focus before a command runs, and
 * colour and emoji choices go through popups whose ids are kept so Unload can close them.
 */
using System.Windows;
using System.Windows.Media;
namespace Infragistics
{
	public class CPRichTextEditorToolbar : CPRichTextToolbarBase
	{
		/// <summary>
		/// Target of every toolbar command and the source of the selection state that UpdateToolbar
		/// reads.
		/// </summary>
		[Weak]
		private CPRichTextEditor _editor;
		private CPToolbar _toolbar;
		/// <summary>
		/// Id of the open emoji popup; the popup's close block clears it, and Unload closes the
		/// popup if an id is still set.
		/// </summary>
		private string _emojiPopupId;
		/// <summary>
		/// Maps each item key to its item, top-level and nested alike, since Add records both; the
		/// Init helpers cast entries from here, so every key they receive must already be present
		/// with the matching item type.
		/// </summary>
		private CPDictionary _itemsByKey;
		private CPPopupPosition _popupPosition;
		/// <summary>
		/// Client callback that opens the link editor for a CPUrlInfo; set by RegisterUrlBlock, and
		/// whether it is null decides if the URL button is enabled and shown.
		/// </summary>
		ObjectBlock _showUrlBlock;
		/// <summary>
		/// Id and view of the open colour picker; the popup's close block sets both to null, which
		/// is how OnColorChanged detects a dismissed picker.
		/// </summary>
		private string _colorPickerPopupId;
		private CPColorListView _colorPicker;
		/// <summary>
		/// Shared by all toolbar instances and created lazily with defaults by GetCaption or
		/// RegisterCaptions.
		/// </summary>
		private static CPDictionary _captions;

		// Keys
		public static string BOLD_KEY = "b";
		public static string ITALIC_KEY = "i";
		public static string UNDERLINE_KEY = "u";
		public static string STRIKETHROUGH_KEY = "s";
		public static string HIGHLIGHT_KEY = "fb";
		public static string FONTCOLOR_KEY = "fc";

		public static string LISTS_KEY = "l";
		public static string UNORDEREDLIST_KEY = "ul";
		public static string ORDEREDLIST_KEY = "ol";

		public static string FONTSTYLE_KEY = "fs";
		public static string PARAGRAPH_KEY = "p";
		public static string MONOSPACE_KEY = "m";
		public static string HEADING1_KEY = "h1";
		public static string HEADING2_KEY = "h2";
		public static string HEADING3_KEY = "h3";

		public static string FONTSIZE_KEY = "fz";
		public static string FONTSIZELARGE_KEY = "fzl";
		public static string FONTSIZEMEDIUM_KEY = "fzm";
		public static string FONTSIZESMALL_KEY = "fzs";

		public static string CLEARFORMATTING_KEY = "cf";
		public static string URL_KEY = "url";
		public static string EMOJI_KEY = "e";
		public static string ALIGNMENT_KEY = "a";
		public static string ALIGNLEFT_KEY = "al";
		public static string ALIGNCENTER_KEY = "ac";
		public static string ALIGNRIGHT_KEY = "ar";
		public static string INDENTPARENT_KEY = "ip";
		public static string INDENT_KEY = "in";
		public static string UNDENT_KEY = "un";

		public static string DIVIDER_KEY = "d";
		public static string UNDOPARENT_KEY = "ur";
		public static string UNDO_KEY = "undo";
		public static string REDO_KEY = "redo";

		/// <summary>
		/// Used only as caption keys for the colour picker's empty-colour entry, never as toolbar
		/// item keys.
		/// </summary>
		public static string NOHIGHLIGHT_CAPTIONKEY = "capNH";
		public static string AUTOMATIC_CAPTIONKEY = "capAUT";

		public CPRichTextEditorToolbar(string contextId, CPRichTextEditor editor) : base(contextId)
		{
			_editor = editor;
			// Keeps the items in step with the editor by rerunning UpdateToolbar after each
			// selection state change.
			_editor.RegisterSelectionStateChanged(new ExecutionBlock(() => {
				UpdateToolbar();
			}));

			_itemsByKey = new CPDictionary();

			CPList toolbarItems = new CPList();
			UIPathIcons icons = UIPathIcons.Icons();

			// Text formatting section,

			// set the bold toolbar checkbox to autocheck because we update
			// the UI immediately for it so it feels more responsive.
			// In cases like number lists where there is more lag updating the UI
			// after the action we do not autocheck but instead wait for the editor state
			Add (toolbarItems, CreateCheckBox(BOLD_KEY, icons.GetBoldIcon (), true, new ObjectBlock((object state) => {
				DoFocusedAction(new ExecutionBlock(() =>{
					_editor.ToggleBold();
				}));
			})));

			Add (toolbarItems, CreateCheckBox(ITALIC_KEY, icons.GetItalicsIcon (), true, new ObjectBlock((object state) => {
				DoFocusedAction(new ExecutionBlock(() =>{
					_editor.ToggleItalic();
				}));
			})));

			Add(toolbarItems, CreateCheckBox(UNDERLINE_KEY, icons.GetUnderlineIcon (), true, new ObjectBlock((object state) => {
				DoFocusedAction(new ExecutionBlock(() =>{
					_editor.ToggleUnderline();
				}));
			})));

			Add(toolbarItems, CreateCheckBox(STRIKETHROUGH_KEY, icons.GetStrikethroughIcon (), true, new ObjectBlock((object state) => {
				DoFocusedAction(new ExecutionBlock(() =>{
					_editor.ToggleStrikeThrough();
				}));
			})));

			// Highlight and font colour are drop-down buttons; the click state is the clicked
			// view, which anchors the colour picker popup.
			Add(toolbarItems, CreateButton(HIGHLIGHT_KEY, icons.GetHighlightIcon (ContextId), true, false, new ObjectBlock((object state) => {
				OnColorPicker((CPViewBase)state, HIGHLIGHT_KEY);
			})));

			Add(toolbarItems, CreateButton(FONTCOLOR_KEY, icons.GetFontColorIcon (ContextId), true, false, new ObjectBlock((object state) => {
				OnColorPicker((CPViewBase)state, FONTCOLOR_KEY);
			})));


			// Lists
			CPList subItems = new CPList();

			// Built with CreateStateButton rather than CreateCheckBox, so AutoCheck is never set
			// on the list entries and their checked state comes from IsNumberList and IsBulletList
			// in UpdateToolbar.
			Add(subItems, CreateStateButton(UNORDEREDLIST_KEY, icons.GetUnorderedListIcon (), CPPopupListItemSelectionMode.Radial, new ObjectBlock((object state) => {
				DoFocusedAction(new ExecutionBlock(() =>{
					_editor.ToggleBulletList();
				}));
			})));

			Add(subItems, CreateStateButton(ORDEREDLIST_KEY, icons.GetOrderedListIcon (), CPPopupListItemSelectionMode.Radial, new ObjectBlock((object state) => {
				DoFocusedAction(new ExecutionBlock(() =>{
					_editor.ToggleNumberList();
				}));
			})));
			// The group shows the bulleted list icon; true is passed through as useOnePopupItem.
			Add (toolbarItems, CreateGroup (LISTS_KEY, icons.GetUnorderedListIcon(), subItems, true));


			// Paragraph formatting
			CPList paragraphItems = new CPList();
			// The order here is the order of entries in the font style dropdown.
			Add (paragraphItems, CreateParagraphButton (ParagraphStyle.Heading1));
			Add (paragraphItems, CreateParagraphButton (ParagraphStyle.Heading2));
			Add (paragraphItems, CreateParagraphButton (ParagraphStyle.Heading3));
			Add (paragraphItems, CreateParagraphButton (ParagraphStyle.Paragraph));
			Add (paragraphItems, CreateParagraphButton (ParagraphStyle.Monospaced));
			// Shows the selected entry's text and starts on the Paragraph entry; it takes
			// PopupPosition as it is at construction, and later changes reach it through the
			// setter.
			Add(toolbarItems, CreateDropDown(FONTSTYLE_KEY, icons.GetFontStyleIcon (), paragraphItems, true, PARAGRAPH_KEY, PopupPosition));


			// Font sizes
			CPList fontSizeItems = new CPList();
			// Size entries have no icon, so only their captions identify them.
			Add(fontSizeItems, CreateRadioButton(FONTSIZELARGE_KEY, null, new ObjectBlock((object state) =>{
				SetRelativeSize(RichTextRelativeFontSize.Large);
			})));
			Add(fontSizeItems, CreateRadioButton(FONTSIZEMEDIUM_KEY, null, new ObjectBlock((object state) =>{
				SetRelativeSize(RichTextRelativeFontSize.Medium);
			})));
			Add(fontSizeItems, CreateRadioButton(FONTSIZESMALL_KEY, null, new ObjectBlock((object state) =>{
				SetRelativeSize(RichTextRelativeFontSize.Small);
			})));
			// Unlike the style dropdown it does not show the selected text, and it starts on the
			// Medium entry.
			Add(toolbarItems, CreateDropDown(FONTSIZE_KEY, icons.GetFontSizeIcon (), fontSizeItems, false, FONTSIZEMEDIUM_KEY, PopupPosition));


			// Clear formatting
			Add(toolbarItems, CreateButton(CLEARFORMATTING_KEY, icons.GetClearFormattingIcon (), false, false, new ObjectBlock((object state) => {
				DoFocusedAction(new ExecutionBlock(() =>{
					_editor.ClearFormatting();
				}));
			})));


			// URL
			Add(toolbarItems, CreateCheckBox(URL_KEY, icons.GetLinkIcon (), true, new ObjectBlock((object state) =>{
				EditUrl((CPViewBase)state);
			})));
			// Must follow the Add above, because InitIsHidden looks the item up in _itemsByKey.
			InitIsHidden(URL_KEY, true); // hidden by default


			// Emoji
			Add(toolbarItems, CreateButton(EMOJI_KEY, icons.GetEmojiIcon (), true, false, new ObjectBlock((object state)=>{
				AddEmoji((CPViewBase)state);
			})));


			// Alignment
			CPList alignmentItems = new CPList();
			Add(alignmentItems, CreateRadioButton(ALIGNLEFT_KEY, icons.GetAlignLeftIcon (), new ObjectBlock((object state) => {
				SetAlignment(TextAlignment.Left);
			})));
			Add(alignmentItems, CreateRadioButton(ALIGNCENTER_KEY, icons.GetAlignCenterIcon (), new ObjectBlock((object state) => {
				SetAlignment(TextAlignment.Center);
			})));
			Add(alignmentItems, CreateRadioButton(ALIGNRIGHT_KEY, icons.GetAlignRightIcon (), new ObjectBlock((object state) => {
				SetAlignment(TextAlignment.Right);
			})));
			Add(toolbarItems, CreateGroup(ALIGNMENT_KEY, icons.GetAlignLeftIcon (), alignmentItems, true));


			// Indent
			CPList indentItems = new CPList();
			// Indent and undo entries pass true for rapidClicks, so only they get
			// SupportsRapidClicks.
			Add(indentItems, CreateButton(UNDENT_KEY, icons.GetDecreaseIndentIcon (), false, true, new ObjectBlock ((object state) => {
				DoFocusedAction(new ExecutionBlock(() =>{
					_editor.Unindent();
				}));
			})));
			Add(indentItems, CreateButton(INDENT_KEY, icons.GetIncreaseIndentIcon (), false, true, new ObjectBlock ((object state) => {
				DoFocusedAction(new ExecutionBlock(() =>{
					_editor.Indent();
				}));
			})));
			Add (toolbarItems, CreateGroup (INDENTPARENT_KEY, icons.GetDecreaseIndentIcon (), indentItems, true));


			// Divider
			Add(toolbarItems, CreateButton(DIVIDER_KEY, icons.GetDividerIcon (), false, false, new ObjectBlock((object state) => {
				DoFocusedAction(new ExecutionBlock(() =>{
					_editor.InsertHorizontalRule();
				}));
			})));


			// Undo/Redo
			CPList undoItems = new CPList();
			Add(undoItems, CreateButton(UNDO_KEY, icons.GetUndoIcon (), false, true, new ObjectBlock((object state) => {
				DoFocusedAction(new ExecutionBlock(() =>{
					_editor.Undo();
				}));
			})));
			Add(undoItems, CreateButton(REDO_KEY, icons.GetRedoIcon (), false, true, new ObjectBlock((object state) => {
				DoFocusedAction(new ExecutionBlock(() =>{
					_editor.Redo();
				}));
			})));
			// The undo group has no icon and passes false for useOnePopupItem, unlike the other
			// groups.
			Add(toolbarItems, CreateGroup(UNDOPARENT_KEY, null, undoItems, false));


			ShouldSteaFocusFromTextEditors = false;
			_toolbar = new CPToolbar(ContextId);
			_toolbar.ShouldSteaFocusFromTextEditors = false;
			// Only the top-level list goes to the CPToolbar; the sub-item lists reach it through
			// their groups and dropdowns.
			_toolbar.SetItems(toolbarItems);
			AddSubview (_toolbar);

			// initialize all the buttons with the correct initial state
			UpdateToolbar ();

	        UIUtility.SetAccessibilityName((CPViewCore)this, "RichTextEditorToolbar");
		}

		/// <summary>
		/// Also read each time a colour or emoji popup opens, so those follow a change directly;
		/// only the two dropdowns need the explicit re-init in the setter.
		/// </summary>
		public CPPopupPosition PopupPosition
		{
			get {
				return _popupPosition;
			}
			set {
				// we must init all the items because they pull the listPopup from the manager
				// when clicked so they cannot use the delayed approach
				if (value != _popupPosition) {
					_popupPosition = value;
					InitPopupPosition(FONTSTYLE_KEY);
					InitPopupPosition(FONTSIZE_KEY);
				}
			}
		}

		/// <summary>
		/// Every editor command from the toolbar goes through here: the editor gets focus first,
		/// then the block runs synchronously in the same call.
		/// </summary>
		void DoFocusedAction (ExecutionBlock block)
		{
			_editor.SetFocus ();
			block ();
		}

		public CPRichTextEditor Editor {
			get {
				return _editor;
			}
		}

		/// <summary>
		/// Records the item by key and appends it to the given list; a repeated key replaces the
		/// dictionary entry while both items stay in the list, so keys must be unique for lookups
		/// to find the right item.
		/// </summary>
		void Add (CPList items, CPToolbarBaseItem item)
		{
			_itemsByKey [item.Key] = item;
			items.Add (item);
		}

		#region URL
		/// <summary>
		/// The editor reports the selected link's info through the callback, which passes it on to
		/// ShowUrl.
		/// </summary>
		void EditUrl (CPViewBase relativeView)
		{
			_editor.GetSelectedUrlInfo(new ObjectBlock((object o) => {
				ShowUrl((CPUrlInfo)o);
			}));
		}

		/// <summary>
		/// A null info means there is no link to edit, so the client block is not called.
		/// </summary>
		void ShowUrl (CPUrlInfo info)
		{
			if (info != null) {
				_showUrlBlock ((object)info);
			}
		}

		/// <summary>
		/// Applies the result of the client's link editor: an empty Url removes the link, otherwise
		/// the link is inserted with a title that is null when it equals OriginalTitle, e.g. Title
		/// and OriginalTitle both "Docs" pass null, while "Docs" against "Home" passes "Docs".
		/// </summary>
		public void UpdateUrl (CPUrlInfo info)
        {
            DoFocusedAction(new ExecutionBlock(() =>
            {
                if (CPStringUtility.IsNullOrEmpty(info.Url))
                {
                    _editor.RemoveHyperlink();
                }
                else
                {
                    string normalizedTitle = CPStringUtility.AreStringsEqual(info.Title, info.OriginalTitle) ? null : info.Title;
                    
                    // A non-empty OriginalUrl means an existing link is being edited, so the
                    // editor selects that hyperlink before the insert.
                    if (!CPStringUtility.IsNullOrEmpty(info.OriginalUrl))
                    {
                        _editor.SelectHyperlink();
                    }

                    _editor.InsertHyperlink(info.Url, normalizedTitle);
                }
            }));
        }

		/// <summary>
		/// A null block disables and hides the URL button and clears the editor's show-URL action;
		/// a non-null block enables and shows it, and UpdateToolbar later also requires CanEditUrl
		/// for it to stay enabled.
		/// </summary>
		public void RegisterUrlBlock (ObjectBlock block)
		{
			_showUrlBlock = block;
			InitIsEnabled (URL_KEY, block != null);
			InitIsHidden (URL_KEY, block == null);

			// the client tells us what to do when the user edits a link with this block
			if (block == null) {
				_editor.RegisterShowUrlAction (null);
			} else {
				// when the selection is within a URL we swap out the URL button for a text
				// label with the text of the URL. When the user taps that view we need to
				// open the link editor so we register an action that handles that
				_editor.RegisterShowUrlAction (new ObjectBlock((object o) => {
					EditUrl((CPViewBase)o);
				}));
			}
		}

		#endregion // URL

		#region Emoji

		public void SetEmojiIsHidden (bool isHidden)
		{
			InitIsHidden (EMOJI_KEY, isHidden);
		}

		#endregion // Emoji

		#region Alignment

		/// <summary>
		/// Sets IsHidden on the group item keyed ALIGNMENT_KEY, not on the individual alignment
		/// entries.
		/// </summary>
		public void SetAlignmentIsHidden (bool isHidden)
		{
			InitIsHidden (ALIGNMENT_KEY, isHidden);
		}

		#endregion // Alignment

		#region Color Picker
		/// <summary>
		/// Builds a fresh picker on every click, preselects the button's current icon colour, sizes
		/// it for five columns and shows it anchored to the clicked view.
		/// </summary>
		void OnColorPicker (CPViewBase relativeView, string colorToolKey)
		{
			// pop up a color picker and give it a callback to handle when the user selects a color
			bool isHighlight = colorToolKey == HIGHLIGHT_KEY;

			// colorToolKey is captured so OnColorChanged knows whether to apply a highlight or a
			// font colour.
			_colorPicker = new CPColorListView(ContextId, CurrentTheme.PaletteColors, new ExecutionBlock(() => {
				OnColorChanged(colorToolKey);
			}));
			_colorPicker.ShouldSteaFocusFromTextEditors = false;
			_colorPicker.SupportsEmptyColor = true;
			// The empty entry reads "No Highlight" for highlight and "Automatic" for font colour,
			// unless RegisterCaptions replaced those captions.
			string emptyColorKey = isHighlight ? NOHIGHLIGHT_CAPTIONKEY : AUTOMATIC_CAPTIONKEY;
			CPToolbarButtonItem item = (CPToolbarButtonItem)_itemsByKey[colorToolKey];
			_colorPicker.SetEmptyColorText (GetCaption (emptyColorKey));
			_colorPicker.IsFocusable = true;
			// Preselects the colour currently shown on the button, which UpdateToolbar keeps in
			// step with the selection.
			_colorPicker.SetColor (item.IconColor);
			_colorPicker.NumberOfColumns = 5;
			_colorPicker.SidePadding = CurrentTheme.Padding10;

			// Width is computed for the same five columns set above, and the height is derived
			// from that width.
			double width = _colorPicker.CalculateWidth (5);
			double height = _colorPicker.CalculateHeight (width);

			_colorPickerPopupId = CPPopupManager.ShowContentPopup (relativeView, this, _colorPicker, width, height, PopupPosition, null, false, new ExecutionBlock (() => {
				_colorPickerPopupId = null;
				_colorPicker = null;
			}));
		}

		void OnColorChanged (string colorKey)
		{
			// The picker is null once its popup has closed, so a late callback does nothing.
			if (_colorPicker == null) {
				return;
			}

			// Read before ClosePopup, because the close block set in OnColorPicker clears
			// _colorPicker.
			int colorIndex = _colorPicker.GetColorIndex ();
			CPPopupManager.Manager (ContextId).ClosePopup (_colorPickerPopupId, true);
			int [] availableColors = CurrentTheme.RichTextFontColors;
			bool isHighlight = colorKey == HIGHLIGHT_KEY;

			// -1 means we are clearing the color, so this should return null
			string textColor;
			// The range check uses RichTextFontColors: with 10 colours, index 3 becomes the prefix
			// followed by "3", while 10 or any negative index gives null.
			if (colorIndex < 0 || colorIndex >= availableColors.Length) {
				textColor = null;
			} else {
				// The prefix, not the index, tells a highlight colour from a font colour.
				string prefix = isHighlight ? RichTextDocumentUtilities.HighlightColorPrefix : RichTextDocumentUtilities.FontColorPrefix;
				textColor = prefix + colorIndex.ToString ();
			}

			// doing this initially would clear the formatting and hide the selection
			// what we need to do is put the focus back in the editor, once it has the focus again then manipulate the selection
			DoFocusedAction(new ExecutionBlock(() => {
				// when setting the color we must apply its string value the editor. The client will do the right thing
				// with a string color of null, which is to remove the property all together. If the string is empty,
				// the client will set the color to the color black
				if (isHighlight) {
					_editor.SetSelectedTextHighlightColor(textColor);
					return;
				}
				_editor.SetSelectedTextColor(textColor);
			}));
		}
		#endregion // Color Picker

		#region Emoji

		/// <summary>
		/// Shows an emoji picker, 350 by 350 after Densify, anchored to the clicked view; picking
		/// an emoji closes the popup and inserts the emoji's text into the focused editor.
		/// </summary>
		void AddEmoji (CPViewBase relativeView)
		{
			_emojiPopupId = CPPopupManager.ShowContentPopup (relativeView, null, new CPEmojiPickerView (ContextId, new StringBlock ((string s) => {
				// The id is read when an emoji is picked, by which time ShowContentPopup has
				// returned and the id has been stored.
				CPPopupManager.Manager (ContextId).ClosePopup (_emojiPopupId, true);
				DoFocusedAction(new ExecutionBlock(() => {
					_editor.InsertText (s);
				}));
			})), NativeUIUtility.Utility ().Densify (350), NativeUIUtility.Utility ().Densify (350), PopupPosition, null, false, new ExecutionBlock(() => {
				_emojiPopupId = null;
			}));
		}
		#endregion // Emoji

		#region Selection Change
		/// <summary>
		/// Alignment and size changes wrap the editor call in DoFocusedAction, like every other
		/// command.
		/// </summary>
		void SetAlignment (TextAlignment alignment)
		{
			DoFocusedAction(new ExecutionBlock(() => {
				_editor.SetTextAlignment (alignment);
			}));
		}

		void SetRelativeSize (RichTextRelativeFontSize size)
		{
			DoFocusedAction(new ExecutionBlock(() => {
				_editor.SetRelativeSize (size);
			}));
		}
		#endregion // Selection Change

		#region Toolbar Factory

		// dropdown
		CPToolbarDropDownItem CreateDropDown (string key, PathIcon icon, CPList items, bool showSelectedText, string selectedItemKey, CPPopupPosition position)
		{
			// Caption and tooltip are resolved now, so captions registered later do not reach an
			// item that already exists.
			CPToolbarDropDownItem dropdown = new CPToolbarDropDownItem (ContextId, key, items, showSelectedText, selectedItemKey, icon, GetCaption (key), GetToolTip (key));
			dropdown.PopupPosition = position;
			return dropdown;
		}

		// group
		CPToolbarGroupedItem CreateGroup (string key, PathIcon icon, CPList subItems, bool useOnePopupItem)
		{
			return new CPToolbarGroupedItem (ContextId, key, useOnePopupItem, subItems, icon, GetCaption (key), GetToolTip (key));
		}

		// checkbox buttons
		CPToolbarStateItem CreateCheckBox (string key, PathIcon icon, bool autoCheck, ObjectBlock clickHandler)
		{
			// Checkboxes use Icon selection mode plus the AutoCheck flag; radio buttons use Radial
			// selection mode without it.
			CPToolbarStateItem item = CreateStateButton (key, icon, CPPopupListItemSelectionMode.Icon, clickHandler);
			item.AutoCheck = autoCheck;
			return item;
		}

		// radio buttons
		CPToolbarStateItem CreateRadioButton (string key, PathIcon icon, ObjectBlock clickHandler)
		{
			CPToolbarStateItem item = CreateStateButton (key, icon, CPPopupListItemSelectionMode.Radial, clickHandler);
			return item;
		}

		// radio buttons for paragraph styles, with special task to set the button's fonts
		CPToolbarStateItem CreateParagraphButton (ParagraphStyle style)
		{
			CPRichTextTheme theme = CurrentTheme;

			string key;
			// Maps the style to its item key, e.g. Heading2 maps to "h2"; Paragraph and any style
			// not listed get PARAGRAPH_KEY.
			switch (style) {
			case ParagraphStyle.Heading1:
				key = HEADING1_KEY;
				break;
			case ParagraphStyle.Heading2:
				key = HEADING2_KEY;
				break;
			case ParagraphStyle.Heading3:
				key = HEADING3_KEY;
				break;
			case ParagraphStyle.Monospaced:
				key = MONOSPACE_KEY;
				break;
			case ParagraphStyle.Paragraph:
			default:
				key = PARAGRAPH_KEY;
				break;
			}

            // style is captured so each entry sets its own paragraph style.
            CPToolbarStateItem item = CreateStateButton(key, null, CPPopupListItemSelectionMode.Radial, new ObjectBlock((object state) => {
				DoFocusedAction(new ExecutionBlock(() =>{
					_editor.SetParagraphStyle(style);
				}));
			}));

			// Each entry renders in its style's default font at the Medium relative size, so the
			// dropdown previews the styles.
			item.PopupFont = RichTextBuilder.GetDefaultNativeFont (ContextId, style);
			item.PopupFontSize = RichTextBuilder.GetResolvedFontSize (ContextId, style, RichTextRelativeFontSize.Medium);
			return item;
		}

		// radio/check button factory
		CPToolbarStateItem CreateStateButton (string key, PathIcon icon, CPPopupListItemSelectionMode selectionMode, ObjectBlock clickHandler)
		{
			// Every state item is built here, with caption and tooltip taken from the static
			// caption table at creation.
			CPToolbarStateItem item = new CPToolbarStateItem (ContextId, key, icon, GetCaption (key), GetToolTip (key), clickHandler);
			item.SelectionMode = selectionMode;
			return item;
		}

		// regular ol' button factory
		CPToolbarButtonItem CreateButton (string key, PathIcon icon, bool isDropDown, bool rapidClicks, ObjectBlock clickHandler)
		{
			// isDropDown goes to the item's constructor; rapidClicks sets SupportsRapidClicks.
			CPToolbarButtonItem item = new CPToolbarButtonItem (ContextId, key, icon, GetCaption (key), GetToolTip (key), isDropDown, clickHandler);
			item.SupportsRapidClicks = rapidClicks;
			return item;
		}
		#endregion // Toolbar Factory

		#region Sizing
		/// <summary>
		/// The height comes from the inner toolbar alone; the width argument does not affect it.
		/// </summary>
		public override double CalculateHeight (double w)
		{
			return _toolbar.GetCalculatedHeight ();
		}

		public override double GetCalculatedHeight ()
		{
			return _toolbar.GetCalculatedHeight ();
		}

		public override void SizeChanged (double w, double h)
		{
			base.SizeChanged (w, h);
			MeasureView (_toolbar, 0, 0, w, h); // toolbar fills us so just measure it directly
		}
		#endregion // Sizing

		#region Captions

		// PERF: These are going to be more expensive that they need to be
		// we should just keep one Dictionary around but the static
		// cleanup and overriding logic is somewhat complicated...
		public static void RegisterCaptions (CPDictionary captions)
		{
			// Null is ignored. Otherwise the defaults are created if needed, and each supplied key
			// overwrites or adds an entry, so keys not supplied keep their default text; e.g.
			// passing only b = "Gras" changes Bold and leaves Italic as "Italic". The table is
			// static, so the change affects every item created afterwards.
			if (captions == null) {
				return;
			}
			if (_captions == null) {
				_captions = CreateDefaultCaptions();
			}
			var keys = NativeDictionaryUtility.GetKeys (captions);
			for (int i = 0; i < keys.Count; i++) {
				string key = (string)keys [i];
				_captions [key] = captions [key];
			}
		}

		/// <summary>
		/// Default captions for every item key and for both caption-only keys.
		/// </summary>
		static CPDictionary CreateDefaultCaptions()
		{
			CPDictionary dict = new CPDictionary();
			dict[BOLD_KEY] = "Bold";
			dict[ITALIC_KEY] = "Italic";
			dict[UNDERLINE_KEY] = "Underline";
			dict[STRIKETHROUGH_KEY] = "StrikeThrough";
			dict[HIGHLIGHT_KEY] = "Highlight";
			dict[FONTCOLOR_KEY] = "Font Color";
			dict[LISTS_KEY] = "Lists";
			dict[UNORDEREDLIST_KEY] = "Bulleted List";
			dict[ORDEREDLIST_KEY] = "Numbered List";
			dict[FONTSTYLE_KEY] = "Font Style";
			dict[PARAGRAPH_KEY] = "Paragraph";
			dict[MONOSPACE_KEY] = "Monospace";
			dict[HEADING1_KEY] = "Heading 1";
			dict[HEADING2_KEY] = "Heading 2";
			dict[HEADING3_KEY] = "Heading 3";
			dict[FONTSIZE_KEY] = "Font Size";
			dict[FONTSIZELARGE_KEY] = "Large";
			dict[FONTSIZEMEDIUM_KEY] = "Medium";
			dict[FONTSIZESMALL_KEY] = "Small";
			dict[CLEARFORMATTING_KEY] = "Clear Formatting";
			dict[URL_KEY] = "URL";
			dict[EMOJI_KEY] = "Emoji";
			dict[ALIGNMENT_KEY] = "Alignment";
			dict[ALIGNLEFT_KEY] = "Align Left";
			dict[ALIGNCENTER_KEY] = "Align Center";
			dict[ALIGNRIGHT_KEY] = "Align Right";
			dict[INDENTPARENT_KEY] = "Indent";
			dict[INDENT_KEY] = "Increase Indent";
			dict[UNDENT_KEY] = "Decrease Indent";
			dict[DIVIDER_KEY] = "Divider";
			dict[UNDO_KEY] = "Undo";
			dict[REDO_KEY] = "Redo";
			dict[AUTOMATIC_CAPTIONKEY] = "Automatic";
			dict[NOHIGHLIGHT_CAPTIONKEY] = "No Highlight";
			return dict;
		}

		/// <summary>
		/// Builds the defaults on first use; a key with no entry returns the key itself, e.g. "h1"
		/// gives "Heading 1" while an unregistered "xyz" gives "xyz".
		/// </summary>
		static string GetCaption (string key)
		{
			if (_captions == null) {
				_captions = CreateDefaultCaptions();
			}
			if (NativeDictionaryUtility.ContainsKey (_captions, key)) {
				return (string)_captions [key];
			}
			return key; // otherwise return the key itself
		}

		static string GetToolTip (string key)
		{
			// for now we can get by using the caption for the tooltip
			// but they are in reality different concepts and might have to
			// be different values in the future
			return GetCaption (key);
		}
		#endregion // Captions

		#region Checked State
		/// <summary>
		/// Runs once at the end of the constructor and again on each selection change. Each set of
		/// radio entries is driven by equality, so at most one entry in a set is checked, and none
		/// when the value matches no entry.
		/// </summary>
		public void UpdateToolbar ()
		{
            // PERF: we should combine sections and suspend resize only when
            // we're sure to do a measure because it can be expensive on the clR...
             _toolbar.SuspendResize();

			CPRichTextSelectionState state = _editor.SelectionState;

			// text formatation
			InitStateChecked (BOLD_KEY, state.Bold);
			InitStateChecked (ITALIC_KEY, state.Italic);
			InitStateChecked (UNDERLINE_KEY, state.Underline);
			InitStateChecked (STRIKETHROUGH_KEY, state.StrikeThrough);


			// colors
			InitIconColor (FONTCOLOR_KEY, state.ForeColorAsString, _editor.GetTextColor ());
			InitIconColor (HIGHLIGHT_KEY, state.BackColorAsString, _editor.GetBackgroundColor ());


			// font sizes
			RichTextRelativeFontSize size = state.RelativeSize;
			// e.g. RelativeSize Large checks only the large entry and unchecks small and medium.
			InitStateChecked (FONTSIZESMALL_KEY, size == RichTextRelativeFontSize.Small);
			InitStateChecked (FONTSIZEMEDIUM_KEY, size == RichTextRelativeFontSize.Medium);
			InitStateChecked (FONTSIZELARGE_KEY, size == RichTextRelativeFontSize.Large);


			// paragraphs
			ParagraphStyle fontStyle = state.FontStyle;
			InitStateChecked (HEADING1_KEY, fontStyle == ParagraphStyle.Heading1);
			InitStateChecked (HEADING2_KEY, fontStyle == ParagraphStyle.Heading2);
			InitStateChecked (HEADING3_KEY, fontStyle == ParagraphStyle.Heading3);
			InitStateChecked (MONOSPACE_KEY, fontStyle == ParagraphStyle.Monospaced);
			InitStateChecked (PARAGRAPH_KEY, fontStyle == ParagraphStyle.Paragraph);


			// lists
			InitStateChecked (ORDEREDLIST_KEY, state.IsNumberList);
			InitStateChecked (UNORDEREDLIST_KEY, state.IsBulletList);


			// url
			InitStateChecked (URL_KEY, state.HasUrl);
			// Enabled only when the selection allows link editing and a client block has been
			// registered.
			InitIsEnabled (URL_KEY, state.CanEditUrl && _showUrlBlock != null);


			// alignment
			TextAlignment alignment = state.Alignment;
			// A Justify alignment checks none of the three entries.
			InitStateChecked (ALIGNLEFT_KEY, alignment == TextAlignment.Left);
			InitStateChecked (ALIGNCENTER_KEY, alignment == TextAlignment.Center);
			InitStateChecked (ALIGNRIGHT_KEY, alignment == TextAlignment.Right);


			// undo/redo
			InitIsEnabled (UNDO_KEY, state.CanUndo);
			InitIsEnabled (REDO_KEY, state.CanRedo);

            _toolbar.ResumeResize();
		}

		/// <summary>
		/// Casts to CPToolbarStateItem, so it takes only keys of state items; the setter runs only
		/// when the value actually changes.
		/// </summary>
		void InitStateChecked (string key, bool isChecked)
		{
			CPToolbarStateItem item = (CPToolbarStateItem)_itemsByKey [key];
			if (item.IsSelected != isChecked) {
				item.IsSelected = isChecked;
			}
		}

		/// <summary>
		/// Works on any item type and stores the inverse of isEnabled as IsDisabled.
		/// </summary>
		void InitIsEnabled (string key, bool isEnabled)
		{
			CPToolbarBaseItem item = (CPToolbarBaseItem)_itemsByKey [key];
			item.IsDisabled = !isEnabled;
		}

		void InitIsHidden (string key, bool isHidden)
		{
			CPToolbarBaseItem item = (CPToolbarBaseItem)_itemsByKey [key];
			item.IsHidden = isHidden;
		}

		/// <summary>
		/// Valid only for dropdown keys, since the entry is cast to CPToolbarDropDownItem.
		/// </summary>
		void InitPopupPosition (string key)
		{
			CPToolbarDropDownItem item = (CPToolbarDropDownItem)_itemsByKey [key];
			item.PopupPosition = PopupPosition;
		}

		/// <summary>
		/// Resolves the state's colour string to an ARGB int: a named colour index selects from
		/// PaletteColors, otherwise the string is parsed as a web colour. If neither gives a
		/// non-zero value, including for null or empty input, defaultColor converted to int is
		/// used; a resolved value of exactly 0 falls back the same way.
		/// </summary>
		void InitIconColor (string key, string color, Color defaultColor)
		{
			CPToolbarBaseItem item = (CPToolbarBaseItem)_itemsByKey [key];
			// when the color is empty we use a default color
			int argb = 0;
			if (CPStringUtility.IsNullOrEmpty (color) == false) {
				int index = RichTextDocumentUtilities.GetNamedColorIndex (ContextId, color);
				if (index >= 0) {
					argb = CurrentTheme.PaletteColors [index];
				} else {
					CPThemeColor c = RichTextDocumentUtilities.ParseWebColor (ContextId, color);
					if (c != null) {
						argb = c.Color;
					}
				}
			}
			if (argb == 0) {
				var b = NativeColorUtility.ConvertNativeColorToInt(defaultColor);
                argb = b;
			}
			item.IconColor = argb;
		}
		#endregion // Checked State

		#region Unloading
		/// <summary>
		/// Unloads the inner toolbar, then closes whichever popups still have ids (an id is cleared
		/// when its popup closes), and runs the base unload last.
		/// </summary>
		public override void Unload ()
		{
			if (_toolbar != null) {
				_toolbar.Unload ();
			}
			if (CPStringUtility.IsNullOrEmpty (_emojiPopupId) == false) {
				CPPopupManager.Manager (ContextId).ClosePopup (_emojiPopupId, false);
			}
			if (CPStringUtility.IsNullOrEmpty (_colorPickerPopupId) == false) {
				CPPopupManager.Manager (ContextId).ClosePopup (_colorPickerPopupId, false);
			}
			base.Unload ();
		}
		#endregion // Unloading

		#region Measuring
		public override double CalculateMinimumWidth ()
		{
			return _toolbar.CalculateMinimumWidth ();
		}
		#endregion // Measuring
	}
}

/*
 * Runs a modal screen for choosing the web page behind a custom visualization. The constructor
 * takes the current URL and title from the settings. ViewDidLoad builds the UI and fills a grid
 * with the user's saved visualizations, read through the features delegate, followed by three
 * fixed sample rows. Picking a row, previewing typed text or editing a saved entry all go through
 * UpdateCheckedState and LoadVisualization, which keep _url, _title and _selectedIndex in step,
 * rebuild the grid rows and write the saved list back through the delegate. The chosen URL and
 * title reach the caller through the visualizationLoaded callback.
 */
using System;
using System.Collections.Generic;

using Infragistics.Reveal.DataLayer;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	public class RPEditorCustomVisualizationViewController : RPViewControllerBase
	{
		CPModalHeaderLabel _headerLabel;
		CPLabel _urlTextLabel;
		CPView _borderBox;
		CPTextView _urlTextBox;
		CPIconLabelButton _loadHtmlButton;
		CPButtonAreaView _buttonArea;
		CPIconLabelButton _loadVisualizationButton;
		/// <summary>
		/// Callback given the final URL and title, in that order, each time LoadVisualization
		/// finishes.
		/// </summary>
		DoubleObjectBlock _visualizationLoaded;
		DIYVisualizationSettings _settings;
		/// <summary>
		/// The three fixed sample page addresses; ResolveGridItems reads them by position 0, 1 and
		/// 2.
		/// </summary>
		CPList _sampleUrls = null;
		/// <summary>
		/// CustomVisualizationModel instances in saved order; a row's position here is its grid
		/// index and the index RemoveAt uses on delete.
		/// </summary>
		CPList _customVisualizations = null;
		/// <summary>
		/// _url and _title hold the current selection; they start from the settings, and a row is
		/// checked only when both match it.
		/// </summary>
		string _url = null;
		string _title = null;
		CPGridView _gridView;
		RPEditorSettingsDSH _dsh = null;
		/// <summary>
		/// Grid index of the checked row, or -1 for none. Custom rows use 0 to Count-1 and samples
		/// use Count+1 to Count+3.
		/// </summary>
		int _selectedIndex = -1;
		[Weak]
		WidgetViewFeaturesDelegate _featuresDelegate = null;

		/// <summary>
		/// Only stores its inputs and prepares the lists; no view exists until ViewDidLoad runs.
		/// </summary>
		public RPEditorCustomVisualizationViewController (string contextId, WidgetViewFeaturesDelegate featuresDelegate, DIYVisualizationSettings settings, DoubleObjectBlock visualizationLoaded) : base(contextId)
		{
			_featuresDelegate = featuresDelegate;
			_settings = settings;
			_visualizationLoaded = visualizationLoaded;
			_url = _settings.Url;
			_title = _settings.Title;

			_customVisualizations = new CPList();
			_sampleUrls = new CPList();
			_sampleUrls.Add("https://samples.example/diy/USMap.html");
			_sampleUrls.Add("https://samples.example/diy/WorldMapSample.html");
			_sampleUrls.Add("https://samples.example/diy/SampleTable-EN.html");
		}

		public override void ViewDidLoad ()
		{
			base.ViewDidLoad ();
            
			TitleIcon = VizIcons.Icons().GetCustomVisualizationIcon(ContextId);

			Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CustomVisualization);
			AddRightBarButtonItem(CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(), new PointExecutionBlock((x,y) => {
				Close();
			})));

			_headerLabel = new CPModalHeaderLabel (ContextId, "header", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CustomVizHeaderSubText), "", null, null);
			_headerLabel.ShowSeparator = true;
			View.AddSubview (_headerLabel);

			_urlTextLabel = new CPLabel (ContextId);
			_urlTextLabel.SetText (NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CustomVizUrlHeaderText));
			_urlTextLabel.SetFont ((float)CurrentTheme.FontSizeH4, CurrentTheme.MediumFont);
			View.AddSubview (_urlTextLabel);

			_borderBox = new CPView (ContextId);
			_borderBox.SetBorderWidth (CurrentTheme.BorderWidth1);
			_borderBox.SetBorderColor (CurrentTheme.DividerColor.Native);
			_borderBox.ClipToBounds = true;
			_borderBox.SetCornerRadius ((double)CurrentTheme.ItemCornerRadius);
			View.AddSubview (_borderBox);

			_urlTextBox = new CPTextView (ContextId);
			_urlTextBox.SetFont ((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
			_urlTextBox.SetHintText (NativeEMLocalizeUtil.Localize(EMLocalizationKeys.CustomVizUrlHintText));
			_urlTextBox.SetTextColor (CurrentTheme.ForegroundColor.Native);
			_urlTextBox.SetHintTextColor (CurrentTheme.HintTextColor.Native);
			_urlTextBox.SetBackgroundColor (CurrentTheme.ItemBackgroundColor.Native);
			_urlTextBox.TextBoxPadding = CurrentTheme.Padding20;
			// Keeps Load HTML usable only while the box holds text; the button is created disabled
			// below, which matches the empty box.
			_urlTextBox.RegisterTextChanged (delegate {
					if(_urlTextBox.GetText().Equals(""))
					{
						_loadHtmlButton.Disable();
						TriggerLayout();
					}
					else
					{
						_loadHtmlButton.Enable();
						TriggerLayout();
					}
				});
			_borderBox.AddSubview (_urlTextBox);

			_loadHtmlButton = new CPIconLabelButton (ContextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.StandardPanel);
			_loadHtmlButton.SetText (NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LoadHTML));
			_loadHtmlButton.Disable ();
			_loadHtmlButton.AddClickHandler (new PointExecutionBlock ((x,y) => {
					LoadHtmlForViz();
				}));
			View.AddSubview (_loadHtmlButton);

			_gridView = new CPGridView (ContextId);

			// Set up grid parameters:
			_gridView.HeaderHeight = 0;
			_gridView.RowSeparatorHeight = 0;
			_gridView.RowSpacing = NativeUIUtility.Utility().Densify(1);
			View.AddSubview (_gridView);

			// Set up data source helper:
			_dsh = new RPEditorSettingsDSH (ContextId);
			_dsh.AlwaysDisplaySectionHeaders = true;
			_dsh.SectionHeaderCellGenerator = delegate(CPGridView g, CPCellPath cellPath) {
				return CreateSectionHeaderCell(g, cellPath.SectionIndex);
			};


			// No saved visualizations are loaded yet at this point, so only the three sample rows
			// appear.
			_dsh.Data = ResolveGridItems();
			_gridView.SetDataSource(_dsh);

			// Has no effect here because _loadVisualizationButton is still null; the button is
			// disabled explicitly once it is created.
			SetUpdateButtonEnabledState(false);

			_buttonArea = new CPButtonAreaView (ContextId);
			View.AddSubview (_buttonArea);

			// Passes null as the new name and URL, so LoadVisualization takes its last branch and
			// only reports the current _url and _title to the callback before the screen closes.
			_loadVisualizationButton = _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LoadVisualization), delegate {
				LoadVisualization(null, null, _title, _url);
				Close ();
			}, CPIconButtonStyle.EmphasisPanel);

			_loadVisualizationButton.Disable();


			// Grab persisted custom visualizations
			_customVisualizations.Clear();
			// Each saved entry is wrapped as JSON to build a model; the grid is rebuilt only if at
			// least one entry was found.
			CPList customVizList = _featuresDelegate.GetCustomVisualizations();
			if(customVizList != null)
			{
				for(int i = 0; i < customVizList.Count; i++)
				{
					CustomVisualizationModel vizModel = new CustomVisualizationModel (CPJSONObject.CreateFromJSONObject(customVizList[i]));
					_customVisualizations.Add (vizModel);
				}

				if(customVizList.Count > 0)
				{
					_dsh.Data = ResolveGridItems();
					_gridView.UpdateData(true);
				}
			}
		}

		/// <summary>
		/// Stacks the views top to bottom: header, URL caption, the text box row with Load HTML at
		/// its right, the grid filling what remains, and the button area pinned to the bottom.
		/// </summary>
		public override void LayoutSubviews (double w, double h)
		{
			base.LayoutSubviews (w, h);

			double padding = CurrentTheme.ResolvePaddingForModal (w);
			double contentWidth = w - (padding * 2);
			double hitSize = CurrentTheme.MediumHitSize;
			double largePadding = CurrentTheme.Padding20;
			double smallPadding = CurrentTheme.Padding10;

			double currentTop = 0;

			// layout text at the top
			_headerLabel.CalculateSizeToFit (w);
			double headerTextHeight = _headerLabel.GetCalculatedHeight();
			View.MeasureView (_headerLabel, 0, currentTop, w, headerTextHeight);
			currentTop += headerTextHeight + largePadding;

			// layout main text
			_urlTextLabel.CalculateSizeToFit ();
			double urlTextLabelHeight = _urlTextLabel.GetCalculatedHeight();
			View.MeasureView (_urlTextLabel, padding + largePadding, currentTop, _urlTextLabel.GetCalculatedWidth(), urlTextLabelHeight, CurrentTheme.RestOpacity);
			currentTop += urlTextLabelHeight + largePadding;

			// layout button
			_loadHtmlButton.CalculateSizeToFit ();
			double loadHtmlButtonHeight = _loadHtmlButton.GetCalculatedHeight ();
			double loadHtmlButtonWidth = _loadHtmlButton.GetCalculatedWidth ();

			// The box and the text view share the row width minus the button width and a small
			// gap, so the two never overlap.
			View.MeasureView (_borderBox, padding, currentTop, contentWidth - loadHtmlButtonWidth - smallPadding, hitSize);
			_borderBox.MeasureView (_urlTextBox, 0, 0, contentWidth - loadHtmlButtonWidth - smallPadding, hitSize);

			// Centers the button vertically on the row: with a hit size of 40 and a button height
			// of 30, it sits 5 below the row top.
			View.MeasureView (_loadHtmlButton, w - padding - loadHtmlButtonWidth, currentTop + hitSize/2 - loadHtmlButtonHeight/2, loadHtmlButtonWidth, loadHtmlButtonHeight, 1);

			currentTop += hitSize;

			// layout button
			double buttonHeight = _buttonArea.GetCalculatedHeight (w);
			// The grid takes all the height between the text box row and the button area.
			View.MeasureView (_gridView, padding, currentTop, contentWidth, h - currentTop - buttonHeight);
			View.MeasureView (_buttonArea, 0, h - buttonHeight, w, buttonHeight);
		}

		/// <summary>
		/// These overrides turn on the custom nav bar and title icon, close the screen on Escape
		/// and pop it on backspace.
		/// </summary>
		protected override bool CustomNavBarExeperience
		{
			get {
				return true;
			}
		}

		public override bool HasNavBar {
			get {
				return true;
			}
		}

		protected override bool HasTitleIcon
		{
			get {
				return true;
			}
		}

		protected override EscapeKeyCloseMode EscapeKeyMode
		{
			get {
				return EscapeKeyCloseMode.CloseOnEscapeKey;
			}
		}

		protected override bool BackspaceCausesPop
		{
			get {
				return true;
			}
		}

		/// <summary>
		/// Builds the header for a grid section and reuses cells with the "section" identifier.
		/// Styling is applied only when a new cell is made, while the title and the cleared Data
		/// are set on every call, so a reused cell shows the right section and carries no row.
		/// </summary>
		CPGridViewCellBase CreateSectionHeaderCell (CPGridView gridView, int sectionIndex)
		{
			CPGridViewItemCell cell = (CPGridViewItemCell)gridView.DequeueReusableCellWithIdentifier("section");

			if(cell == null) {
				cell = new CPGridViewItemCell(ContextId, RPEditorSettingsBaseCell.DefaultItemSizingGuide, "section");
				cell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
				cell.Disable();
				cell.IgnoreDisabledOpacity = true;
				cell.Font = CurrentTheme.MediumFont;
				cell.SetCornerRadius(0);
				cell.SetOverflowVisiblity(false);
			}

			string sectionTitle = _dsh.ResolveSectionKey(sectionIndex);
			cell.TextLabel.SetText(sectionTitle);

			cell.Data = null;

			return cell;
		}

		/// <summary>
		/// Builds one settings row per saved visualization, then the three sample rows. Each row
		/// gets two delegates. The first enables Load Visualization and makes that row the checked
		/// one through UpdateCheckedState. The second fills DisplayString with the row's URL and
		/// hands the row to SetupSettingsCell.
		/// </summary>
		CPList ResolveGridItems ()
		{
			CPList gridItems = new CPList();

			for(int i = 0; i < _customVisualizations.Count; i++)
			{
				CustomVisualizationModel vizModel = (CustomVisualizationModel)_customVisualizations[i];
				RPEditorSettingsInfo item = RPEditorSettingsInfo.CreateProperty(vizModel.Title, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Custom), RPEditorSettingsDisplayValueType.Select, delegate (object obj) {
					RPEditorSettingsInfo info = (RPEditorSettingsInfo) obj;
					CustomVisualizationModel infoVizModel = (CustomVisualizationModel)(info.DisplayObject);
					// The index is looked up when the delegate runs rather than captured from the
					// loop, so it follows the model's current position in the list.
					int index = _customVisualizations.IndexOf(infoVizModel);
					SetUpdateButtonEnabledState(true);
					UpdateCheckedState(index, info.DisplayString, infoVizModel.Title);
				}, delegate (object obj) {
					RPEditorSettingsInfo info = (RPEditorSettingsInfo) obj;
					CustomVisualizationModel infoVizModel = (CustomVisualizationModel)(info.DisplayObject);
					int index = _customVisualizations.IndexOf(infoVizModel);
					info.DisplayString = infoVizModel.Url;
					SetupSettingsCell(info, index, infoVizModel.Title, false);
				});
				item.DisplayObject = vizModel;
				gridItems.Add (item);
			}

			// Sample indexes start at Count+1. With two saved entries the samples are 3, 4 and 5,
			// so they never share an index with a custom row.
			int counter = _customVisualizations.Count;
			gridItems.Add (RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.USStates), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Samples), RPEditorSettingsDisplayValueType.Select, delegate (object obj) {
				RPEditorSettingsInfo info = (RPEditorSettingsInfo) obj;
				SetUpdateButtonEnabledState(true);
				UpdateCheckedState(counter + 1, info.DisplayString, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.USStates));
			}, delegate (object obj) {
				RPEditorSettingsInfo info = (RPEditorSettingsInfo) obj;
				info.DisplayString = (string)_sampleUrls[0];
				SetupSettingsCell(info, counter + 1, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.USStates), true);
			}));
			gridItems.Add (RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.WorldCountries), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Samples), RPEditorSettingsDisplayValueType.Select, delegate (object obj) {
				RPEditorSettingsInfo info = (RPEditorSettingsInfo) obj;
				SetUpdateButtonEnabledState(true);
				UpdateCheckedState(counter + 2, info.DisplayString, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.WorldCountries));
			}, delegate (object obj) {
				RPEditorSettingsInfo info = (RPEditorSettingsInfo) obj;
				info.DisplayString = (string)_sampleUrls[1];
				SetupSettingsCell(info, counter + 2, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.WorldCountries), true);
			}));
			gridItems.Add (RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SampleTable), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Samples), RPEditorSettingsDisplayValueType.Select, delegate (object obj) {
				RPEditorSettingsInfo info = (RPEditorSettingsInfo) obj;
				SetUpdateButtonEnabledState(true);
				UpdateCheckedState(counter + 3, info.DisplayString, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SampleTable));
			}, delegate (object obj) {
				RPEditorSettingsInfo info = (RPEditorSettingsInfo) obj;
				info.DisplayString = (string)_sampleUrls[2];
				SetupSettingsCell(info, counter + 3, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.SampleTable), true);
			}));

			return gridItems;
		}

		/// <summary>
		/// Configures one row. It marks the row as the selection when its URL and title match the
		/// current ones, then sets the check, icon, URL subtitle and trigger. Samples open the
		/// preview directly; saved rows show a menu with Edit, which runs the same preview path,
		/// and Delete.
		/// </summary>
		void SetupSettingsCell (RPEditorSettingsInfo info, int index, string title, bool isSample)
		{
			// This match runs before DisplayBool is set below, so the first build checks the row
			// that matches the settings.
			if(info.DisplayString.Equals(_url) && title.Equals(_title))
			{
				_selectedIndex = index;
			}

			// Checks this row first so that _title and _url equal this row when the preview
			// callback later reads them as the old values, which makes LoadVisualization treat the
			// result as an update of this row.
			ObjectBlock triggerAction = delegate (object o) {
				
				// Update checks
				UpdateCheckedState(index, info.DisplayString, title);

				// push on edit/preview page
				RPEditorCustomVisualizationPreviewViewController previewController = new RPEditorCustomVisualizationPreviewViewController(ContextId, info.DisplayString, title, delegate (object newUrl, object newTitle) {
						LoadVisualization((string)newTitle, (string)newUrl, _title, _url);
				}, isSample);
				NavigationController.PushViewController(previewController, true);
			};

			// Asks for confirmation with the title placed into the %@ slot. On confirm, the model
			// is removed by grid index, the list is saved, Load Visualization is disabled and the
			// rows are rebuilt.
			ExecutionBlock deleteBlock = delegate {
				CPPopupManager.Ask(View, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DeleteVisualization), NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AreYouSureYouWantToDeleteX), "%@", title),
								   NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Delete), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Cancel), CurrentTheme.ErrorColor.Native, null, delegate (object o) {
					_customVisualizations.RemoveAt(index);
					UpdateCustomVisualizations();
					SetUpdateButtonEnabledState(false);
					_dsh.Data = ResolveGridItems();
					_gridView.UpdateData(true);
				}, null);
			};

			// _selectedIndex is shared by all rows, so only the row whose index equals it shows
			// the check.
			info.DisplayBool = (_selectedIndex == index);
			info.TitleIcon = VizIcons.Icons().GetCustomVisualizationIcon(ContextId);
			info.DisplaySubNameLocalizationKey = info.DisplayString;

			if (isSample)
			{
				info.TriggerIcon = UIPathIcons.Icons().GetRightArrowIcon();
				info.TriggerAction = triggerAction;
			}
			else
			{
				info.TriggerIcon = EMIcons.Icons().GetOverflowIcon();
				info.TriggerAction = delegate (object o) {
					// The trigger receives the tapped cell, which hosts the popup menu.
					RPEditorSettingsSelectCell cell = (RPEditorSettingsSelectCell)o;

					CPList contextMenuItems = new CPList ();
					// Edit
					contextMenuItems.Add (new CPPopupListItem (ContextId, EMIcons.Icons().GetEditIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Edit), null, delegate (object obj) {
						triggerAction(null);
						return true;
					}));

					contextMenuItems.Add (new CPPopupListItemSpacer (ContextId));

					// Remove
					contextMenuItems.Add (new CPPopupListDeleteItem (ContextId, EMIcons.Icons().GetTrashIcon(), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Delete), null, delegate (object obj) {
						deleteBlock();
						return true;
					}));

					// Show menu
					cell.ShowCellPopup (contextMenuItems);
				};
			}
		}

		/// <summary>
		/// Writes the whole saved list back through the features delegate as each model's JSON
		/// dictionary, in list order; it is called after every add, edit or delete.
		/// </summary>
		void UpdateCustomVisualizations()
		{
			CPList customVizList = new CPList ();
			for(int i = 0; i < _customVisualizations.Count; i++)
			{
				CustomVisualizationModel vizModel = (CustomVisualizationModel)_customVisualizations[i];
				customVizList.Add ((Dictionary<string, object>)vizModel.JSONObject);
			}
			_featuresDelegate.UpdateCustomVisualizations (customVizList);
		}

		/// <summary>
		/// The null check is needed because this is also called from ViewDidLoad before the button
		/// exists; layout reruns only when the state actually changes.
		/// </summary>
		public void SetUpdateButtonEnabledState (bool enabled)
		{
			if (_loadVisualizationButton != null)
			{
				if(enabled && _loadVisualizationButton.IsDisabled())
				{
					_loadVisualizationButton.Enable();
					LayoutSubviews ((double)View.CurrentWidth, (double)View.CurrentHeight);
				}

				if(!enabled && !_loadVisualizationButton.IsDisabled())
				{
					_loadVisualizationButton.Disable();
					LayoutSubviews ((double)View.CurrentWidth, (double)View.CurrentHeight);
				}
			}
		}

		/// <summary>
		/// Records the selection and rebuilds every row, because SetupSettingsCell recomputes each
		/// row's check from _selectedIndex.
		/// </summary>
		void UpdateCheckedState(int index, string selectedUrl, string selectedTitle)
		{
			_selectedIndex = index;
			_url = selectedUrl;
			_title = selectedTitle;
			_dsh.Data = ResolveGridItems();
			_gridView.UpdateData(true);
		}


		/// <summary>
		/// Previews the typed text with an empty title; the null old values make LoadVisualization
		/// treat the result as new.
		/// </summary>
		void LoadHtmlForViz()
		{
			RPEditorCustomVisualizationPreviewViewController previewController = new RPEditorCustomVisualizationPreviewViewController(ContextId, _urlTextBox.GetText(), "", delegate (object newUrl, object newTitle) {
				LoadVisualization((string)newTitle, (string)newUrl, null, null);
			}, false);
			NavigationController.PushViewController(previewController, true);
		}


		/// <summary>
		/// Applies a preview result. A result is new when both old values are null: an empty name
		/// becomes the localized unnamed title, and a model is added unless one with the same URL
		/// and name exists. It is an update when all four values are non-null: the model matching
		/// the old pair, if any, is changed in place and saved. Otherwise the old pair becomes the
		/// selection. In every case the callback then gets _url and _title.
		/// </summary>
		void LoadVisualization (string name, string url, string oldName, string oldUrl)
		{
			bool isNew = (oldName == null && oldUrl == null);
			bool isUpdate = (oldName != null && oldUrl != null && name != null && url != null);

			if (isNew)
			{
				// Need to check if a new legacy DIY is being made (empty name)
				if(name.Equals(""))
				{
					name = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.UnnamedVisualization);
				}

				_url = url;
				_title = name;

				if(GetVizModel(url, name) == null)
				{
					CustomVisualizationModel newVizModel = new CustomVisualizationModel (url, name);
					_customVisualizations.Add (newVizModel);
					UpdateCustomVisualizations ();
				}
			}
			else if (isUpdate)
			{
				// Example: editing row A titled Sales to B titled Sales 2 finds the model by A and
				// Sales, rewrites it to B and Sales 2, and the rebuild then checks that row. For a
				// sample row no model matches, so only _url and _title change.
				CustomVisualizationModel vizModel = GetVizModel(oldUrl, oldName);
				_url = url;
				_title = name;

				if(vizModel != null)
				{
					vizModel.Url = url;
					vizModel.Title = name;
					UpdateCustomVisualizations();
				}
			}
			else
			{
				_url = oldUrl;
				_title = oldName;
			}

			if (isNew || isUpdate)
			{
				// The rebuild marks the checked row again by URL and title, as the first build does.
				_selectedIndex = -1;
				_dsh.Data = ResolveGridItems();
				_gridView.UpdateData(true);
			}

			if(_visualizationLoaded != null)
			{
				_visualizationLoaded (_url, _title);
			}
		}


		/// <summary>
		/// Linear search for the first saved model whose URL and title both equal the arguments;
		/// returns null when none does.
		/// </summary>
		CustomVisualizationModel GetVizModel(string url, string title)
		{
			for(int i = 0; i < _customVisualizations.Count; i++)
			{
				CustomVisualizationModel vizModel = (CustomVisualizationModel)_customVisualizations[i];
				if(url.Equals(vizModel.Url) && title.Equals(vizModel.Title))
				{
					return vizModel;
				}
			}

			return null;
		}

	}
}

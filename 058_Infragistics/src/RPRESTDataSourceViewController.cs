/*
 * Edits a REST data source: the HTTP method, request headers, an optional body with its content
 * type, the result type and credentials, on top of the URL editing that
 * RPUrlDataSourceViewController provides. The constructor loads the stored properties into private
 * fields. ResolveGridItems turns those fields into editor rows, and UpdateGrid rebuilds the rows
 * after any change of method, headers, body or screen size. The fields are written back to the
 * data source's Properties in SetCredential and DoneButtonPressed, both of which write the
 * headers, then the body and content type, before calling the base method.
 */
using System;
using System.Collections.Generic;
using System.Resources;
using Infragistics.Shared;
using Infragistics.ReportPlus.DataLayer.Providers.WebResource;
using Infragistics.ReportPlus.DataLayer.Engine.Util;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	/// <summary>
	/// The view adds a header text above the grid and gives some grid sections header cells with
	/// add and delete buttons.
	/// </summary>
	public class RPRESTDataSourceViewController : RPUrlDataSourceViewController
	{
		/// <summary>
		/// These are keys into the data source's Properties, used when reading in the constructor
		/// and when writing back.
		/// </summary>
		public static string MethodPropertyName = "Method";
		public static string HeadersPropertyName = "Headers";
		public static string BodyPropertyName = "Body";
		public static string ContentTypePropertyName = "Content-Type";

		/// <summary>
		/// Only these three methods are offered in SelectMethod; comparisons against them elsewhere
		/// use reference equality (==/!=) on strings.
		/// </summary>
		public static string GetMethod = "GET";
		public static string PostMethod = "POST";
		public static string PutMethod = "PUT";
	

		const string BUTTONS_SECTION_NAME = "buttons";
		/// <summary>
		/// These localized names serve both as section keys in the grid and as the text shown in
		/// the section header cells.
		/// </summary>
		string HEADER_SECTION_NAME = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Header);
		string BODY_SECTION_NAME = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Body);
		string CREDENTIALS_SECTION_NAME = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Credentials);
		CPTextProcessorView _headerTextView = null;
		/// <summary>
		/// The method is never left null after the constructor; it falls back to GET.
		/// </summary>
		string _method = null;
		/// <summary>
		/// Holds CPKeyedObject items with a string key and value. A freshly added blank header has
		/// both set to null until the user fills it in.
		/// </summary>
		CPList _headerItems = null;
		/// <summary>
		/// A null body means the body section is hidden. An empty string means the user asked for a
		/// body but has not typed anything yet.
		/// </summary>
		string _body = null;
		/// <summary>
		/// Used when no Content-Type property is stored.
		/// </summary>
		string _contentType = "text/html";

		RPRestDataSourceExtraButtonsView _extraButtons;
		RPRestDataSourceBodyContentView _bodyContentView;

		RPEditorSettingsInfo _credentialsInfo = null;

		/// <summary>
		/// The first entry of _headerTypeList is the localized "enter text" choice, which SelectKey
		/// treats as a request for a custom key.
		/// </summary>
		CPList _contentTypeList = null;

		CPList _headerTypeList = null;

		/// <summary>
		/// Recomputed from the URL's placeholders each time the URL is validated.
		/// </summary>
		CPList _parameters = null;

		/// <summary>
		/// Starts false, so the first LayoutSubviews that finds a small area flips it and rebuilds
		/// the grid.
		/// </summary>
		bool _isSmallScreen;

		/// <summary>
		/// Reads the stored method, headers, body and content type into fields; nothing is written
		/// back to the data source here.
		/// </summary>
		public RPRESTDataSourceViewController (string contextId, BaseDataSource dataSource, bool isEditing, ObjectBlock onCompleted) : base (contextId, dataSource, isEditing, onCompleted)
		{
			_method = GetMethod;

			_isSmallScreen = false;
			_parameters = new CPList ();
			_headerItems = new CPList ();
			_headerTypeList = new CPList ();
			_headerTypeList.Add (NativeEMLocalizeUtil.Localize (EMLocalizationKeys.EnterText));
			_headerTypeList.Add ("Accept");
			_headerTypeList.Add ("Authorization");
			_headerTypeList.Add ("Cache-Control");
			_headerTypeList.Add ("Cookie");
			_headerTypeList.Add ("User-Agent");

			//not localized

			_contentTypeList = new CPList ();
			_contentTypeList.Add ("application/json");
			_contentTypeList.Add ("application/xml");
			_contentTypeList.Add ("application/javascript");
			_contentTypeList.Add ("text/xml");
			_contentTypeList.Add ("text/html");
			_contentTypeList.Add ("text/plain");


			// Headers are stored as a CPList of strings, each one being a "key=value" pair.
			if (_dataSource.Properties.ContainsKey (HeadersPropertyName))
			{
				var headers = (CPList)_dataSource.Properties.GetObjectValue (HeadersPropertyName);
				for (var i = 0; i < headers.Count; i++)
				{
					// Each stored header is one "key=value" string, split at the first "=" so the
					// value may itself contain "=". An entry with no "=" is dropped.
					var storedHeader = (string)headers[i];
					var splitIndex = storedHeader.IndexOf ('=');
					if (splitIndex >= 0)
					{
						_headerItems.Add (new CPKeyedObject (storedHeader.Substring (0, splitIndex), storedHeader.Substring (splitIndex + 1)));
					}
				}
			}
		

			// A stored Method overrides the GET default; if no method is stored, it falls back to
			// GET.
			_method = (string)_dataSource.Properties.GetObjectValue (MethodPropertyName);
			if (_method == null)
				_method = GetMethod;
			
			if (_method == null)
				_method = GetMethod;
			
			if (_dataSource.Properties.ContainsKey (BodyPropertyName))
				_body = (string)_dataSource.Properties.GetObjectValue (BodyPropertyName);
			
			// Without a stored Content-Type the "text/html" field default stays.
			if (_dataSource.Properties.ContainsKey (ContentTypePropertyName))
				_contentType = (string)_dataSource.Properties.GetObjectValue (ContentTypePropertyName);
		}

		public override void LoadSubviews ()
		{
			// The body view is created before base.LoadSubviews, since ResolveGridItems adds it as
			// a grid row whenever a body exists and the method is not GET.
			_bodyContentView = new RPRestDataSourceBodyContentView (ContextId, _body, true, "TODO body hint");

			base.LoadSubviews ();
			// These handlers are installed on _dsh, which exists only after base.LoadSubviews has
			// run.
			_dsh.SectionHeaderCellGenerator = CreateSectionHeaderCell;
			// Section headers are hidden for rows with no section name, for "EMPTYSECTION" and for
			// the extra-buttons section.
			_dsh.ShouldDisplayHeaderForSectionName = (object sectionName) => {
				string name = (string)sectionName;
				return name != null && !name.Equals ("EMPTYSECTION") && !name.Equals (BUTTONS_SECTION_NAME);
			};

			// The localized text holds a literal backslash-n sequence, which is turned into a real
			// line break.
			var text = NativeStringUtility.Replace (NativeEMLocalizeUtil.Localize (EMLocalizationKeys.ConfigureRESTAPI), "\\n", "\n");
			_headerTextView = new CPTextProcessorView (ContextId);
			_headerTextView.SetReadOnly (true);
			_headerTextView.AddDetector (new CPTextCurlyBraceDetector ());
			_headerTextView.SetTextColor (CurrentTheme.ForegroundColor.Native);
			_headerTextView.SetFont (CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
			_headerTextView.TurnOffAutoCapitalization ();
			_headerTextView.SetText (text);

			View.AddSubview (_headerTextView);
		}

		public override void LayoutSubviews (double w, double h)
		{
			double pad = CurrentTheme.Padding10;
			double sidePad = CurrentTheme.ResolvePaddingForModal (w);
			double headTextWidht = w - (sidePad * 2);

			base.LayoutSubviews (w, h);

			// The header text sits below the navigation header, the grid fills what is left, and
			// the button area footer stays at the bottom.
			double y = _navigationHeader.GetCalculatedHeight () + pad;

			_headerTextView.CalculateSizeToFit (headTextWidht);
			View.MeasureView (_headerTextView, sidePad, y, headTextWidht, _headerTextView.GetCalculatedHeight (), 1);
			y += _headerTextView.GetCalculatedHeight () + pad;

			double btnAreaFooterHeight = _buttonArea.GetCalculatedHeight (w);

			double sidePadGridContent = CurrentTheme.ResolvePaddingForModalGridContent (w);
			// For example, with h = 600, y = 150 and a footer 60 high, the grid gets 390.
			double gridHeight = h - y - btnAreaFooterHeight;
			View.MeasureView (_grid, sidePadGridContent, y, w - (2 * sidePadGridContent), gridHeight, 1);


			// Small and large screens produce different header rows, so the grid is rebuilt only
			// when the size class changes, not on every layout.
			bool smallScreen = CurrentTheme.IsSmallArea (w);
			if (smallScreen != _isSmallScreen)
			{
				_isSmallScreen = smallScreen;
				UpdateGrid ();
			}

		}


		//section header cell

		RPRestDataSourceSectionHeaderCell CreateSectionHeaderCell (CPGridView grid, CPCellPath cellPath)
		{
			int section = cellPath.SectionIndex;
			// The section key doubles as the reuse identifier, so each section's header cell is
			// reused only for that same section.
			string key = _dsh.ResolveSectionKey (section);

			// Buttons are added only when a cell is first created; a reused cell keeps them, and
			// only its label text is refreshed below.
			RPRestDataSourceSectionHeaderCell cell = (RPRestDataSourceSectionHeaderCell)grid.DequeueReusableCellWithIdentifier (key);
			if (cell == null)
			{
				cell = new RPRestDataSourceSectionHeaderCell (ContextId, key);
				cell.Font = CurrentTheme.MediumFont;

				cell.SetBackgroundColor (CurrentTheme.MainBackgroundColor.Native);

				// Only the header section gets a plus button, which appends a blank header and
				// scrolls to it.
				if (key.Equals (HEADER_SECTION_NAME))
				{
					CPIconButton btn = new CPIconButton (ContextId, cell.SizingGuide.ButtonStyleName, CPIconButtonStyle.Transparent);
					btn.SetIcon (EMIcons.Icons ().GetPlusIcon ());
					btn.AddClickHandler ((x, y) =>
					{
						var newItem = new CPKeyedObject (null, null);
						_headerItems.Add (newItem);

						UpdateGrid ();
						var newItemIndex = _headerItems.IndexOf (newItem);
						if (_isSmallScreen)
						{
							// On small screens each header takes key, value and spacer rows, so
							// the index is scaled. For example, header index 2 becomes 2*3+1 = 7.
							newItemIndex = newItemIndex * 3 + 1;
						}

						var p = new CPCellPath (newItemIndex, 1, 0);
						_grid.ScrollCellIntoView (p, null);
					});
					cell.AddButton (btn);
				}

				// Every section except credentials gets a trash button, which is routed through
				// DeleteClicked with the section key.
				if (!key.Equals (CREDENTIALS_SECTION_NAME))
				{
					CPIconButton btn = new CPIconButton (ContextId, cell.SizingGuide.ButtonStyleName, CPIconButtonStyle.Transparent);
					btn.SetIcon (EMIcons.Icons ().GetTrashIcon ());
					btn.AddClickHandler ((x, y) =>
					{
						DeleteClicked (key);
					});
					cell.AddButton (btn);
				}


			}
			// The label text is set on every call, whether the cell is new or reused.
			cell.TextLabel.SetText (key);


			return cell;
		}

		void DeleteClicked (string key)
		{


			// The body is removed only after the user confirms; the confirmation sets _body to
			// null, which hides the body section on rebuild.
			if (key.Equals (BODY_SECTION_NAME))
			{
				CPPopupManager.Ask ( 
					View,
					NativeEMLocalizeUtil.Localize (EMLocalizationKeys.DeleteBody), 
					NativeEMLocalizeUtil.Localize (EMLocalizationKeys.AreYouSure),
					NativeEMLocalizeUtil.Localize (EMLocalizationKeys.Delete), 
					NativeEMLocalizeUtil.Localize (EMLocalizationKeys.Cancel),
					CurrentTheme.ErrorColor.Native,
					_body,
					(object obj) =>
					{ 
						_body = null;
						UpdateGrid ();
					},
					null);
			} else if (key.Equals (HEADER_SECTION_NAME))
			{

				// The trash button in the header section always acts on the last header in the
				// list.
				var header = (CPKeyedObject)_headerItems [_headerItems.Count - 1];
				if (header.Key == null && header.Value == null)
				{
					_headerItems.RemoveAt (_headerItems.Count - 1);
					UpdateGrid ();
					return;
				}

				CPPopupManager.Ask (
					View,
					NativeEMLocalizeUtil.Localize (EMLocalizationKeys.DeleteHeader),
					NativeEMLocalizeUtil.Localize (EMLocalizationKeys.AreYouSure),
					NativeEMLocalizeUtil.Localize (EMLocalizationKeys.Delete),
					NativeEMLocalizeUtil.Localize (EMLocalizationKeys.Cancel),
					CurrentTheme.ErrorColor.Native,
					header,
					(object obj) =>
					{ 
						// The last header is removed at the time of confirmation, so it is the
						// last item then that goes.
						_headerItems.RemoveAt (_headerItems.Count - 1);
						UpdateGrid ();
					},
					null);
			
			}
		}


		public override string HeaderTitle
		{
			get
			{ 
				return NativeEMLocalizeUtil.Localize (_isEditing ? EMLocalizationKeys.EditRESTAPI : EMLocalizationKeys.AddNewRESTAPI);
			}
		}

		public override string HeaderSubTitle
		{
			get
			{ 
				return "";
			}
		}

		/// <summary>
		/// Writes _headerItems into the Headers property as "key=value" strings, which is the
		/// format the constructor reads back.
		/// </summary>
		void SetHeadersToDataSource ()
		{
			List<string> headers = new List<string> ();
			// Whenever there is at least one item, the property is written, even as an empty list
			// if every header is incomplete.
			if (_headerItems.Count > 0)
			{
				for (int i = 0; i < _headerItems.Count; i++)
				{
					var kv = (CPKeyedObject)_headerItems[i];
					// A header is skipped if its key is null or empty or its value is null or
					// empty; only complete pairs are saved.
					if (CPStringUtility.IsNullOrEmpty (kv.Key) || kv.Value == null)
						continue;

					var value = (string)kv.Value;
					if (CPStringUtility.IsNullOrEmpty (value))
						continue;

					var header = kv.Key + "=" + value;
					headers.Add (header);
				}
				_dataSource.Properties.SetObjectValue (HeadersPropertyName, headers);
			} else 
			{
				// With no header items at all, any stored Headers property is removed.
				if (_dataSource.Properties.ContainsKey (HeadersPropertyName))
				
					_dataSource.Properties.RemoveKey (HeadersPropertyName);
			}
		}


		void SetBodyAndContentTypeToDataSource ()
		{
			// The body text is read from the body view only while a body exists, so a deleted body
			// stays null.
			if (_body != null)
				_body = _bodyContentView.GetBodyText ();
			// A GET request or an empty body clears both Body and Content-Type. Otherwise both are
			// written together.
			if (_method == GetMethod || CPStringUtility.IsNullOrEmpty (_body)) 
			{
				if (_dataSource.Properties.ContainsKey (BodyPropertyName))
					_dataSource.Properties.RemoveKey (BodyPropertyName);

				if (_dataSource.Properties.ContainsKey (ContentTypePropertyName))
					_dataSource.Properties.RemoveKey (ContentTypePropertyName);
			} else
			{
				_dataSource.Properties.SetObjectValue (ContentTypePropertyName, _contentType);
				_dataSource.Properties.SetObjectValue (BodyPropertyName, _body);
			}
		}


		/// <summary>
		/// The headers and body are saved into the data source before the base credential step
		/// runs.
		/// </summary>
		protected override void SetCredential ()
		{

			SetHeadersToDataSource ();
			SetBodyAndContentTypeToDataSource ();

			BaseSetCredential ();
		}

		/// <summary>
		/// This gives the override above a way to reach the base SetCredential.
		/// </summary>
		void BaseSetCredential ()
		{
			base.SetCredential ();
		}

		/// <summary>
		/// The result type is saved first, then the headers and body, and the base method is called
		/// last.
		/// </summary>
		protected override void DoneButtonPressed ()
		{

			// An empty result type or "auto detect" removes the property, if it exists.
			if (_resultType == null || _resultType.Equals (NativeEMLocalizeUtil.Localize (EMLocalizationKeys.AutoDetect))) {
				if (_dataSource.Properties.ContainsKey (EngineConstants.ResultTypePropertyName))
					_dataSource.Properties.RemoveKey (EngineConstants.ResultTypePropertyName);
			} else
				_dataSource.Properties.SetObjectValue (EngineConstants.ResultTypePropertyName, _resultType);


			SetHeadersToDataSource ();
			SetBodyAndContentTypeToDataSource ();

			base.DoneButtonPressed ();
		}


		//grid items section

		protected override CPList ResolveGridItems ()
		{

			// Rows are added in a fixed order: name, URL, method, result type, headers, then the
			// body section if any, then the extra buttons if needed, and credentials last.
			CPList listItems = new CPList ();

			RPEditorSettingsInfo nameInfo = RPEditorSettingsInfo.CreateProperty (_dataSource.Description, "", RPEditorSettingsDisplayValueType.TitleInput,
				delegate (object info)
				{  
					UserUpdatedDescription ((RPEditorSettingsInfo)info);
				},
				delegate (object info)
				{
					SetupDescription ((RPEditorSettingsInfo)info);
				});

			listItems.Add (nameInfo);


			//RichTextInput
			RPEditorSettingsInfo urlInfo = RPEditorSettingsInfo.CreateProperty (EMLocalizationKeys.UrlEndpoint, "", RPEditorSettingsDisplayValueType.RichTextInput,
				delegate (object info)
				{  
					UserUpdatedUrl ((RPEditorSettingsInfo)info);
				},
				delegate (object info)
				{
					SetupUrl ((RPEditorSettingsInfo)info);
				});


			// Runs when the URL is validated, and also refreshes _parameters and the state of the
			// credentials picker.
			urlInfo.ValidationBlock = (string url, object cellItem) =>
			{ 

				string fullURL = url;

				_parameters = GetParametersFromURL (url);

				for (var i = 0; i < _parameters.Count; i++)
				{
					CPKeyedObject param = (CPKeyedObject)_parameters [i];

					var oldValue = "{" + param.Key + "}";
					var value = param.Key;
	 				fullURL = NativeStringUtility.Replace(fullURL, oldValue, value);
				}

				// The validity result goes through UrlValidation, which may also set the
				// description from the host.
				_isValidURL = NativeStringUtility.IsValidUrl(fullURL);
				_isValidURL = UrlValidation(_isValidURL, url);

				// The credentials picker is toggled on every validation, whether or not the URL is
				// valid.
				ToggleCredentialsPicker (ShouldEnableCredentialsPicker (), ((RPEditorSettingsInfo)cellItem));
				return _isValidURL;
			};
			urlInfo.ValidationErrorMsg = NativeEMLocalizeUtil.Localize (EMLocalizationKeys.InvalidDsUrl);
			// The "%@" in the message is replaced by the localized provider name.
			urlInfo.ValidationErrorMsg = urlInfo.ValidationErrorMsg.Replace ("%@", NativeEMLocalizeUtil.Localize (_dataSource.Provider));

			listItems.Add (urlInfo);


			//method

			RPEditorSettingsInfo methodInfo = RPEditorSettingsInfo.CreateProperty (NativeEMLocalizeUtil.Localize (EMLocalizationKeys.Method), "", RPEditorSettingsDisplayValueType.String,
				delegate (object obj)
				{  
					SelectMethod ((RPEditorSettingsStringCell)obj);
				}, 
				delegate (object obj)
				{
					SetupMethod ((RPEditorSettingsInfo)obj);
				});
			listItems.Add (methodInfo);


			//result type

			RPEditorSettingsInfo resultTypeInfo = RPEditorSettingsInfo.CreateProperty (NativeEMLocalizeUtil.Localize (EMLocalizationKeys.ResultType), "", RPEditorSettingsDisplayValueType.String,
				delegate (object obj)
				{  
					SelectResultType ((RPEditorSettingsStringCell)obj);
				}, 
				delegate (object obj)
				{
					SetupResultType ((RPEditorSettingsInfo)obj);
				});
			listItems.Add (resultTypeInfo);


			//the headers inputs
			for (var i = 0; i < _headerItems.Count; i++)
			{
				// On large screens a header takes one key/value row. On small screens it takes a
				// key row, a value row and, except after the last header, a spacer.
				var header = (CPKeyedObject)_headerItems[i];

				// The first delegate of this row does nothing beyond the cast. Picking a key goes
				// through the ItemClickedAction set in the setup delegate.
				if (!_isSmallScreen)
				{
					RPEditorSettingsInfo headerKeyValue = RPEditorSettingsInfo.CreateProperty("", HEADER_SECTION_NAME, RPEditorSettingsDisplayValueType.KeyValue,
						delegate (object cellInfo)
						{
							var info = (RPEditorSettingsInfo)cellInfo;
						},
						delegate (object cellInfo)
						{
							var info = (RPEditorSettingsInfo)cellInfo;
							info.DisplayStringDropDownList = _headerTypeList;
							info.ItemClickedAction = (object stringCell) => {
								SelectKey ((RPEditorSettingsStringCell)stringCell);
							};
						});

					headerKeyValue.KeyValueObject = header;
					listItems.Add (headerKeyValue);

				} else
				{
					// The key row shows the localized "Key" placeholder until a key is chosen.
					RPEditorSettingsInfo keyInfo = RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize (EMLocalizationKeys.Key), HEADER_SECTION_NAME, RPEditorSettingsDisplayValueType.String,
						delegate (object stringCell)
						{   
							SelectKey ((RPEditorSettingsStringCell)stringCell);
						}, 
						delegate (object cellInfo)
						{
							var info = (RPEditorSettingsInfo)cellInfo;
							info.DisplayStringDropDownList = _headerTypeList;
						});

					keyInfo.KeyValueObject = header;
					keyInfo.DisplayString = header.Key == null ? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Key) : header.Key;
					listItems.Add(keyInfo);

					RPEditorSettingsInfo valueInfo =  RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize (EMLocalizationKeys.Value), HEADER_SECTION_NAME, RPEditorSettingsDisplayValueType.TextInput,
						delegate (object cellInfo)
						{
							var info = (RPEditorSettingsInfo) cellInfo;

							// The typed text is written as the Value of the KeyValueObject, which
							// is taken from _headerItems below.
							info.KeyValueObject.Value = info.DisplayString;
						},
						delegate (object cellInfo)
						{
							var info = (RPEditorSettingsInfo)cellInfo;
							info.DisplayHint = NativeEMLocalizeUtil.Localize (EMLocalizationKeys.Value);
							info.PreventInputSpaces = false;

						});

					valueInfo.KeyValueObject = header;
					valueInfo.DisplayString = header.Value == null ? null : (string)header.Value;
					listItems.Add(valueInfo);

					//spacer

					if (i < _headerItems.Count - 1)
					{
						// Spacers go only between headers, so n headers get n-1 spacers.
						RPEditorSettingsInfo spacerInfoValue = RPEditorSettingsInfo.CreateProperty("spacer", HEADER_SECTION_NAME, RPEditorSettingsDisplayValueType.Spacer, null, null);
						listItems.Add(spacerInfoValue);
					}

				}      
			}

			//only display if there is  POST, PUT option
			if (_body != null && _method != GetMethod)
			{
				//body header
				RPEditorSettingsInfo contentTypeInfo = RPEditorSettingsInfo.CreateProperty(NativeEMLocalizeUtil.Localize (EMLocalizationKeys.ContentType), BODY_SECTION_NAME, RPEditorSettingsDisplayValueType.String,
					delegate (object cell)
					{   
						SelectContentType ((RPEditorSettingsBaseCell)cell);
					},
					delegate (object cellInfo)
					{
						SetupContentType ((RPEditorSettingsInfo)cellInfo);
					});

				listItems.Add(contentTypeInfo);

				//Body
				RPEditorSettingsInfo bodyCell = RPEditorSettingsInfo.CreateContent(BODY_SECTION_NAME, _bodyContentView);
				// Content type and body rows are shown together only while a body exists and the
				// method is not GET.
				listItems.Add(bodyCell);
			}

			// The extra buttons appear while either the headers or the body are still missing.
			if (_body == null || _headerItems.Count == 0)
			{
				_extraButtons = new RPRestDataSourceExtraButtonsView (ContextId,
					() => {
						HeaderButtonPressed ();
					},
					() => {
						BodyButtonPressed ();
					});   
				// The header button is offered when there are no headers. The body button is
				// offered when there is no body and the method is other than GET.
				_extraButtons.UpdateButtons (_headerItems.Count == 0,_body == null && _method != null && _method != GetMethod);
				listItems.Add (RPEditorSettingsInfo.CreateContent (BUTTONS_SECTION_NAME, _extraButtons));
			}

			//try to move the credentials at the end
			string sectionName = _body == null && _headerItems.Count == 0 ? "" :  CREDENTIALS_SECTION_NAME;


			// Credentials get the credentials section only when a body or header exists; otherwise
			// their section name is "".
			_credentialsInfo = RPEditorSettingsInfo.CreateProperty (NativeEMLocalizeUtil.Localize (EMLocalizationKeys.Credentials), sectionName, RPEditorSettingsDisplayValueType.Credential,
				delegate (object i)
				{
					SetCredential ();
				},
				delegate (object i)
				{
					SetupCredential ((RPEditorSettingsInfo)i);
				});

			listItems.Add (_credentialsInfo);



			return listItems;

		}



		/// <summary>
		/// Appends a blank header, rebuilds the grid and scrolls to the new row.
		/// </summary>
		void HeaderButtonPressed ()
		{
			var newItem = new CPKeyedObject (null, null);
			_headerItems.Add (newItem);

			UpdateGrid ();
			var newItemIndex = _headerItems.IndexOf (newItem);
			if (_isSmallScreen)
			{
				// This offset differs from the one in the plus button handler. With the first
				// header, index 0, the target becomes 1.
				newItemIndex = newItemIndex + 1;
			}

			var p = new CPCellPath (newItemIndex, 1, 0);
			_grid.ScrollCellIntoView (p, null);
		}


		/// <summary>
		/// Setting the body to "" rather than null makes the body section appear; scrolling to the
		/// bottom shows it, since it comes near the end.
		/// </summary>
		void BodyButtonPressed ()
		{
			_body = "";
			UpdateGrid ();
			_grid.ScrollToBottom (true);
		}

		/// <summary>
		/// Offers every entry of _contentTypeList, with the current content type shown as selected.
		/// </summary>
		void SelectContentType (RPEditorSettingsBaseCell cell)
		{
			CPList list = new CPList ();
			for (int i = 0; i < _contentTypeList.Count; i++)
			{
				var contentType = (string)_contentTypeList[i];

				list.Add (new CPPopupListItem (ContextId,
					null,
					PathIcon.IconNoGlyph,
					contentType,
					contentType.Equals (_contentType),
					contentType,
					new CancellableObjectBlock((object obj) =>
						{ 
						// The choice updates both the field and the cell's display string, and it
						// is saved to the data source only by SetBodyAndContentTypeToDataSource.
						_contentType = (string)obj;
							var curInfo = (RPEditorSettingsInfo)cell.Data;
							curInfo.DisplayString = _contentType;
							cell.Data = curInfo;
							return true;
						})));
			}

			cell.ShowCellPopup (list);
		}

		void SetupContentType (RPEditorSettingsInfo info)
		{
			info.DisplayString = _contentType;
		}

		/// <summary>
		/// The same callback serves all three entries; each entry passes its own method string to
		/// UpdateMethod.
		/// </summary>
		void SelectMethod (RPEditorSettingsStringCell cell)
		{
			var curInfo = (RPEditorSettingsInfo)cell.Data;



			CPList items = new CPList ();

			var cancellableBlock = new CancellableObjectBlock((object o) => { 
				UpdateMethod((string)o);
				return true;
			});
			items.Add (new CPPopupListItem (ContextId, null, PathIcon.IconNoGlyph, GetMethod, _method == GetMethod, GetMethod, CurrentTheme.LargeHitSize, cancellableBlock));
			items.Add (new CPPopupListItem (ContextId, null, PathIcon.IconNoGlyph, PostMethod, _method == PostMethod, PostMethod, CurrentTheme.LargeHitSize, cancellableBlock));
			items.Add (new CPPopupListItem (ContextId, null, PathIcon.IconNoGlyph, PutMethod, _method == PutMethod, PutMethod, CurrentTheme.LargeHitSize, cancellableBlock));

			cell.ShowCellPopup (items);

		}

		/// <summary>
		/// Unlike the headers and body, the method is written to the data source at once, and the
		/// grid is rebuilt to add or remove the body section.
		/// </summary>
		void UpdateMethod (string method)
		{
			_method = method;
			_dataSource.Properties.SetObjectValue (MethodPropertyName, _method);

			UpdateGrid ();
		}


		/// <summary>
		/// Reloads _method from the stored property, or falls back to GET, and shows it in the
		/// method row.
		/// </summary>
		void SetupMethod (RPEditorSettingsInfo info)
		{
			_method = GetMethod;

			if (_dataSource.Properties.ContainsKey (MethodPropertyName))
				_method = (string)_dataSource.Properties.GetObjectValue (MethodPropertyName);
			
			info.DisplayString = _method;


		}

	
		/// <summary>
		/// Shows the header key choices. The first entry opens a text editor for a custom key, and
		/// the others set the key directly.
		/// </summary>
		void SelectKey (RPEditorSettingsStringCell cell)
		{

			var curInfo = (RPEditorSettingsInfo)cell.Data;

			var cancellableBlock = new CancellableObjectBlock((object obj) => { 
				string name = (string)obj;

				// The "enter text" entry is compared by its localized text, the same string stored
				// as the first item of _headerTypeList.
				if (name.Equals(NativeEMLocalizeUtil.Localize (EMLocalizationKeys.EnterText)))
				{
					CPPopupManager.ShowTextEditorPopup (
						cell.Button,
						cell.Button,
						 null,
						 NativeEMLocalizeUtil.Localize (EMLocalizationKeys.Key),
						 NativeEMLocalizeUtil.Localize (EMLocalizationKeys.Add),
						 NativeEMLocalizeUtil.Localize (EMLocalizationKeys.Cancel),
						 EMIcons.Icons ().GetPlusIcon (),
						 (string newText) =>
						 {
							 curInfo.DisplayString = newText;
							 curInfo.KeyValueObject.Key = newText;;
							 cell.Data = curInfo;
						 });

				} else
				{
					curInfo.DisplayString = name;
					curInfo.KeyValueObject.Key = name;
					cell.Data = curInfo;
				}
				return true;
			});



			CPList list = new CPList ();
			for (int i = 0; i < _headerTypeList.Count; i++)
			{
				var headerType = (string)_headerTypeList[i];


				// The first entry is never shown as selected and is followed by a spacer that
				// separates it from the predefined header names.
				if (i == 0)
				{

					list.Add (new CPPopupListItem (ContextId, null, PathIcon.IconNoGlyph, headerType, false, headerType, CurrentTheme.LargeHitSize, cancellableBlock));
					list.Add (new CPPopupListItemSpacer (ContextId));
				} else {
					list.Add (new CPPopupListItem (ContextId, null, PathIcon.IconNoGlyph, headerType, headerType.Equals(curInfo.DisplayString), headerType, CurrentTheme.LargeHitSize, cancellableBlock));

				}
			}

					cell.ShowCellPopup (list);
				}


		/// <summary>
		/// Adds curly brace detection to the URL field, which matches the "{name}" placeholders
		/// handled in the validation block.
		/// </summary>
		protected override void SetupUrl (RPEditorSettingsInfo info)
		{
			base.SetupUrl (info);

			CPList richTextViewDetectors = new CPList ();
			richTextViewDetectors.Add (new CPTextCurlyBraceDetector ());
			info.RichTextViewDetectors = richTextViewDetectors;
		}

		/// <summary>
		/// When adding a new source whose description is still the localized default "REST", a
		/// valid URL renames it after the URL's host.
		/// </summary>
		public override bool UrlValidation(bool isValid, string url)
		{
			string defaultDescription = NativeEMLocalizeUtil.Localize("REST");
			bool didSetDescription = false;
			// Only a new source with a valid URL and an unchanged default description is renamed.
			if (!_isEditing && isValid && defaultDescription.Equals(_dataSource.Description))
			{
				string[] splitted = NativeStringUtility.Split(url, "/");
				if (splitted.Length > 2)
				{
					string temp = splitted[2];
					if (temp.Length > 0)
					{
						string[] splittedFileName = NativeStringUtility.Split(temp, "?");
						UpdateDescription(splittedFileName[0]);
						didSetDescription = true;
					}
				}
			}

			// When no description was set here, the grid data is refreshed instead.
			if (!didSetDescription)
				_grid.UpdateData(true);
			
			return isValid;
		}

		/// <summary>
		/// Returns one CPKeyedObject per placeholder found in the URL, with the placeholder's name
		/// as the key and a null value.
		/// </summary>
		public static CPList GetParametersFromURL(string url)
		{
			var parameterInfoList = WebResourceUtils.GetURLPlaceHolders (url);

			int size = parameterInfoList.Count;
			CPList keyedArray = new CPList();
			for (int i = 0; i < size; ++i)
			{
				var parameter = (WebResourceParameterInfo)parameterInfoList[i];
				var param = new CPKeyedObject(parameter.Name, null);
				keyedArray.Add(param);
			}

	 

			return keyedArray;
		}
	}

}

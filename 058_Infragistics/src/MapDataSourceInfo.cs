/*
 * Describes one map data source backed by JSON. Most properties re-read their key on each access,
 * while Grouping, Children and per-locale search tags are computed once and kept. Children form a
 * tree with parent back-references. WhenLocalFileAvailable queues callbacks and downloads
 * whichever of the .dbf and .shp files is missing, then drains the queue once both are stored.
 */
namespace Infragistics
{
	using System;
	
	public class MapDataSourceInfo : BackingStoreObjectBase
	{
		private CPList _children;
		public int IndentLevel;
		/// <summary>
		/// Set by the parent's EnsureChildren when the child is built.
		/// </summary>
		[Weak]
		public MapDataSourceInfo ParentInfo;
		private string _grouping;
		/// <summary>
		/// Actions waiting for both map files; drained in insertion order by OnLocalFilesAvailable.
		/// </summary>
		private CPList _whenLocalFileAvailableQueue;
		/// <summary>
		/// JSON string.
		/// For example: "{ "en":"Country ID's in the format of 3 letter ISO. Examples: USA, AUS, CAN" }";
		/// </summary>
		private CPJSONLocalizedText _locationTooltipExampleText = new CPJSONLocalizedText();
		
		public MapDataSourceInfo() : base()
		{
		}
		
		public MapDataSourceInfo(CPJSONObject json) : base(json)
		{
		}
		
		#region Attributes
		
		public string GetLocalizedName()
		{
			// Lookup order: first the map store text for Id; if that is empty or just echoes Id,
			// the localizer is tried with spaces removed, and if it echoes that key back, the raw
			// Id is used. For example, "New Zealand" tries "NewZealand" and falls back to "New
			// Zealand".
			string localeName = MapFileDataStore.GetLocalizedText(this.Id);
			if(CPStringUtility.IsNullOrEmpty(localeName) || CPStringUtility.AreStringsEqual(localeName, this.Id))
			{
				//old method remove space in id, if exists.
				string oldLocalizedNameKey = this.Id.Replace(" ", "");
				localeName = NativeEMLocalizeUtil.Localize(oldLocalizedNameKey);
				if(CPStringUtility.AreStringsEqual(oldLocalizedNameKey, localeName))
				{
					localeName = this.Id;
				}
			}
			else if(localeName != null && localeName.StartsWith("WO_"))
			{
				//marked by translators, don't translate it
				localeName = localeName.Substring(3, localeName.Length - 3);
			}
			return localeName;
		}
		
		public string GetLocationTooltipExampleText(string currentLocale)
		{
			return _locationTooltipExampleText.GetLocalizedText(currentLocale);
		}
		
		public void SetLocationTooltipExampleText(string text, string currentLocale)
		{
			_locationTooltipExampleText.SetLocalizedText(text, currentLocale);
		}
		
		public string GetLocationTooltip(string locale)
		{
			// Replaces "%@" in the localized template with the localized location data type, then
			// appends the example text for the locale with no separator.
			return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LocationNeeds).Replace("%@", MapFileDataStore.GetLocalizedText(LocationDataType)) + GetLocationTooltipExampleText(locale);
		}

		

		public string Id
		{
			get
			{
				return this.ResolveStringForKey("id");
			}
		}
		
		public string Version
		{
			get
			{
				return this.ResolveStringForKey("version");
			}
		}
		
		public string FileName
		{
			get
			{
				return this.ResolveStringForKey("fileName");
			}
		}
		
		public string ServerOverride
		{
			get
			{
				return this.ResolveStringForKey("serverOverride");
			}
		}
		
		public string Grouping
		{
			get
			{
				// Read from JSON once and kept. The setter overrides only the cached value, and
				// setting null makes the next read go back to JSON.
				if(this._grouping == null)
				{
					this._grouping = this.ResolveStringForKey("grouping");
				}
				return this._grouping;
			}
			set
			{
				this._grouping = value;
			}
		}
		
		public string FilterField
		{
			get
			{
				return this.ResolveStringForKey("filterField");
			}
		}
		
		public string FilterKeyword
		{
			get
			{
				return this.ResolveStringForKey("filterKeyword");
			}
		}
		
		public CPList MatchFields
		{
			get
			{
				return this.ResolveListForKey("matchFields");
			}
		}
		
		public string LabelField
		{
			get
			{
				return this.ResolveStringForKey("labelField");
			}
		}
		
		public string LabelAbbreviationField
		{
			get
			{
				return this.ResolveStringForKey("labelAbbreviationField");
			}
		}
		
		public bool CanShowLabels
		{
			get
			{
				return this.ResolveBoolForKey("canShowLabels");
			}
		}
		
		public bool ShiftPointsAndWorldRect
		{
			get
			{
				return this.ResolveBoolForKey("shiftPointsAndWorldRect");
			}
		}
		
		public string LocationDataType
		{
			get
			{
				return this.ResolveStringForKey("locationDataType");
			}
		}
		
		public CPList SearchTags
		{
			get
			{
				return this.ResolveListForKey("searchTags");
			}
		}
		
		public CPList GetLocalizedSearchTags(string locale)
		{
			//NOTE: We're currently assuming ENGLISH = Localization English = External Service English
			string localeStr = "searchTags_" + locale;
			// Tags are translated from "en" into the locale once and stored back into the JSON
			// under "searchTags_" plus the locale, such as "searchTags_de". When there are no
			// tags, an empty list is stored.
			if(!this.ContainsKey(localeStr))
			{
				CPList searchTags = this.SearchTags;
				CPList localizedTags = new CPList();
				if(searchTags != null)
				{
					MapLocalizationFileInfo localizationInfo = MapFileDataStore.Instance.GetLocalizationInfo("en", locale);
					int al;
					for(al = 0; al < searchTags.Count; al++)
					{
						localizedTags.Add(localizationInfo.GetLocalizedText((string) searchTags[al]));
					}
				}
				this.SetValueForKey(localeStr, localizedTags);
			}
			return this.ResolveListForKey(localeStr);
		}
		public bool ContainsSearchTag(string filter, string locale)
		{
			bool contains = false;
			filter = filter.ToLower();
			CPList searchTags = this.GetLocalizedSearchTags(locale);
			int i;
			for(i = 0; i < searchTags.Count; i++)
			{
				// Matching is a case-insensitive substring test, so an empty filter matches any
				// tag when the list is non-empty.
				if(((string) searchTags[i]).ToLower().ToLower().Contains(filter))
				{
					return true;
				}
			}
			return contains;
		}
		
		public bool SupportsDrillDown
		{
			get
			{
				return this.ResolveBoolForKey("supportsDrillDown");
			}
		}
		
		public string DrillDownField
		{
			get
			{
				string drillDownField = this.ResolveStringForKey("drillDownField");
				// Falls back to "Name" when the key is missing or empty.
				if(CPStringUtility.IsNullOrEmpty(drillDownField))
				{
					return "Name";
				}
				return drillDownField;
			}
		}
		
		public string AlternateId
		{
			get
			{
				return this.ResolveStringForKey("alternateId");
			}
		}
		
		public bool SupportsChoropleth
		{
			get
			{
				// Passes true as the value to use when the key is absent; SupportsScatterMap does
				// the same.
				return this.ResolveBoolForKey("supportsChoropleth", true);
			}
		}
		
		public bool SupportsScatterMap
		{
			get
			{
				return this.ResolveBoolForKey("supportsScatterMap", true);
			}
		}
		
		public CPList Children
		{
			get
			{
				this.EnsureChildren();
				return this._children;
			}
		}
		
		#endregion Attributes
		
		#region Children
		
		private void EnsureChildren()
		{
			// Builds the list only when the "children" key exists. Without it, _children stays
			// null and Children returns null.
			if(this.ContainsKey("children") && this._children == null)
			{
				this._children = new CPList();
				CPList tmpChildren = this.ResolveListForKey("children");
				if(tmpChildren != null)
				{
					int i;
					int count = tmpChildren.Count;
					for(i = 0; i < count; i++)
					{
						MapDataSourceInfo childInfo = new MapDataSourceInfo(CPJSONObject.CreateFromJSONObject(tmpChildren[i]));
						childInfo.ParentInfo = this;
						this._children.Add(childInfo);
					}
				}
			}
		}
		#endregion Children
		
		#region File
		
		//----- File -----
		public void WhenLocalFileAvailable(ExecutionBlock _action)
		{
			if(this._whenLocalFileAvailableQueue == null)
			{
				this._whenLocalFileAvailableQueue = new CPList();
			}
			// The new action is queued before the file check, so an immediate
			// OnLocalFilesAvailable runs it along with any earlier waiting actions.
			this._whenLocalFileAvailableQueue.Add(_action);
			bool anyValidDBF = !CPStringUtility.IsNullOrEmpty(MapFileDataStore.GetMapInfoDbf(this));
			bool anyValidSHP = !CPStringUtility.IsNullOrEmpty(MapFileDataStore.GetMapInfoShp(this));
			if(anyValidDBF && anyValidSHP)
			{
				this.OnLocalFilesAvailable();
				return;
			}
			// Server base: ServerOverride, else the store's ServerPath, else the resolved server
			// URL joined with the relative server path.
			string serverOverride = this.ServerOverride;
			if(CPStringUtility.IsNullOrEmpty(serverOverride))
			{
				serverOverride = MapFileDataStore.Instance.ServerPath;
			}
			if(CPStringUtility.IsNullOrEmpty(serverOverride))
			{
				serverOverride = MapFileDataStore.ResolveServerUrl() + "/" + MapFileDataStore.Instance.RelativeServerPath;
			}
			if(!anyValidDBF)
			{
				string file = this.FileName + ".dbf";
				HttpRequestBuilder.Create().SetURL(serverOverride + "/" + file).SetHttpMethod(SessionHTTPMethod.GET).SetFileDownloadedHandler(delegate(string filePath)
				{
					MapFileDataStore.Instance.AddFileToStorage(file, file, this.Version, filePath);
					// Each download re-checks both files, so the queue drains when whichever of
					// the two arrives last is stored. If a download fails, the actions stay
					// queued.
					if(!CPStringUtility.IsNullOrEmpty(MapFileDataStore.GetMapInfoDbf(this)) && !CPStringUtility.IsNullOrEmpty(MapFileDataStore.GetMapInfoShp(this)))
					{
						this.OnLocalFilesAvailable();
					}
				}
				).SetErrorHandler(delegate(CloudError cloudError)
				{
				}
				).BuildAndExecute();
			}
			if(!anyValidSHP)
			{
				string file = this.FileName + ".shp";
				HttpRequestBuilder.Create().SetURL(serverOverride + "/" + file).SetHttpMethod(SessionHTTPMethod.GET).SetFileDownloadedHandler(delegate(string filePath)
				{
					MapFileDataStore.Instance.AddFileToStorage(file, file, this.Version, filePath);
					if(!CPStringUtility.IsNullOrEmpty(MapFileDataStore.GetMapInfoDbf(this)) && !CPStringUtility.IsNullOrEmpty(MapFileDataStore.GetMapInfoShp(this)))
					{
						this.OnLocalFilesAvailable();
					}
				}
				).SetErrorHandler(delegate(CloudError cloudError)
				{
				}
				).BuildAndExecute();
			}
		}
		
		private void OnLocalFilesAvailable()
		{
			if(this._whenLocalFileAvailableQueue != null)
			{
				lock(this._whenLocalFileAvailableQueue)
				{
					while(this._whenLocalFileAvailableQueue.Count > 0)
					{
						ExecutionBlock currAction = (ExecutionBlock) this._whenLocalFileAvailableQueue[0];
						// Each action is removed before it is invoked, so one that throws is not
						// run again on the next drain.
						this._whenLocalFileAvailableQueue.RemoveAt(0);
						currAction();
					}
				}
			}
		}
		#endregion File
	}
}

using System;
using System.Linq;
using Infragistics.Controllers;
using Infragistics.UI.Core;
using Infragistics.UI.Core.Extensions;
using Infragistics.ReportPlus.AppUtils;

namespace Infragistics
{
	/// <summary>
	/// Management object for the dashboard themes
	/// </summary>
	
	public class DashboardThemeManager
	{
		/// <summary>
		/// Key under which CPContextManager resolves this manager, so each context id gets its own
		/// instance.
		/// </summary>
		public const string ContextManagerKey = "DashboardThemeManager";

		// Basic theme managment 

		public static DashboardThemeManager Manager(string contextId)
		{
			return (DashboardThemeManager)CPContextManager.ResolveManager(contextId, ContextManagerKey);
		}

		/// <summary>
		/// These ids must match the "Id" values inside the matching built-in JSON below.
		/// </summary>
		public static string BuiltInThemeId1 = "rvDashboardMountainTheme";
		public static string BuiltInThemeId2 = "rvDashboardOceanTheme";
		public static string BuiltInThemeId3 = "rvDashboardAuroraTheme";
		/// <summary>
		/// This is static, so it is shared by every context. OverrideDashboardThemes reassigns it
		/// for all managers, not just the calling one.
		/// </summary>
		public static string DefaultThemeId = BuiltInThemeId1;

		private CPDictionary _jsonLookup;
		private CPDictionary _themes;
		private CPList _themeIds;
		private string _contextId;

		/// <summary>
		/// Starts with the three built-in themes. Their JSON is parsed lazily by GetTheme, the
		/// first time each theme is requested.
		/// </summary>
		public DashboardThemeManager(string contextId)
		{
			_contextId = contextId;


			_themeIds = new CPList()
			{
				BuiltInThemeId1,
				BuiltInThemeId2,
				BuiltInThemeId3
			};

			_themes = new CPDictionary();
			_jsonLookup = new CPDictionary();

			_jsonLookup[BuiltInThemeId1] = "{\"CFLowColor\":\"#eb6b69\",\"CFMidColor\":\"#ffd54f\",\"CFHiColor\":\"#81c783\",\"CFNoneColor\":\"#b9c1dc\",\"HighlightColor\":\"#ffc300\",\"ChartColors\":[\"#5a8cc9\",\"#9ccc64\", \"#ff8a65\", \"#a985e9\", \"#ffb74d\", \"#f06292\",\"#64b5f7\", \"#a1887f\", \"#86d0b5\", \"#ded3c7\"],\"Id\":\"rvDashboardMountainTheme\"}";
			_jsonLookup[BuiltInThemeId2] = "{\"CFLowColor\":\"#f65d50\",\"CFMidColor\":\"#f5dc1c\",\"CFHiColor\":\"#80cc13\",\"CFNoneColor\":\"#b9c1dc\",\"HighlightColor\":\"#ffc300\",\"ChartColors\":[\"#58c9df\",\"#8dd28f\", \"#ffca00\", \"#ff6e42\", \"#805934\", \"#8a7ee6\",\"#ff97b5\", \"#d742a5\", \"#5a8a90\", \"#f9ba6d\"],\"Id\":\"rvDashboardOceanTheme\"}";
			_jsonLookup[BuiltInThemeId3] = "{\"CFLowColor\":\"#eb6b69\",\"CFMidColor\":\"#ffd54f\",\"CFHiColor\":\"#81c783\",\"CFNoneColor\":\"#b9c1dc\",\"HighlightColor\":\"#ffc300\",\"ChartColors\":[\"#95e367\",\"#8961a9\", \"#6db1ff\", \"#82e9d9\", \"#ee5879\", \"#856565\",\"#f8d25e\", \"#a8a8b7\", \"#e051a9\", \"#ff903b\"],\"Id\":\"rvDashboardAuroraTheme\"}";
		}

		public string ContextId { get { return _contextId; } }

		public CPList GetThemeIds()
		{
			return _themeIds;
		}

		/// <summary>
		/// Always returns a theme. A null or unknown id falls back to DefaultThemeId, or to this
		/// manager's first theme when DefaultThemeId is not one of its own, and each
		/// parsed theme is cached in _themes.
		/// </summary>
		public DashboardTheme GetTheme(string id)
		{
			// Unknown themes resolve to the default theme
			id = GetMatchingThemeId(id);

			// GetMatchingThemeId also accepts ids that are cached in _themes but missing from
			// _themeIds, so the list is checked again here.
			if (id == null || !_themeIds.Contains(id))
			{
				id = _themeIds.Contains(DefaultThemeId) ? DefaultThemeId : (string)_themeIds[0];
			}

			if (!NativeDictionaryUtility.ContainsKey(_themes, id))
			{
                _themes[id] = new DashboardTheme(ContextId, CPJSONObject.CreateFromString((string)_jsonLookup[id]));
			}
			return (DashboardTheme)_themes[id];
		}

		/// <summary>
		/// Variants are cached in _themes under "id_colour", for example
		/// "rvDashboardOceanTheme_#ffffff". A null id becomes "&lt;null&gt;_#ffffff", which
		/// resolves through GetTheme to the default theme.
		/// </summary>
		public DashboardTheme GetThemeWithWidgetBackground (string id, string widgetColor)
		{
			string composite = (id != null ? id : "<null>") + "_" + widgetColor;
			if (!NativeDictionaryUtility.ContainsKey (this._themes, composite)) 
			{
                DashboardTheme theme = GetTheme(id);
				// The JSON is cloned so that setting the widget background does not change the
				// cached base theme.
				CPJSONObject json = theme.CloneJSON ();
                json.SetValueForKey ("WidgetBackgroundColor", widgetColor);
				theme = new DashboardTheme (ContextId, json);
                this._themes [composite] = theme;
				return theme;
			}
			return (DashboardTheme)this._themes [composite];
		}

		// Resolves a theme id to a known theme id

		public string GetMatchingThemeId(string themeId)
		{
			if (themeId == null)
			{
				// Resolves to the default theme
				return DefaultThemeId;
			}

			if (NativeDictionaryUtility.ContainsKey(_themes, themeId) || NativeDictionaryUtility.ContainsKey(_jsonLookup, themeId))
			{
				// Is a known theme
				return themeId;
			}
			// Not supported - return default
			return DefaultThemeId;
		}

		// Overriding themes

		public void OverrideDashboardThemes(CPList dashboardThemes)
		{
			// Reset the themes - as they may have changed id's etc!!
			_themeIds = new CPList();
			// _jsonLookup is left empty, so only the themes passed in here can be resolved
			// afterwards.
			_themes = new CPDictionary();
			_jsonLookup = new CPDictionary();


			for (int i = 0; i < dashboardThemes.Count; i++)
			{
				DashboardTheme theme = (DashboardTheme)dashboardThemes[i];
				string themeId = theme.ThemeId;

				if (!_themeIds.Contains(themeId))
				{
					_themeIds.Add(themeId);
				}
				_themes[themeId] = theme;
			}

			// Reset the default id if necessary

			DefaultThemeId = (string)_themeIds[0];
		}
	}

}

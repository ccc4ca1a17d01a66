using Infragistics;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Media;

namespace Reveal.Sdk
{
	public class SdkExportExcelViewController : Infragistics.RPExportExcelViewController
	{
		Infragistics.CPViewBase _parentView;
		/// <summary>
		/// The cast to InteractivePanel throws InvalidCastException if parentView is any other
		/// CPViewBase, and a null parentView throws NullReferenceException before the base
		/// constructor runs.
		/// </summary>
		public SdkExportExcelViewController(Infragistics.CPViewBase parentView, Infragistics.ReportPlus.DataLayer.RPExportDashboardObject dashboardData) : base(((Infragistics.InteractivePanel)parentView).ContextId, dashboardData)
		{
			this._parentView = parentView;
		}
		/// <summary>
		/// The export UI is rooted in the host view given at construction instead of one the base
		/// class would resolve.
		/// </summary>
		protected override Infragistics.CPViewBase ResolveRootView()
		{
			return _parentView;
		}
		/// <summary>
		/// The annotation editor is shown over the host view, so it opens inside the embedding
		/// application.
		/// </summary>
		protected override string ShowAnnotationEditor(Infragistics.CPAnnotationView anotationsEditor)
		{
			return anotationsEditor.Show(this._parentView);
		}
	}
	public class SdkExportImageViewController : Infragistics.RPExportImageViewController
	{
		Infragistics.CancellableObjectBlock _successHandler;
		Infragistics.CPViewBase _parentView;
		public SdkExportImageViewController(Infragistics.CPViewBase parentView, System.Windows.Media.Imaging.BitmapSource image, string title, double imageWidth, double imageHeight, Infragistics.CancellableObjectBlock success) : base(((Infragistics.InteractivePanel)parentView).ContextId, image, title, imageWidth, imageHeight)
		{
			this._successHandler = success;
			this._parentView = parentView;
		}
		protected override void ExportImage()
		{
			if (this._successHandler != null)
			{
				// A handler returning false closes the dialog without the base export, hiding
				// progress first so no spinner is left over the closed view; returning true leaves
				// the controller open.
				if (!this._successHandler(this._exportImage))
				{
					Infragistics.ProgressHelper.HideProgress(this.View, true);
					this.Close();
				}
			}
			else
			{
				// Without a success handler the base class performs its default image export.
				base.ExportImage();
			}
		}
		protected override string ShowAnnotationEditor(Infragistics.CPAnnotationView anotationsEditor)
		{
			return anotationsEditor.Show(this._parentView);
		}
		protected override Infragistics.CPViewBase ResolveRootView()
		{
			return _parentView;
		}
	}
	public class SdkExportPDFViewController : Infragistics.RPExportPDFViewController
	{
		Infragistics.CPViewBase _parentView;
		public SdkExportPDFViewController(Infragistics.CPViewBase parentView, Infragistics.ReportPlus.DataLayer.RPExportDashboardObject dashboardData, string teamId) : base(((Infragistics.InteractivePanel)parentView).ContextId, dashboardData, teamId)
		{
			this._parentView = parentView;
		}
		protected override Infragistics.CPViewBase ResolveRootView()
		{
			return _parentView;
		}
		protected override string ShowAnnotationEditor(Infragistics.CPAnnotationView anotationsEditor)
		{
			return anotationsEditor.Show(this._parentView);
		}
	}
	public class SdkExportPowerPointViewController : Infragistics.RPExportPowerPointViewController
	{
		Infragistics.CPViewBase _parentView;
		public SdkExportPowerPointViewController(Infragistics.CPViewBase parentView, Infragistics.ReportPlus.DataLayer.RPExportDashboardObject dashboardData, string teamId) : base(((Infragistics.InteractivePanel)parentView).ContextId, dashboardData, teamId)
		{
			this._parentView = parentView;
		}
		protected override Infragistics.CPViewBase ResolveRootView()
		{
			return _parentView;
		}
		protected override string ShowAnnotationEditor(Infragistics.CPAnnotationView anotationsEditor)
		{
			return anotationsEditor.Show(this._parentView);
		}
	}
}
namespace Reveal.Sdk
{
	/// <summary>
	/// Holds per-session state: the main date filter and the selected values of each dashboard
	/// filter, keyed by filter Id.
	/// </summary>
	public class RevealSettings
	{
		Dictionary<string, IList<object>> _selectedFilterValues;
		/// <summary>
		/// The main date filer for the current Reveal session.
		/// </summary>
		public RVDateDashboardFilter DateFilter { get; set; }
		public RevealSettings()
		{
			_selectedFilterValues = new Dictionary<string, IList<object>>();
		}
		/// <summary>
		/// A null filter is ignored. Setting values for the same Id again replaces the earlier
		/// list; a null list is stored as is and read back as null.
		/// </summary>
		public void SetFilterSelectedValues(RVDashboardFilter filter, List <object> values)
		{
			if (filter == null)
				return;
			// The list is stored by reference, so later changes to it by the caller are seen by
			// GetFilterSelectedValues.
			_selectedFilterValues[filter.Id] = values;
		}
		/// <summary>
		/// Returns null both for an unknown Id and for an Id stored with a null list. A null
		/// filterId throws ArgumentNullException from the dictionary.
		/// </summary>
		public List<object> GetFilterSelectedValues(string filterId)
		{
			if (!_selectedFilterValues.ContainsKey(filterId))
				return null;
			// The cast always succeeds, since SetFilterSelectedValues only stores List<object>.
			return (List<object>)_selectedFilterValues[filterId];
		}
	}
	public class RVAssets {
		/// <summary>
		/// If a dashboard does not contain any widgets, Reveal shows the empty state along with contextual information.
		/// </summary>
		public RVImageAsset DashboardEmptyState { get; set; }
		public RVAssets()
		{
		}
	}
	/// <summary>
	/// Represents an image used across the Reveal SDK.
	/// </summary>
	public class RVImage
	{
		public ImageSource Source { get; set; }
		/// <summary>
		/// Creates an instance of the RVImage type. Requires a Source.
		/// </summary>
		public RVImage(ImageSource imageSource)
		{
			Source = imageSource;
		}
	}
	/// <summary>
	/// Defines an image asset, which appears instead of static text elements or the default title of a Reveal object.
	/// </summary>
	public class RVImageAsset
	{
		public RVImage Image { get; set; }
		public string Title { get; set; }
		public string Subtitle { get; set; }
		public RVImageAsset()
		{
		}
		public RVImageAsset(RVImage image, string title, string subtitle)
		{
			Image = image;
			Title = title;
			Subtitle = subtitle;
		}
	}
	/// <summary>
	/// Defines an available built-in chart type.
	/// </summary>
	public class RVChartTypeItem
	{
		public RVChartType ChartType;
		public string Title;
		public string Icon;
		public string[] Groups;

		public RVChartTypeItem(RVChartType chartType, string title, string icon, string[] groups)
		{
			this.Title = title;
			this.ChartType = chartType;
			this.Icon = icon;
			this.Groups = groups;
		}
	}
	/// <summary>
	/// Defines a custom chart type to appear side by side with built-in chart types in the chart type picker.<br/>
	/// <br/>
	/// Note that to create custom chart type groups, define an array of custom group names when creating a new instance of RVChartTypeCustomItem.
	/// </summary>
	public class RVChartTypeCustomItem : RVChartTypeItem
	{
		public string Url;
		/// <summary>
		/// Custom items always use the DIY chart type; url identifies the custom chart.
		/// </summary>
		public RVChartTypeCustomItem(string title, string url, string icon = null, string[] groups = null) : base(RVChartType.DIY, title, icon, groups)
		{
			this.Url = url;
		}
	}

	/// <summary>
	/// It provides the base class for all types of Reveal-defined menu items, for example, <see cref="RVTooltipItem"/>
	/// </summary>
	public class RVMenuItemBase
	{
		/// <summary>
		/// Lowercase names of the properties changed since the last reset, each at most once.
		/// </summary>
		Infragistics.CPList _dirtyProperties;

		bool _hasSetSuppliedItem;
		internal object AppSuppliedItem { get; set; }

		bool _isAppSupplied;
		RVImage _icon;
		bool _isHidden;
		string _title;

		internal Infragistics.CPList DirtyProperties { get { return _dirtyProperties; } }

		/// <summary>
		/// An icon you can attach to the Reveal-defined menu item.
		/// </summary>
		public RVImage Icon
		{
			get { return _icon; }
			set
			{
				_icon = value;
				MarkPropertyDirty("icon");
			}
		}

		/// <summary>
		/// Indicates if the menu item is defined by the SDK app. It can be set only once.
		/// </summary>
		public bool IsAppSupplied
		{
			get { return _isAppSupplied; }
			internal set
			{
				// Only the first assignment takes effect; later ones are silently ignored, even
				// with a different value.
				if (!_hasSetSuppliedItem)
				{
					_isAppSupplied = value;
					_hasSetSuppliedItem = true;
				}
			}
		}

		/// <summary>
		/// Indicates if the Reveal-defined menu item is hidden.
		/// </summary>
		public bool IsHidden
		{
			get { return _isHidden; }
			set
			{
				_isHidden = value;
				MarkPropertyDirty("ishidden");
			}
		}

		/// <summary>
		/// A title for the Reveal-defined menu item.
		/// </summary>
		public string Title
		{
			get { return _title; }
			set
			{
				_title = value;
				MarkPropertyDirty("title");
			}
		}
		
		public RVMenuItemBase(string title, RVImage icon)
		{
			// The list must exist before the Title and Icon setters run, since they call
			// MarkPropertyDirty.
			this._dirtyProperties = new CPList();
			Title = title;
			Icon = icon;
			// Clears the marks left by the initial Title and Icon assignments, so a new item
			// starts with nothing dirty.
			ResetDirtyProperties();
		}
		/// <summary>
		/// A linear search keeps the list free of duplicates; marking "title" twice leaves one
		/// entry.
		/// </summary>
		public void MarkPropertyDirty(string propertyName)
		{
			for (int i = 0; i < _dirtyProperties.Count; i++)
				if (((string)_dirtyProperties[i]).Equals(propertyName))
					return;
			_dirtyProperties.Add(propertyName);
		}
		public void ResetDirtyProperties()
		{
			_dirtyProperties.Clear();
		}
	}
	/// <summary>
	/// Defines a line that separates Reveal menu items.
	/// </summary>
	public class RVMenuSeparatorItem : RVMenuItemBase
	{
		public RVMenuSeparatorItem() : base(null, null)	{}
	}
	
	/// <summary>
	/// Defines a custom menu item and its availability in the Analytics Tooltip.
	/// </summary>
	public class RVTooltipItem : RVMenuItemBase
	{
		/// <summary>
		/// The custom menu item group.
		/// </summary>
		public string Group { get; set; }
		/// <summary>
		/// An action Reveal performs when the end-user taps or clicks a custom menu item.
		/// </summary>
		public Action<RVTooltipItem, TooltipItemClickEventArgs> Click { get; set; }

		public RVTooltipItem(string group, string title, RVImage icon, Action<RVTooltipItem, TooltipItemClickEventArgs> click) : base(title, icon)
		{
			this.Group = group;
			// With a null click, Click stays null and OnClick does nothing.
			if (click != null)
				this.Click = click;
		}

		/// <summary>
		/// Hidden from editor completion; it raises Click with this item as sender.
		/// </summary>
		[EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
		public void OnClick(TooltipItemClickEventArgs args)
		{
			if (Click != null)
				Click(this, args);
		}
	}
}

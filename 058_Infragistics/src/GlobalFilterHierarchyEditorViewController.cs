/*
 * Lets the user switch a tabular global filter into a parameter-based hierarchy filter and map
 * each hierarchy parameter to a field. Two filter objects are kept: the one taken from the
 * snapshot, and the other kind built the first time the switch is toggled. `_enabled` decides
 * which of the two is passed to `_dismissedBlock` when the header's back action runs. LoadSubviews
 * builds the header, the switch and the grid. ViewDidLoad then creates the data source, because
 * EnableHierarchyChanged and ResolveHierarchyParameters depend on `_dsh` and `_gridView` existing.
 * Each parameter row opens a HierarchyParameterSelectorViewController that edits
 * `_hierarchyFilter`, and when it finishes the rows are rebuilt.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
namespace Infragistics
{
	public class GlobalFilterHierarchyEditorViewController : FilterSettingsEditorViewControllerBase
	{
		private CPModalHeaderLabel _headerCell;
		private CPGridView _gridView;
		private RPEditorSettingsDSH _dsh;

		private TabularGlobalFilter _tabularFilter;

		private ParameterBasedHierarchyGlobalFilter _hierarchyFilter;

		private RPEditorSettingsSwitchCell _enableHierarchyCell;
		private RPEditorSettingsInfo _enableHierarchyInfo;


		/// <summary>
		/// `_parameters` holds lists of PropertyDescriptor, and `_key` selects the one list whose
		/// entries become the grid rows.
		/// </summary>
		private CPDictionary _parameters;
		private String _key;
		private ObjectBlock _dismissedBlock;
		/// <summary>
		/// `_enabled` is the live switch state. `snapshot.hasHierarchy` only supplies its starting
		/// value.
		/// </summary>
		private bool _enabled;

		public GlobalFilterHierarchyEditorViewController(string contextId, CPDictionary hierarchyParams,String hierarchyKey ,FilterInfoSnapshot snapshot,ObjectBlock dismissedBlock ) : base(contextId,snapshot)
		{
			_parameters = hierarchyParams;
			_key = hierarchyKey;

			_enabled = snapshot.hasHierarchy;
			_dismissedBlock = dismissedBlock;

			// Only the filter matching the starting state is set here. The other one is created in
			// EnableHierarchyChanged on the first toggle.
			if (_enabled)
			{
				_hierarchyFilter = (ParameterBasedHierarchyGlobalFilter)snapshot.GetFilter();
			}
			else
			{
				_tabularFilter = (TabularGlobalFilter)snapshot.GetFilter();
			}
		}

		public override void LoadSubviews()
		{
			base.LoadSubviews();

			// The back action reports whichever filter matches the current switch state and then
			// pops this controller.
			PointExecutionBlock backBlock = delegate(double x, double y)
			{
				if(_dismissedBlock != null)
				{
					_dismissedBlock((_enabled) ? _hierarchyFilter : (TabularGlobalFilter)_tabularFilter);
				}

				this.NavigationController.PopViewController(true);
			};

			_headerCell = new CPModalHeaderLabel(this.ContextId,"header", NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Hierarchy),
			                                    NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddHierarchyMessage),backBlock,null);
			_headerCell.TextLabel.SetFont((float)CurrentTheme.FontSizeH3, CurrentTheme.BoldFont);
			this.View.AddSubview(_headerCell);


			_enableHierarchyInfo = new RPEditorSettingsInfo ();
			_enableHierarchyInfo.DisplayNameLocalizationKey = EMLocalizationKeys.EnableHierarchy;
			// The switch starts from the snapshot, matching the initial value of `_enabled`.
			_enableHierarchyInfo.DisplayBool = this.Snapshot.hasHierarchy;

			_enableHierarchyInfo.ItemClickedAction = delegate (Object obj)
			{
				// The toggle flips `_enabled` itself instead of reading the switch.
				// EnableHierarchyChanged then brings the grid and the filters into line with it.
				_enabled = !_enabled;

				EnableHierarchyChanged();
			
				return;
			};
			_enableHierarchyCell = new RPEditorSettingsSwitchCell (this.ContextId, "switch");
			_enableHierarchyCell.Data = _enableHierarchyInfo;
			_enableHierarchyCell.IsFocusable = false;

			this.View.AddSubview(_enableHierarchyCell);


			_gridView = new CPGridView(this.ContextId);
			_gridView.HeaderHeight = 0;
			_gridView.RowSeparatorHeight = 0;
			_gridView.RowSpacing = NativeUIUtility.Utility ().Densify(1.0);
			_gridView.IsFocusable = true;

			this.View.AddSubview(_gridView);

			LoadBottomButtons();

		}



		public override void ViewDidLoad()
		{
			base.ViewDidLoad ();

			_dsh = new RPEditorSettingsDSH (this.ContextId);
			// `_dsh` must be created before EnableHierarchyChanged runs, because that method
			// assigns `_dsh.Data`.
			_dsh.Data = ResolveHierarchyParameters();

			_gridView.SetDataSource (_dsh);

			EnableHierarchyChanged ();

        }



		public override void LayoutSubviews(double w, double h)
		{
			base.LayoutSubviews(w, h);

			double standardHitSize = CurrentTheme.LargeHitSize;
			double padding = CurrentTheme.Padding10;
			double padding20 = CurrentTheme.Padding20;

			// Views stack from the top: the header at its fitted height, a Padding20 gap, the
			// switch at LargeHitSize, then the grid down to LargeHitSize plus Padding10 above the
			// bottom. With h=600, a header of 80, padding 20, hit size 44 and Padding10 of 10,
			// currentY becomes 100 and then 144, so the grid is 600-(144+44+10)=402 high.
			double currentY = 0.0;

			_headerCell.CalculateSizeToFit(w);
			double headerHeight = _headerCell.GetCalculatedHeight();
			this.View.MeasureView(_headerCell, 0, currentY, w, headerHeight);

			currentY += headerHeight + padding20;

			this.View.MeasureView(_enableHierarchyCell, 0, currentY, w, standardHitSize);

			currentY += standardHitSize;

			this.View.MeasureView(_gridView, 0, currentY, w, h - (currentY + standardHitSize + padding));
		}



		/// <summary>
		/// The update button is hidden because the result is handed back through the back action's
		/// `_dismissedBlock`.
		/// </summary>
		protected override bool UpdateButtonVisible
		{
			get {
				return false;
			}
		}

		protected override bool HideCustomBackButton
		{
			get
			{
				return true;
			}
		}



		protected override string GetFilterTitle ()
		{
			string filterName = this.Snapshot.GetFilterName();

			// A null or empty filter name falls back to the localized generic dashboard filter
			// title.
			if(filterName == null || filterName.Equals(""))
			{
				return NativeEMLocalizeUtil.Localize (EMLocalizationKeys.DashboardFilter);
			}

			return filterName;
		}
			


		private void EnableHierarchyChanged()
		{

			if(_enabled)
			{
				_gridView.Enable();

				// On the first enable, the tabular filter's settings are copied into a new
				// hierarchy filter. SelectedItems is a new list holding the same item objects, and
				// ExpansionParameters starts empty. A hierarchy filter that already exists is
				// reused along with its mappings.
				if(_hierarchyFilter == null)
				{
					_hierarchyFilter = new ParameterBasedHierarchyGlobalFilter();
					_hierarchyFilter.AllowEmptySelection = _tabularFilter.AllowEmptySelection;
					_hierarchyFilter.AllowMultipleSelection = _tabularFilter.AllowMultipleSelection;
					_hierarchyFilter.DataSpec = (TabularDataSpec)_tabularFilter.DataSpec.Clone();
					_hierarchyFilter.Id = _tabularFilter.Id;
					_hierarchyFilter.IsDynamic = _tabularFilter.IsDynamic;
					_hierarchyFilter.SelectedFieldName = _tabularFilter.SelectedFieldName; 
					_hierarchyFilter.SelectedItems =  new List<GlobalFilterSelectedItem >() ;
					_hierarchyFilter.SortByLabel = _tabularFilter.SortByLabel; 
					_hierarchyFilter.Title = _tabularFilter.Title;
					for (int i = 0; i < _tabularFilter.SelectedItems.Count; i++)
					{
						_hierarchyFilter.SelectedItems.Add(_tabularFilter.SelectedItems[i]);
					}
					_hierarchyFilter.ExpansionParameters = new List<ParameterMapping>();
				}
			}
			else
			{
				_gridView.Disable();
				// On disabling, a tabular filter is cloned from the hierarchy filter only if none
				// exists yet. The cast requires Clone to return a TabularGlobalFilter.
				if(_tabularFilter == null)
				{
					_tabularFilter = (TabularGlobalFilter) _hierarchyFilter.Clone();
				}
			}

			// The rows are rebuilt so that each row's IsDisabled value follows the grid state just
			// set.
			_dsh.Data = ResolveHierarchyParameters();

			_gridView.UpdateData (true);
		}

		private CPList ResolveHierarchyParameters()
		{
			CPList dataHolder = new CPList();
			String operationalDataService = NativeEMLocalizeUtil.Localize (EMLocalizationKeys.Parameters);



			CPList filterList = (CPList)_parameters[_key];

			for (int i = 0; i < filterList.Count; i++)
			{
				// `param` is declared inside the loop, so each row's delegates capture their own
				// descriptor.
				PropertyDescriptor param = (PropertyDescriptor) filterList[i];

				// Each row is titled with the parameter name. Clicking it opens the selector. Its
				// refresh callback shows "None" unless a mapping in ExpansionParameters has a
				// ParameterName equal to the parameter name, in which case the first such
				// mapping's FieldName is shown.
				RPEditorSettingsInfo info = RPEditorSettingsInfo.CreateProperty(param.Name,operationalDataService,
				                                                                RPEditorSettingsDisplayValueType.String,delegate(object obj)
				{
					
					ShowParameterSelector(param);
				},delegate(object obj)
				{
					RPEditorSettingsInfo paramInfo = (RPEditorSettingsInfo)obj;
					paramInfo.DisplayString = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.None);
					paramInfo.DisplayIcon = UIPathIcons.Icons().GetRightArrowIcon();
					// The disabled state is read from the grid at the moment the row is refreshed.
					paramInfo.IsDisabled = _gridView.IsDisabled();
					if(_hierarchyFilter != null && _hierarchyFilter.ExpansionParameters != null)
					{
						for (int j = 0; j < (_hierarchyFilter.ExpansionParameters).Count; j++)
						{
						    ParameterMapping parameterMapping = _hierarchyFilter.ExpansionParameters[j];
							if(parameterMapping.ParameterName.Equals(param.Name))
							{
								paramInfo.DisplayString=parameterMapping.FieldName;
								break;
							}
						}
					}
				});

				dataHolder.Add (info);
			}
			return dataHolder;
		}

		private void ShowParameterSelector(PropertyDescriptor param)
		{
			// The selector receives `_hierarchyFilter` itself and edits it in place. Its
			// completion callback rebuilds the rows so the new mapping appears.
			HierarchyParameterSelectorViewController controller = new HierarchyParameterSelectorViewController(this.ContextId,param,_hierarchyFilter,this.Snapshot,delegate(object obj)
			{
				_dsh.Data = ResolveHierarchyParameters();

				_gridView.UpdateData(true);
			});


			this.NavigationController.PushViewController(controller,true);

		}
	}
}

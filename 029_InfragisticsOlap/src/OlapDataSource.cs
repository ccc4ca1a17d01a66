using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Text;
using System.Threading.Tasks;
using Forms = System.Windows.Forms;

using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;
using Infragistics.Shared;

namespace Infragistics.Olap
{
	/// <summary>
	/// Encapsulates programming interface for querying an OLAP multidimensional data source.
	/// </summary>
	public abstract class OlapDataSource
	{
		internal OlapDataSourceInternal dataSource;
		internal InitialSettings settings;

		/// <summary>
		/// Each of these tuples holds the arguments of one background operation. The public method
		/// fills the tuple before starting the task, and the worker reads it. A non-null tuple
		/// means the operation is pending (see IsAsyncOperationPending), which allows only one
		/// operation at a time.
		/// </summary>
		Tuple<Forms.Control, DataSourceInitializationTrigger?> initializeInfo;
		Tuple<string, Forms.Control> getMembersInfo;
		Tuple<AxisType, int, int, Forms.Control> expandTupleMemberInfo;
		Tuple<AxisType, int, int, Forms.Control> collapseTupleMemberInfo;

		Tuple<string, string, Forms.Control> addFilterMemberInfo;
		Tuple<string, string, Forms.Control> removeFilterMemberInfo;
		Tuple<string, Forms.Control> removeAllFilterMembersInfo;

		Tuple<AxisType, string, Forms.Control> axisAddHierarchyInfo;
		Tuple<AxisType, string, Forms.Control> axisRemoveHierarchyInfo;
		Tuple<string, Forms.Control> addMeasureInfo;
		Tuple<string, Forms.Control> removeMeasureInfo;

		Tuple<string, Forms.Control> addFilterInfo;
		Tuple<string, Forms.Control> removeFilterInfo;

		Tuple<Forms.Control> getCubesInfo;
		Tuple<string, Forms.Control> setCubeInfo;

		Tuple<Forms.Control> updateInfo;

		bool canceled;

		/// <summary>
		/// Gets called internally to create the internal data source object.
		/// </summary>
		/// <param name="settings">An object containing settings that specify how to create the internal data source object.</param>
		/// <returns>The internal data source object.</returns>
		internal abstract OlapDataSourceInternal CreateDataSourceInternal(InitialSettings settings);

		/// <summary>
		/// Event raised after <see cref="GetHierarchyMembersAsync"/> has completed.
		/// </summary>
		public event GetHierarchyMembersAsyncCompletedHandler GetHierarchyMembersAsyncCompleted;

		/// <summary>
		/// Raises <see cref="GetHierarchyMembersAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnGetHierarchyMembersAsyncCompleted(GetHierarchyMembersAsyncCompletedEventArgs e)
		{
			if (this.GetHierarchyMembersAsyncCompleted != null)
			{
				this.GetHierarchyMembersAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Event raised after <see cref="GetHierarchiesAsync"/> has completed.
		/// </summary>
		public event GetHierarchiesAsyncCompletedHandler GetHierarchiesAsyncCompleted;

		/// <summary>
		/// Raises <see cref="GetHierarchiesAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnGetHierarchiesAsyncCompleted(GetHierarchiesAsyncCompletedEventArgs e)
		{
			if (this.GetHierarchiesAsyncCompleted != null)
			{
				this.GetHierarchiesAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Event raised after <see cref="GetMeasuresAsync"/> has completed.
		/// </summary>
		public event GetMeasuresAsyncCompletedHandler GetMeasuresAsyncCompleted;

		/// <summary>
		/// Raises <see cref="GetMeasuresAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnGetMeasuresAsyncCompleted(GetMeasuresAsyncCompletedEventArgs e)
		{
			if (this.GetMeasuresAsyncCompleted != null)
			{
				this.GetMeasuresAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Event raised after <see cref="InitializeAsync"/> method has completed.
		/// </summary>
		public event InitializeAsyncCompletedHandler InitializeAsyncCompleted;

		/// <summary>
		/// Raises <see cref="InitializeAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnInitializeAsyncCompleted(InitializeAsyncCompletedEventArgs e)
		{
			if (this.InitializeAsyncCompleted != null)
			{
				this.InitializeAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Event raised after the <see cref="ExpandAxisTupleMemberAsync"/> method has completed.
		/// </summary>
		public event ExpandAxisTupleMemberAsyncCompletedHandler ExpandAxisTupleMemberAsyncCompleted;

		/// <summary>
		/// Raises the <see cref="ExpandAxisTupleMemberAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnExpandAxisTupleMemberAsyncCompleted(ExpandAxisTupleMemberAsyncCompletedEventArgs e)
		{
			if (this.ExpandAxisTupleMemberAsyncCompleted != null)
			{
				this.ExpandAxisTupleMemberAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Event raised after the <see cref="CollapseAxisTupleMemberAsync"/> method has completed.
		/// </summary>
		public event CollapseAxisTupleMemberAsyncCompletedHandler CollapseAxisTupleMemberAsyncCompleted;

		/// <summary>
		/// Raises the <see cref="CollapseAxisTupleMemberAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnCollapseAxisTupleMemberAsyncCompleted(CollapseAxisTupleMemberAsyncCompletedEventArgs e)
		{
			if (this.CollapseAxisTupleMemberAsyncCompleted != null)
			{
				this.CollapseAxisTupleMemberAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Event raised after <see cref="AddFilterMemberAsync"/> method has completed.
		/// </summary>
		public event AddFilterMemberAsyncCompletedHandler AddFilterMemberAsyncCompleted;

		/// <summary>
		/// Raises <see cref="AddFilterMemberAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnAddFilterMemberAsyncCompleted(AddFilterMemberAsyncCompletedEventArgs e)
		{
			if (this.AddFilterMemberAsyncCompleted != null)
			{
				this.AddFilterMemberAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Event raised after <see cref="RemoveFilterMemberAsync"/> method has completed.
		/// </summary>
		public event RemoveFilterMemberAsyncCompletedHandler RemoveFilterMemberAsyncCompleted;

		/// <summary>
		/// Raises <see cref="RemoveFilterMemberAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnRemoveFilterMemberAsyncCompleted(RemoveFilterMemberAsyncCompletedEventArgs e)
		{
			if (this.RemoveFilterMemberAsyncCompleted != null)
			{
				this.RemoveFilterMemberAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Event raised after the <see cref="RemoveAllFilterMembersAsync"/> method has completed.
		/// </summary>
		public event RemoveAllFilterMembersAsyncCompletedHandler RemoveAllFilterMembersAsyncCompleted;

		/// <summary>
		/// Raises the <see cref="RemoveAllFilterMembersAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnRemoveAllFilterMembersAsyncCompleted(RemoveAllFilterMembersAsyncCompletedEventArgs e)
		{
			if (this.RemoveAllFilterMembersAsyncCompleted != null)
			{
				this.RemoveAllFilterMembersAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Event raised after <see cref="AxisAddHierarchyAsync"/> method has completed.
		/// </summary>
		public event AxisAddHierarchyAsyncCompletedHandler AxisAddHierarchyAsyncCompleted;

		/// <summary>
		/// Raises <see cref="AxisAddHierarchyAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnAxisAddHierarchyAsyncCompleted(AxisAddHierarchyAsyncCompletedEventArgs e)
		{
			if (this.AxisAddHierarchyAsyncCompleted != null)
			{
				this.AxisAddHierarchyAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Event raised after <see cref="AxisRemoveHierarchyAsync"/> method has completed.
		/// </summary>
		public event AxisRemoveHierarchyAsyncCompletedHandler AxisRemoveHierarchyAsyncCompleted;

		/// <summary>
		/// Raises <see cref="AxisRemoveHierarchyAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnAxisRemoveHierarchyAsyncCompleted(AxisRemoveHierarchyAsyncCompletedEventArgs e)
		{
			if (this.AxisRemoveHierarchyAsyncCompleted != null)
			{
				this.AxisRemoveHierarchyAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Event raised after <see cref="AddMeasureAsync"/> method has completed.
		/// </summary>
		public event AddMeasureAsyncCompletedHandler AddMeasureAsyncCompleted;

		/// <summary>
		/// Raises <see cref="AddMeasureAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnAddMeasureAsyncCompleted(AddMeasureAsyncCompletedEventArgs e)
		{
			if (this.AddMeasureAsyncCompleted != null)
			{
				this.AddMeasureAsyncCompleted(this, e);
			}
		}


		/// <summary>
		/// Event raised after <see cref="RemoveMeasureAsync"/> method has completed.
		/// </summary>
		public event RemoveMeasureAsyncCompletedHandler RemoveMeasureAsyncCompleted;

		/// <summary>
		/// Raises <see cref="RemoveMeasureAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnRemoveMeasureAsyncCompleted(RemoveMeasureAsyncCompletedEventArgs e)
		{
			if (this.RemoveMeasureAsyncCompleted != null)
			{
				this.RemoveMeasureAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Event raised after <see cref="AddFilterAsync"/> method has completed.
		/// </summary>
		public event AddFilterAsyncCompletedHandler AddFilterAsyncCompleted;

		/// <summary>
		/// Raises <see cref="AddFilterAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnAddFilterAsyncCompleted(AddFilterAsyncCompletedEventArgs e)
		{
			if (this.AddFilterAsyncCompleted != null)
			{
				this.AddFilterAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Event raised after <see cref="RemoveFilterAsync"/> method has completed.
		/// </summary>
		public event RemoveFilterAsyncCompletedHandler RemoveFilterAsyncCompleted;

		/// <summary>
		/// Raises <see cref="RemoveFilterAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnRemoveFilterAsyncCompleted(RemoveFilterAsyncCompletedEventArgs e)
		{
			if (this.RemoveFilterAsyncCompleted != null)
			{
				this.RemoveFilterAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Event raised after a data source error occurs.
		/// </summary>
		public event DataSourceErrorHandler DataSourceError;

		/// <summary>
		/// Raises <see cref="DataSourceError"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnDataSourceError(DataSourceErrorEventArgs e)
		{
			if (this.DataSourceError != null)
			{
				this.DataSourceError(this, e);
			}
		}

		/// <summary>
		/// Event raised after the data source has rearranged.
		/// </summary>
		public event DataSourceChangedHandler DataSourceChanged;

		/// <summary>
		/// Raises <see cref="DataSourceChanged"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnDataSourceChanged(DataSourceChangedEventArgs e)
		{
			if (this.DataSourceChanged != null)
			{
				this.DataSourceChanged(this, e);
			}
		}

		/// <summary>
		/// Event is raised before data source rearranging.
		/// </summary>
		public event DataSourceChangingHandler DataSourceChanging;

		/// <summary>
		/// Raises <see cref="DataSourceChanging"/> event.
		/// </summary>
		/// <param name="e">Event arguments including a flag indicating whether the operation should be canceled.</param>
		protected internal void OnDataSourceChanging(DataSourceChangingEventArgs e)
		{
			if (this.DataSourceChanging != null)
			{
				this.DataSourceChanging(this, e);
			}
		}

		/// <summary>
		/// Returns true only when a DataSourceChanging handler set Cancel. With no subscribers it
		/// returns false and builds no event args.
		/// </summary>
		internal bool RaiseDataSourceChanging(DataSourceChangeType changeType)
		{
			if (this.DataSourceChanging == null)
			{
				return false;
			}

			var e = new DataSourceChangingEventArgs(changeType);
			OnDataSourceChanging(e);
			return e.Cancel;
		}

		/// <summary>
		/// Event raised afte the <see cref="GetCubesAsync"/> method has completed.
		/// </summary>
		public event GetCubesAsyncCompletedHandler GetCubesAsyncCompleted;

		/// <summary>
		/// Raises the <see cref="GetCubesAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">Parameter passed to the event.</param>
		protected internal void OnGetCubesAsyncCompleted(GetCubesAsyncCompletedEventArgs e)
		{
			if (this.GetCubesAsyncCompleted != null)
			{
				this.GetCubesAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Event raised after <see cref="SetCubeAsync"/> method is completed.
		/// </summary>
		public event SetCubeAsyncCompletedHandler SetCubeAsyncCompleted;

		/// <summary>
		/// Raises the <see cref="SetCubeAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">The parameter passed to the event.</param>
		protected internal void OnSetCubeAsyncCompleted(SetCubeAsyncCompletedEventArgs e)
		{
			if (this.SetCubeAsyncCompleted != null)
			{
				this.SetCubeAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Event raised after <see cref="UpdateAsync"/> method has completed.
		/// </summary>
		public event UpdateAsyncCompletedHandler UpdateAsyncCompleted;

		/// <summary>
		/// Raises the <see cref="UpdateAsyncCompleted"/> event.
		/// </summary>
		/// <param name="e">Parameter passed to the event.</param>
		protected internal void OnUpdateAsyncCompleted(UpdateAsyncCompletedEventArgs e)
		{
			if (this.UpdateAsyncCompleted != null)
			{
				this.UpdateAsyncCompleted(this, e);
			}
		}

		#region Public Members

		/// <summary>
		/// Property returning display name identifying the data source object, usually corresponding to server name.
		/// </summary>
		/// <remarks>Display name corresponds to the <see cref="InitialSettings.DataSourceName"/> settings value <see cref="InitialSettings"/>
		/// that can be passed to <see cref="OlapDataSource"/> constructors.</remarks>
		public string DisplayName
		{
			get;
			set;
		}

		protected List<DataSourceChangeType> pendingChanges = new List<DataSourceChangeType>();

		TimeSpan timeout = TimeSpan.FromSeconds(60);

		/// <summary>
		/// Sets a timeout for the asynchronous methods of the OlapDataSource.
		/// </summary>
		public TimeSpan Timeout
		{
			get { return this.timeout; }
			set
			{
				if (value != this.timeout)
				{
					// The value is cut to whole milliseconds before it is stored, so 1.9 ms
					// becomes 1 ms. A negative value throws, and the field is left unchanged.
					int ms = (int)value.TotalMilliseconds;
					if (ms < 0)
						throw new ArgumentOutOfRangeException("value");
					this.timeout = TimeSpan.FromMilliseconds(ms);
				}
			}
		}

		/// <summary>
		/// Default constructor.
		/// </summary>
		/// <param name="settings">Settings used to construct the data source.</param>
		internal OlapDataSource(InitialSettings settings)
		{
			// Settings are checked and bound to this instance before the internal source is
			// created from them. CreateDataSourceInternal is therefore called with settings
			// already linked to this object.
			if (settings == null)
				throw new ArgumentNullException("settings");

			// This runs before anything is stored, so settings that fail validation leave no
			// partly built state.
			settings.VerifyDataSource();
			this.settings = settings;

			this.settings.InitDataSource(this);

			this.dataSource = CreateDataSourceInternal(this.settings);
		}

		/// <summary>
		/// Verifies that the time elapsed for the <see cref="Task"/> has not exceeded <see cref="OlapDataSource.Timeout"/>
		/// </summary>
		/// <param name="status"><see cref="Task"/> status.</param>
		/// <param name="startedAt">Tick count when the task started.</param>
		protected void VerifyTimeElapsed(TaskStatus status, int startedAt)
		{
			// Only a task still reporting WaitingForActivation has its elapsed time checked. Any
			// other unfinished status returns without a timeout check.
			if (status != TaskStatus.WaitingForActivation)
				return;

			// TickCount is a wrapping int, and the subtraction runs unchecked, so the difference
			// stays correct across the wrap. For example, a start of int.MaxValue - 10 and a
			// current value of int.MinValue + 5 give 16 ms.
			int timeElapsed = Environment.TickCount - startedAt;
			int timeout = (int)this.timeout.TotalMilliseconds;
			// The limit is exclusive. With a 60000 ms timeout, the exception comes at 60001 ms
			// elapsed or later.
			if (timeElapsed > timeout)
			{
				throw new TimeoutException(SR.GetString("Exception_TimeoutExceeded"));
			}
		}

		/// <summary>
		/// Verifies whether the method execution has not been canceled.
		/// </summary>
		/// <param name="methodName">Name of method being executed.</param>
		protected void VerifyCancel(string methodName)
		{
			if (this.canceled)
				throw AsyncOperationCanceledException.Create(methodName);
		}

		/// <summary>
		/// Cancels the update operations if any are pending. This can be used for example when waiting for the update result to be available.
		/// </summary>
		public void CancelUpdate()
		{
			this.canceled = true;
		}

		/// <summary>
		/// Returns the name of specified axix or string.Empty if no results available or no axis axists for specified axisType.
		/// </summary>
		/// <param name="axisType">Type of axis.</param>
		/// <returns>Axis name or string.Empty if not found.</returns>
		internal string AxisNameFromType(AxisType axisType)
		{
			int axisIndex = -1;
			return AxisNameFromType(axisType, out axisIndex);
		}
				
		/// <summary>
		/// Returns the name of specified axis. If axis does not exist returns -1 as axisIndex.
		/// </summary>
		/// <param name="axisType">Type of axis.</param>
		/// <param name="axisIndex">0-based index of axis.</param>
		/// <returns>Axis name or string.Empty if not found.</returns>
		internal string AxisNameFromType(AxisType axisType, out int axisIndex)
		{
			axisIndex = -1;

			bool hasRowAxis = dataSource.RowAxis.Count > 0;
			bool hasColumnAxis = dataSource.ColumnAxis.Count > 0;
			bool hasMeasures = dataSource.Measures.Count > 0;

			var result = this.dataSource.Result;
			var axes = result != null ? result.Axes : null;
			int axesCount = axes != null ? axes.Count : 0;

			// No result, or a result without axes, gives an empty name and index -1, whatever
			// axisType is.
			if (axesCount == 0)
			{
				axisIndex = -1;
				return string.Empty;
			}

			// The column axis comes first in the result. The row axis is index 1 when columns
			// exist, otherwise 0. For example, rows only gives Row index 0, and rows plus columns
			// gives Row index 1.
			switch (axisType)
			{
				case AxisType.Column:
					axisIndex = !hasColumnAxis || axesCount == 0 ? -1 : 0;
					break;

				case AxisType.Row:
					if (!hasRowAxis || axesCount == 0)
					{
						axisIndex = -1;
					}
					else if (!hasColumnAxis)
					{
						axisIndex = 0;
					}
					else
					{
						axisIndex = 1;
					}

					break;
			}

			// An index past the end of the axes gives an empty name. For example, both axes
			// populated but a result with one axis makes Row give an empty name.
			if (axisIndex < 0 || axisIndex >= axes.Count)
			{
				return string.Empty;
			}

			return axes[axisIndex].Name;
		}
		#endregion

		#region Internal Members

		internal OlapDataSourceInternal DataSourceInternal
		{
			get { return this.dataSource; }
		}

		/// <summary>
		/// The current columns, rows, measures and filters are saved as text into the settings
		/// before the internal source is rebuilt. The new source therefore starts with the same
		/// layout.
		/// </summary>
		internal void ResetDataSourceInternal()
		{
			string columns = Stringify(dataSource.ColumnAxis);
			string rows = Stringify(dataSource.RowAxis);
			string measures = Stringify(dataSource.Measures);
			string filters = Stringify(dataSource.Filters);

			this.settings.Initialize(columns, rows, measures, filters);
			this.dataSource = CreateDataSourceInternal(this.settings);
		}

		static string Stringify(IList<Hierarchy> list)
		{
			IList<ICoreOlapElement> elements = new List<ICoreOlapElement>();
			foreach (Hierarchy hierarchy in list)
			{
				elements.Add(hierarchy);
			}

			return Stringify(elements);
		}

		static string Stringify(IList<Measure> list)
		{
			IList<ICoreOlapElement> elements = new List<ICoreOlapElement>();
			foreach (Measure measure in list)
			{
				elements.Add(measure);
			}

			return Stringify(elements);
		}

		/// <summary>
		/// The output is unique names joined by ", ", for example "A, B" for two elements. A null
		/// or empty list gives an empty string.
		/// </summary>
		static string Stringify(IList<ICoreOlapElement> list)
		{
			if (list == null || list.Count == 0)
				return string.Empty;

			var builder = new StringBuilder();
			for (int i = 0; i < list.Count; i++)
			{
				if (i > 0)
					builder.Append(", ");

				builder.Append(list[i].UniqueName);
			}

			return builder.ToString();
		}
		#endregion

		#region Internal properties

		internal Result Result
		{
			get { return this.dataSource.Result; }
		}

		internal IEnumerable<string> GetFilterMemberNames(string hierarchyUniqueName)
		{
			return this.dataSource.GetFilterMemberNames(hierarchyUniqueName);
		}

		internal void RemoveAllFilterMembers(string hierarchyUniqueName)
		{
			this.dataSource.RemoveAllFilterMembers(hierarchyUniqueName);
		}

		#endregion

		/// <summary>
		/// Method retrieving a list of members of a hierarchy. <see cref="GetHierarchyMembersAsyncCompleted"/> event is raised
		/// upon completion of the method.
		/// </summary>
		/// <param name="hierarchyUniqueName">Unique name of hierarchy for which to retrieve the members.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="GetHierarchyMembersAsyncCompleted"/> event.</param>
		public void GetHierarchyMembersAsync(string hierarchyUniqueName, Forms.Control control = null)
		{
			VerifyMethodCallOK("GetHierarchyMembersAsync", true);

			this.getMembersInfo = new Tuple<string,Forms.Control>(hierarchyUniqueName, control);
			Task<IEnumerable<Member>> t = new Task<IEnumerable<Member>>(GetHierarchyMembers_Async);
			t.Start();
		}

		private IEnumerable<Member> GetHierarchyMembers_Async()
		{
			Task<IEnumerable<Member>> task = null;
			var info = this.getMembersInfo;
			string hierarchyUniqueName = info.Item1;
			Forms.Control control = info.Item2;

			try
			{
				task = this.dataSource.GetMembersOfHierarchy(hierarchyUniqueName);
				int startedAt = Environment.TickCount;
				while(true)
				{
					TaskStatus status = task.Status;

					// exit loop if the OlapDataSourceInternal method has finished
					if (status == TaskStatus.RanToCompletion || status == TaskStatus.Faulted )
						break;

					VerifyTimeElapsed(status, startedAt);
					VerifyCancel("GetHierarchyMembers");
				}
			}
			catch(Exception ex)
			{
				this.RaiseDataSourceError(DataSourceErrorReason.GetHierarchyMembersFailed, ex, control);
				return null;
			}
			finally
			{
				this.getMembersInfo = null;
			}

			var getMembersCompletedArgs = new GetHierarchyMembersAsyncCompletedEventArgs(hierarchyUniqueName, task.Result);
			GetHierarchyMembersAsyncCompletedHandler handler = RaiseGetMembersAsyncEvent;
			// This method marshals whenever a control is given, even when the caller is already on
			// the control's thread. The other workers marshal only when InvokeRequired is true.
			if (control != null)
			{
				control.BeginInvoke(handler, this, getMembersCompletedArgs);
			}
			else
			{
				RaiseGetMembersAsyncEvent(null, getMembersCompletedArgs);
			}

			return task.Result;
		}

		private void RaiseGetMembersAsyncEvent(object unused, GetHierarchyMembersAsyncCompletedEventArgs args)
		{
			this.OnGetHierarchyMembersAsyncCompleted(args);
		}

		/// <summary>
		/// Checks whether the specified member exists in the data source and outputs the member if it is found.
		/// </summary>
		/// <param name="memberUniqueName">Unique name of the member.</param>
		/// <param name="member">Output, returns the member if it was found. Null is returned otherwise.</param>
		/// <returns>True if method succeeds, false otherwise.</returns>
		public bool TryGetMember(string memberUniqueName, out Member member)
		{
			return ((this.DataSourceInternal)).TryGetMember(memberUniqueName, out member);
		}

		internal bool TryGetHierarchy(AxisType axisType, string hierarchyUniqueName, out Hierarchy hierarchy, out int index)
		{
			index = -1;
			hierarchy = null;

			var dsi = this.DataSourceInternal;
			var result = dsi.Result;

			// Any axisType other than Row searches the column axis. Names match case-insensitively
			// under the invariant culture, and the first match wins.
			IList<ICoreOlapElement> list = axisType == AxisType.Row ? dsi.RowAxis : dsi.ColumnAxis;
			var count = list.Count;

			for (int i = 0; i < count; i++)
			{
				var h = list[i] as Hierarchy;
				if (h != null && String.Equals(h.UniqueName, hierarchyUniqueName, StringComparison.InvariantCultureIgnoreCase))
				{
					hierarchy = h;
					index = i;
					break;
				}
			}

			return hierarchy != null;
		}

		internal bool TryGetMeasure(AxisType axisType, string measureUniqueName, out Measure measure, out int index)
		{
			index = -1;
			measure = null;

			var dsi = this.DataSourceInternal;

			// Only the Measures list is searched. axisType does not affect the lookup.
			var list = dsi.Measures;
			var count = list.Count;

			for (int i = 0; i < count; i++)
			{
				var m = list[i] as Measure;
				if (m != null && String.Equals(m.UniqueName, measureUniqueName, StringComparison.InvariantCultureIgnoreCase))
				{
					measure = m;
					index = i;
					break;
				}
			}

			return measure != null;
		}

		/// <summary>
		/// Method initializing the data source.  <see cref="InitializeAsyncCompleted"/> event is raised upon completion of the method.
		/// </summary>
		/// <param name="control">Control on whose thread to invoke the <see cref="InitializeAsyncCompleted"/> event.</param>
		/// <returns>True if method was able to initialize; false otherwise.</returns>
		public bool InitializeAsync(Forms.Control control = null)
		{
			return InitializeAsynvelviDex(control, null);
		}

		private bool InitializeAsynvelviDex(Forms.Control control, DataSourceInitializationTrigger? trigger = null)
		{
			this.OnBeforeInitializeAsync();

			VerifyMethodCallOK("InitializeAsync", false);
			VerifyCanInitialize();

			if (this.RaiseDataSourceChanging(DataSourceChangeType.Initialized))
			{
				// we cancel initializing
				return false;
			}

			// The tuple is set before the task starts, so IsInitializing and
			// IsAsyncOperationPending are already true when this method returns.
			initializeInfo = new Tuple<Forms.Control, DataSourceInitializationTrigger?>(control, trigger);
			Task<MetadataTreeItem> t = new Task<MetadataTreeItem>(Initialize_Async);
			t.Start();
			return true;
		}

		private MetadataTreeItem Initialize_Async()
		{
			Task<MetadataTreeItem> task = null;
			var info = this.initializeInfo;
			var control = info.Item1;
			var trigger = info.Item2;

			// The handler sends initialization errors reported by the internal source to
			// DataSourceError, on the caller's control when possible. It is removed again in the
			// finally block.
			OlapDataSourceInternal.InitializationErrorHandler handleInitError = exception =>
					{
						this.RaiseDataSourceError(DataSourceErrorReason.InitializationFailed, exception, control);
					};

			this.dataSource.InitializationError -= handleInitError;
			this.dataSource.InitializationError += handleInitError;

			try
			{
				task = this.dataSource.Initialize();

				int startedAt = Environment.TickCount;
				while (true)
				{
					TaskStatus status = task.Status;

					// exit loop if the OlapDataSourceInternal method has finished
					if (status == TaskStatus.RanToCompletion || status == TaskStatus.Faulted)
						break;

					VerifyTimeElapsed(status, startedAt);
					VerifyCancel("InitializeAsync");
				}

				// The tuple is cleared before the completed event is raised. A handler can then
				// start another operation without VerifyMethodCallOK reporting this one as still
				// pending.
				this.initializeInfo = null;

				InitializeAsyncCompletedEventArgs initializeCompletedArgs = new InitializeAsyncCompletedEventArgs();
				InitializeAsyncCompletedHandler handler = RaiseInitializeAsyncEvent;
				// The event is marshalled only when the control needs an invoke. With no control,
				// or when already on its thread, the event is raised on the worker thread.
				if (control != null && control.InvokeRequired)
				{
					control.BeginInvoke(handler, this, initializeCompletedArgs);
				}
				else
				{
					RaiseInitializeAsyncEvent(this, initializeCompletedArgs);
				}

				// A trigger is present only when GetHierarchiesAsync or GetMeasuresAsync had to
				// initialize first. It makes this worker also raise that method's completed event
				// with the freshly loaded metadata.
				if (trigger != null)
				{
					InitializeAsync_ProcessTrigger((DataSourceInitializationTrigger)trigger, control, task.Result);
				}

				return task.Result;
			}

			catch (Exception ex)
			{
				this.RaiseDataSourceError(DataSourceErrorReason.InitializationFailed, ex, control);
			}
			finally
			{
				this.initializeInfo = null;
				this.dataSource.InitializationError -= handleInitError;
			}

			return null;
		}

		/// <summary>
		/// DataSourceChanged(Initialized) follows InitializeAsyncCompleted on the same thread, so
		/// listeners see the completion before the change notice.
		/// </summary>
		private void RaiseInitializeAsyncEvent(object unused, InitializeAsyncCompletedEventArgs args)
		{
			this.OnInitializeAsyncCompleted(args);

			RaiseDataSourceChanged(DataSourceChangeType.Initialized);
		}

		private void InitializeAsync_ProcessTrigger(DataSourceInitializationTrigger trigger, Forms.Control control, MetadataTreeItem tree)
		{
			switch (trigger)
			{
				case DataSourceInitializationTrigger.GetHierarchies:
					RaiseGetHierarchiesAsyncCompleted(control, this.Hierarchies);
					break;

				case DataSourceInitializationTrigger.GetMeasures:
					RaiseGetMeasuresAsyncCompleted(control, this.Measures);
					break;
			}
		}

		/// <summary>
		/// This method is called before initialization is performed and allows derived classes to inject some logic before database connection is initiated.
		/// </summary>
		protected virtual void OnBeforeInitializeAsync()
		{
		}

		/// <summary>
		/// Method asynchronously retrieves all hierarchies available in the data source.
		/// </summary>
		/// <param name="control">Control on whose thread to invoke the <see cref="GetHierarchiesAsyncCompleted"/> event.</param>
		public void GetHierarchiesAsync(Forms.Control control = null)
		{
			// Once initialized, hierarchies are read from the metadata tree and reported at once,
			// without a background task.
			if (this.dataSource.IsInitialized)
			{
				RaiseGetHierarchiesAsyncCompleted(control, this.Hierarchies);
				return;
			}

			InitializeAsynvelviDex(control, DataSourceInitializationTrigger.GetHierarchies);
		}

		private void RaiseGetHierarchiesAsyncCompleted(Forms.Control control, HierarchiesCollection hierarchies)
		{
			var e = new GetHierarchiesAsyncCompletedEventArgs(hierarchies);
			if (control != null && control.InvokeRequired)
			{
				GetHierarchiesAsyncCompletedHandler handler = RaiseGetHierarchiesAsyncCompleted_Async;
				control.BeginInvoke(handler, this, e);
			}
			else
			{
				this.RaiseGetHierarchiesAsyncCompleted_Async(this, e);
			}
		}

		private void RaiseGetHierarchiesAsyncCompleted_Async(object sender, GetHierarchiesAsyncCompletedEventArgs e)
		{
			if (this.GetHierarchiesAsyncCompleted != null)
			{
				this.GetHierarchiesAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Method asynchronously retrieves all measures available in the data source.
		/// </summary>
		/// <param name="control">Control on whose thread to invoke the <see cref="GetMeasuresAsyncCompleted"/> event.</param>
		public void GetMeasuresAsync(Forms.Control control = null)
		{
			// Once initialized, measures are reported at once from the metadata tree, with no
			// background task.
			if (this.dataSource.IsInitialized)
			{
				RaiseGetMeasuresAsyncCompleted(control, this.Measures);
				return;
			}

			InitializeAsynvelviDex(control, DataSourceInitializationTrigger.GetMeasures);
		}

		private void RaiseGetMeasuresAsyncCompleted(Forms.Control control, MeasuresCollection hierarchies)
		{
			var e = new GetMeasuresAsyncCompletedEventArgs(hierarchies);
			if (control != null && control.InvokeRequired)
			{
				GetMeasuresAsyncCompletedHandler handler = RaiseGetMeasuresAsyncCompleted_Async;
				control.BeginInvoke(handler, this, e);
			}
			else
			{
				this.RaiseGetMeasuresAsyncCompleted_Async(this, e);
			}
		}

		private void RaiseGetMeasuresAsyncCompleted_Async(object sender, GetMeasuresAsyncCompletedEventArgs e)
		{
			if (this.GetMeasuresAsyncCompleted != null)
			{
				this.GetMeasuresAsyncCompleted(this, e);
			}
		}

		/// <summary>
		/// Method asynchronously retrieves a list of available cubes. 
		/// </summary>
		/// <param name="control">Control on whose thread to invoke the <see cref="GetCubesAsyncCompleted"/> event.</param>
		public void GetCubesAsync(Forms.Control control = null)
		{
			VerifyMethodCallOK("GetCubesAsync", true);

			this.getCubesInfo = new Tuple<Forms.Control>(control);
			Task<IEnumerable<Cube>> t = new Task<IEnumerable<Cube>>(GetCubes_Async);
			t.Start();
		}

		private IEnumerable<Cube> GetCubes_Async()
		{
			// The info tuple is read before the provider call. Cube discovery does not use
			// the internal source's current state.
			Task<IEnumerable<Cube>> task = null;
			var control = this.getCubesInfo.Item1;

			GetCubesAsyncCompletedEventArgs e;

			try
			{				
				task = dataSource.DataProviderFactory.CreateDataProvider().DiscoverCubesAsync(null, null);
				int startedAt = Environment.TickCount;
				while (true)
				{
					TaskStatus status = task.Status;

					// exit loop if the OlapDataSourceInternal method has finished
					if (status == TaskStatus.RanToCompletion || status == TaskStatus.Faulted)
						break;

					VerifyTimeElapsed(status, startedAt);
					VerifyCancel("GetCubes");
				}
			}
			catch (Exception ex)
			{
				this.RaiseDataSourceError(DataSourceErrorReason.GetCubesFailed, ex, control);
				return null;
			}
			finally
			{
				this.getCubesInfo = null;
			}

			e = new GetCubesAsyncCompletedEventArgs(new CubesCollection(task.Result));
			GetCubesAsyncCompletedHandler handler = RaiseGetCubesAsyncCompleted;
			if (control != null && control.InvokeRequired)
			{
				control.BeginInvoke(handler, this, e);
			}
			else
			{
				RaiseGetCubesAsyncCompleted(this, e);
			}

			return task.Result;
		}

		private void RaiseGetCubesAsyncCompleted(object sender, GetCubesAsyncCompletedEventArgs args)
		{
			this.OnGetCubesAsyncCompleted(args);
		}

		/// <summary>
		/// Method asynchronously initiates a change of the cube used as sour for data queries.
		/// </summary>
		/// <param name="cubeName">Name of a cube present in the <see cref="CubesCollection"/>.</param>
		/// <param name="update">If true <see cref="UpdateAsync"/> method will be called to complete the pending API calls.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="SetCubeAsyncCompleted"/> event.</param>
		public void SetCubeAsync(string cubeName, bool update, Forms.Control control = null)
		{
			VerifyMethodCallOK("SetCubeAsync", true);
			VerifyCanSetCube();

			// The DataSourceChanging event is raised only for an immediate update. A deferred cube
			// change is only recorded in pendingChanges.
			if (update && this.RaiseDataSourceChanging(DataSourceChangeType.CubeChanged))
			{
				return;
			}

			if (update)
			{
				setCubeInfo = new Tuple<string, Forms.Control>(cubeName, control);
			}

			if (update)
			{
				Task<MetadataTreeItem> t = new Task<MetadataTreeItem>(SetCube_Async);				
				t.Start();
			}
			else
			{
				this.pendingChanges.Add(DataSourceChangeType.CubeChanged);
			}
		}

		private MetadataTreeItem SetCube_Async()
		{
			var info = this.setCubeInfo;
			string cubeName = info.Item1;
			var control = info.Item2;

			Task<MetadataTreeItem> task = null;
			SetCubeAsyncCompletedEventArgs completedArgs;
			try
			{
				task = this.dataSource.SetCube(cubeName);
				int startedAt = Environment.TickCount;
				while (true)
				{
					TaskStatus status = task.Status;

					// exit loop if the OlapDataSourceInternal method has finished
					if (status == TaskStatus.RanToCompletion || status == TaskStatus.Faulted)
						break;

					VerifyTimeElapsed(status, startedAt);
					VerifyCancel("SetCube");
				}
			}
			catch (Exception ex)
			{
				this.RaiseDataSourceError(DataSourceErrorReason.SetCubeFailed, ex, control);
				return null;
			}
			finally
			{
				this.setCubeInfo = null;
			}

			completedArgs = new SetCubeAsyncCompletedEventArgs(cubeName);
			SetCubeAsyncCompletedHandler handler = RaiseSetCubeAsyncCompleted;
			if (control != null && control.InvokeRequired)
			{
				control.BeginInvoke(handler, this, completedArgs);
			}
			else
			{
				RaiseSetCubeAsyncCompleted(this, completedArgs);
			}

			return task.Result;
		}

		private void RaiseSetCubeAsyncCompleted(object sender, SetCubeAsyncCompletedEventArgs args)
		{
			this.OnSetCubeAsyncCompleted(args);

			RaiseDataSourceChanged(DataSourceChangeType.CubeChanged);
		}

		/// <summary>
		/// Method expanding specied member of a tuple of the specified row or column axis.
		/// </summary>
		/// <param name="axisType">Specifies whether the <paramref name="tupleMember"/> is in row or column axis.</param>
		/// <param name="tupleIndex">0-based index of the tuple.</param>
		/// <param name="memberIndex">Index of the member in the specified tuple. If measures are on this axis, first member is either the <see cref="Measure"/> or a <see cref="HierarchizedMeasureList"/> containing hierarchized measures. Hierarchy is located right after the measure.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="ExpandAxisTupleMemberAsyncCompleted"/> event.</param>
		public void ExpandAxisTupleMemberAsync(
			AxisType axisType, 
			int tupleIndex, 
			int memberIndex, 
			bool update = true, 
			Forms.Control control = null)
		{
			this.ExpandAxisTupleMemberAsynvelviDex(axisType, tupleIndex, memberIndex, update, control);
		}

		internal void ExpandAxisTupleMemberAsynvelviDex(
			AxisType axisType, 
			int tupleIndex, 
			int memberIndex, 
			bool update, 
			Forms.Control control)
		{
			// The axis name is looked up from the latest result. An axis with no hierarchies, or
			// no result at all, gives an empty name and so throws below.
			string axisName = AxisNameFromType(axisType);

			VerifyMethodCallOK("ExpandAxisTupleMemberAsync", true);
			DataSourceChangeType changeType = axisType == AxisType.Row ? DataSourceChangeType.RowExpanded : DataSourceChangeType.ColumnExpanded;

			if (string.IsNullOrEmpty(axisName))
			{
				throw new ArgumentOutOfRangeException("axisName");
			}

			// if there is no data to expand (not a single axis for example)
			// return
			var result = this.DataSourceInternal.Result;
			if (result == null || result.Axes == null)
			{
				return;
			}

			// The changing event is raised only when update is true. Deferred changes go to
			// pendingChanges and are announced together by UpdateAsync.
			if (update && this.RaiseDataSourceChanging(changeType))
			{
				// user canceled the action
				return;
			}

			if (update)
			{
				expandTupleMemberInfo = new Tuple<AxisType, int, int, Forms.Control>(axisType, tupleIndex, memberIndex, control);
			}

			// The expand is applied to the internal source before any query runs, in both modes.
			// With update false it simply waits for the next UpdateAsync.
			this.DataSourceInternal.ExpandTupleMember(axisName, tupleIndex, memberIndex);
			
			if (update)
			{
				Task<Result> t = new Task<Result>(Update_ExpandAxisTupleMemberAsync);				
				t.Start();
			}
			else
			{
				pendingChanges.Add(changeType);
			}
		}

		private Result Update_ExpandAxisTupleMemberAsync()
		{
			Task<Result> task = null;
			var info = this.expandTupleMemberInfo;
			var control = info.Item4;

			ExpandAxisTupleMemberAsyncCompletedEventArgs args;

			try
			{
				task = this.DataSourceInternal.Update();

				int startedAt = Environment.TickCount;
				while (true)
				{
					TaskStatus status = task.Status;

					// exit loop if the OlapDataSourceInternal method has finished
					if (status == TaskStatus.RanToCompletion || status == TaskStatus.Faulted)
						break;

					VerifyTimeElapsed(status, startedAt);
					VerifyCancel("ExpandAxisTupleMemberAsync");
				}
			}
			catch (Exception ex)
			{
				this.RaiseDataSourceError(DataSourceErrorReason.ExpandAxisTupleMemberFailed, ex, control);
				return this.dataSource.Result;
			}
			finally
			{
				this.expandTupleMemberInfo = null;
			}

			args = new ExpandAxisTupleMemberAsyncCompletedEventArgs(info.Item1, info.Item2, info.Item3);
			ExpandAxisTupleMemberAsyncCompletedHandler handler = RaiseExpandAxisTupleMemberAsyncCompletedEvent;
			if (control != null && control.InvokeRequired)
			{
				control.BeginInvoke(handler, this, args);
			}
			else
			{
				RaiseExpandAxisTupleMemberAsyncCompletedEvent(null, args);
			}

			return task.Result;
		}

		private void RaiseExpandAxisTupleMemberAsyncCompletedEvent(object unused, ExpandAxisTupleMemberAsyncCompletedEventArgs e)
		{
			this.OnExpandAxisTupleMemberAsyncCompleted(e);

			DataSourceChangeType t = e.AxisType == AxisType.Row ? DataSourceChangeType.RowExpanded : DataSourceChangeType.ColumnExpanded;
			RaiseDataSourceChanged(t);	
		}

		/// <summary>
		/// Method collapsing specified member tuple of the specified row or column axis.
		/// </summary>
		/// <param name="axisType">Specifies whether the <paramref name="tupleMember"/> is in row or column axis.</param>
		/// <param name="tupleIndex">0-based index of the tuple.</param>
		/// <param name="memberIndex">Index of the member in the specified tuple. If measures are on this axis, first member is <see cref="Measure"/> or a <see cref="HierarchizedMeasureList"/> containing hierarchized measures. Hierarchy is located right after the measure.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="CollapseAxisTupleMemberAsyncCompleted"/> event.</param>
		public void CollapseAxisTupleMemberAsync(
			AxisType axisType, 
			int tupleIndex, 
			int memberIndex, 
			bool update = true, 
			Forms.Control control = null)
		{
			this.CollapseAxisTupleMemberAsynvelviDex(axisType, tupleIndex, memberIndex, update, control);
		}

		internal void CollapseAxisTupleMemberAsynvelviDex
		(
			AxisType axisType, 
			int tupleIndex, 
			int memberIndex, 
			bool update, 
			Forms.Control control
		)
		{
			string axisName = AxisNameFromType(axisType);

			VerifyMethodCallOK("CollapseAxisTupleMemberAsync", true);
			DataSourceChangeType changeType = axisType == AxisType.Row ? DataSourceChangeType.RowCollapsed : DataSourceChangeType.ColumnCollapsed;

			if (string.IsNullOrEmpty(axisName))
			{
				throw new ArgumentOutOfRangeException("axisName");
			}

			// if there is no data to collapse (not a single axis for example)
			// return
			var result = this.DataSourceInternal.Result;
			if (result == null || result.Axes == null)
			{
				return;
			}

			if (update && this.RaiseDataSourceChanging(changeType))
			{
				// user canceled the action
				return;
			}

			if (update)
			{
				collapseTupleMemberInfo = new Tuple<AxisType, int, int, Forms.Control>(axisType, tupleIndex, memberIndex, control);
			}

			// Like expand, the collapse is applied at once, and only the query is deferred when
			// update is false.
			this.DataSourceInternal.CollapseTupleMember(axisName, tupleIndex, memberIndex);
			
			if (update)
			{
				Task<Result> t = new Task<Result>(Update_CollapseAxisTupleMemberAsync);
				t.Start();
			}
			else
			{
				pendingChanges.Add(changeType);
			}
		}

		private Result Update_CollapseAxisTupleMemberAsync()
		{
			Task<Result> task = null;
			var info = this.collapseTupleMemberInfo;
			var control = info.Item4;

			CollapseAxisTupleMemberAsyncCompletedEventArgs args;

			try
			{
				task = this.DataSourceInternal.Update();

				int startedAt = Environment.TickCount;
				while (true)
				{
					TaskStatus status = task.Status;

					// exit loop if the OlapDataSourceInternal method has finished
					if (status == TaskStatus.RanToCompletion || status == TaskStatus.Faulted)
						break;

					VerifyTimeElapsed(status, startedAt);
					VerifyCancel("CollapseAxisTupleMemberAsync");
				}
			}
			catch (Exception ex)
			{
				this.RaiseDataSourceError(DataSourceErrorReason.CollapseAxisTupleMemberFailed, ex, control);
				return this.dataSource.Result;
			}
			finally
			{
				this.collapseTupleMemberInfo = null;
			}

			args = new CollapseAxisTupleMemberAsyncCompletedEventArgs(info.Item1, info.Item2, info.Item3);
			CollapseAxisTupleMemberAsyncCompletedHandler handler = RaiseCollapseAxisTupleMemberAsyncCompletedEvent;
			if (control != null && control.InvokeRequired)
			{
				control.BeginInvoke(handler, this, args);
			}
			else
			{
				RaiseCollapseAxisTupleMemberAsyncCompletedEvent(null, args);
			}

			return task.Result;
		}

		private void RaiseCollapseAxisTupleMemberAsyncCompletedEvent(object unused, CollapseAxisTupleMemberAsyncCompletedEventArgs e)
		{
			this.OnCollapseAxisTupleMemberAsyncCompleted(e);

			DataSourceChangeType t = e.AxisType == AxisType.Row ? DataSourceChangeType.RowCollapsed : DataSourceChangeType.ColumnCollapsed;
			RaiseDataSourceChanged(t);		
		}


		/// <summary>
		/// Method adding a filter member for the specified hierarchy.  It can filter only on the specified member at the top level of the hierarchy.
		/// </summary>
		/// <param name="hierarchy">The hierarchy specifying the dimension to filter on.</param>
		/// <param name="member">The member which defines the filter. If all the dimension the specified member is a hierarchy then all the hierarchy's members at hierarchy root level are filtered.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="AddFilterMemberAsyncCompleted"/> event.</param>
		public void AddFilterMemberAsync(Hierarchy hierarchy, Member member, bool update = true, Forms.Control control = null)
		{
			if (hierarchy == null)
			{
				throw new ArgumentNullException("hierarchy");
			}

			if (member == null)
			{
				throw new ArgumentNullException("member");
			}

			this.AddFilterMemberAsync(hierarchy.UniqueName, member.UniqueName, update, control);
		}

		/// <summary>
		/// Method adding a filter member for the specified hierarchy.  It can filter only on the specified member at the top level of the hierarchy.
		/// </summary>
		/// <param name="hierarchyUniqueName">The unique name of the hierarchy specifying the dimension to filter on.</param>
		/// <param name="memberUniqueName">The unique name of the member which defines the filter. If all the dimension the specified member is a hierarchy then all the hierarchy's members at hierarchy root level are filtered.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="AddFilterMemberAsyncCompleted"/> event.</param>
		public void AddFilterMemberAsync(string hierarchyUniqueName, string memberUniqueName, bool update = true, Forms.Control control = null)
		{
			if (string.IsNullOrEmpty(hierarchyUniqueName))
			{
				throw new ArgumentOutOfRangeException("hierarchyUniqueName");
			}

			if (string.IsNullOrEmpty(memberUniqueName))
			{
				throw new ArgumentOutOfRangeException("memberUniqueName");
			}

			VerifyMethodCallOK("AddFilterMemberAsync", true);
			if (update && this.RaiseDataSourceChanging(DataSourceChangeType.HierarchyFilterMemberAdded))
			{
				return;
			}

			if (update)
			{
				addFilterMemberInfo = new Tuple<string, string, Forms.Control>(hierarchyUniqueName, memberUniqueName, control);
			}

			this.DataSourceInternal.AddFilterMember(hierarchyUniqueName, memberUniqueName);
			if (update)
			{
				Task<Result> t = new Task<Result>(Update_AddFilterMemberAsync);
				t.Start();
			}
			else
			{
				pendingChanges.Add(DataSourceChangeType.HierarchyFilterMemberAdded);
			}
		}

		private Result Update_AddFilterMemberAsync()
		{
			Task<Result> task = null;
			var info = this.addFilterMemberInfo;
			var control = info.Item3;

			AddFilterMemberAsyncCompletedEventArgs args;

			try
			{
				task = this.DataSourceInternal.Update();

				int startedAt = Environment.TickCount;
				while (true)
				{
					TaskStatus status = task.Status;

					// exit loop if the OlapDataSourceInternal method has finished
					if (status == TaskStatus.RanToCompletion || status == TaskStatus.Faulted)
						break;

					VerifyTimeElapsed(status, startedAt);
					VerifyCancel("AddFilterMemberAsync");
				}
			}
			catch (Exception ex)
			{
				this.RaiseDataSourceError(DataSourceErrorReason.AddFilterMemberFailed, ex, control);
				return this.dataSource.Result;
			}
			finally
			{
				this.addFilterMemberInfo = null;
			}

			args = new AddFilterMemberAsyncCompletedEventArgs(info.Item1, info.Item2);
			AddFilterMemberAsyncCompletedHandler handler = RaiseAddFilterMemberAsyncCompletedEvent;
			if (control != null && control.InvokeRequired)
			{
				control.BeginInvoke(handler, this, args);
			}
			else
			{
				RaiseAddFilterMemberAsyncCompletedEvent(null, args);
			}

			return task.Result;
		}

		private void RaiseAddFilterMemberAsyncCompletedEvent(object unused, AddFilterMemberAsyncCompletedEventArgs e)
		{
			this.OnAddFilterMemberAsyncCompleted(e);

			RaiseDataSourceChanged(DataSourceChangeType.HierarchyFilterMemberAdded);
		}

	
		/// <summary>
		/// Method removing a filter member for a specified hierarchy. 
		/// </summary>
		/// <param name="hierarchy">The hierarchy specifying the dimension to filter on.</param>
		/// <param name="member">The member which defines the filter to remove. If the hierarchy dimension is an attribute dimension then all the members at the root of the hierarchy are removed.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="RemoveFilterMemberAsyncCompleted"/> event.</param>
		public void RemoveFilterMemberAsync(Hierarchy hierarchy, Member member, bool update = true, Forms.Control control = null)
		{
			if (hierarchy == null)
			{
				throw new ArgumentNullException("hierarchy");
			}

			if (member == null)
			{
				throw new ArgumentNullException("member");
			}

			this.RemoveFilterMemberAsync(hierarchy.UniqueName, member.UniqueName, update, control);
		}

		/// <summary>
		/// Method removing a filter member for a specified hierarchy. 
		/// </summary>
		/// <param name="hierarchyUniqueName">The unique name of the hierarchy specifying the dimension to filter on.</param>
		/// <param name="memberUniqueName">The unique name of the member which defines the filter to remove. If the hierarchy dimension is an attribute dimension then all the members at the root of the hierarchy are removed.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="RemoveFilterMemberAsyncCompleted"/> event.</param>
		public void RemoveFilterMemberAsync(string hierarchyUniqueName, string memberUniqueName, bool update = true, Forms.Control control = null)
		{
			Hierarchy hierarchy;
			// The hierarchy and the member are looked up before VerifyMethodCallOK. A call on an
			// uninitialized source therefore fails in TryGetHierarchy, with its name in the
			// exception.
			if (!TryGetHierarchy(hierarchyUniqueName, out hierarchy))
			{
				throw HierarchyNotFoundException.Create(hierarchyUniqueName);
			}

			Member member;
			if (!TryGetMember(memberUniqueName, out member))
			{
				throw MemberNotFoundException.Create(memberUniqueName);
			}

			VerifyMethodCallOK("RemoveFilterMemberAsync", true);
			if (update && this.RaiseDataSourceChanging(DataSourceChangeType.HierarchyFilterMemberRemoved))
			{
				return;
			}

			if (update)
			{
				removeFilterMemberInfo = new Tuple<string, string, Forms.Control>(hierarchyUniqueName, memberUniqueName, control);
			}

			if (string.IsNullOrEmpty(hierarchyUniqueName))
			{
				throw new ArgumentOutOfRangeException("hierarchyUniqueName");
			}

			if (string.IsNullOrEmpty(memberUniqueName))
			{
				throw new ArgumentOutOfRangeException("memberUniqueName");
			}

			this.DataSourceInternal.RemoveFilterMember(hierarchyUniqueName, memberUniqueName);

			if (update)
			{
				Task<Result> t = new Task<Result>(Update_RemoveFilterMemberAsync);
				t.Start();
			}
			else
			{
				pendingChanges.Add(DataSourceChangeType.HierarchyFilterMemberRemoved);
			}
		}

		private Result Update_RemoveFilterMemberAsync()
		{
			Task<Result> task = null;
			var info = this.removeFilterMemberInfo;
			var control = info.Item3;

			RemoveFilterMemberAsyncCompletedEventArgs args;

			try
			{
				task = this.DataSourceInternal.Update();

				int startedAt = Environment.TickCount;
				while (true)
				{
					TaskStatus status = task.Status;

					// exit loop if the OlapDataSourceInternal method has finished
					if (status == TaskStatus.RanToCompletion || status == TaskStatus.Faulted)
						break;

					VerifyTimeElapsed(status, startedAt);
					VerifyCancel("RemoveFilterMemberAsync");
				}
			}
			catch (Exception ex)
			{
				this.RaiseDataSourceError(DataSourceErrorReason.RemoveFilterMemberFailed, ex, control);
				return this.dataSource.Result;
			}
			finally
			{
				this.removeFilterMemberInfo = null;
			}

			args = new RemoveFilterMemberAsyncCompletedEventArgs(info.Item1, info.Item2);
			RemoveFilterMemberAsyncCompletedHandler handler = RaiseRemoveFilterMemberAsyncCompletedEvent;
			if (control != null && control.InvokeRequired)
			{
				control.BeginInvoke(handler, null, args);
			}
			else
			{
				RaiseRemoveFilterMemberAsyncCompletedEvent(null, args);
			}

			return task.Result;
		}

		private void RaiseRemoveFilterMemberAsyncCompletedEvent(object unused, RemoveFilterMemberAsyncCompletedEventArgs e)
		{
			this.OnRemoveFilterMemberAsyncCompleted(e);

			RaiseDataSourceChanged(DataSourceChangeType.HierarchyFilterMemberRemoved);		
		}

		/// <summary>
		/// Method removing all filter members for a specified hierarchy. 
		/// </summary>
		/// <param name="hierarchy">The hierarchy specifying the dimension whose all filters to remove.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="RemoveAllFilterMembersAsyncCompleted"/> event.</param>
		public void RemoveAllFilterMembersAsync(Hierarchy hierarchy, bool update = true, Forms.Control control = null)
		{
			if (hierarchy == null)
			{
				throw new ArgumentNullException("hierarchy");
			}

			this.RemoveAllFilterMembersAsync(hierarchy.UniqueName, update, control);
		}

		/// <summary>
		/// Method removing all filter members for a specified hierarchy. 
		/// </summary>
		/// <param name="hierarchyUniqueName">The unique name of the hierarchy specifying the dimension whose all filters to remove.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="RemoveAllFilterMembersAsyncCompleted"/> event.</param>
		public void RemoveAllFilterMembersAsync(string hierarchyUniqueName, bool update = true, Forms.Control control = null)
		{
			VerifyMethodCallOK("RemoveAllFilterMembersAsync", true);

			Hierarchy hierarchy;
			// The hierarchy must be known to the metadata. Otherwise HierarchyNotFoundException is
			// thrown before any change or event.
			if (!TryGetHierarchy(hierarchyUniqueName, out hierarchy))
			{
				throw HierarchyNotFoundException.Create(hierarchyUniqueName);
			}

			if (update && this.RaiseDataSourceChanging(DataSourceChangeType.HierarchyAllFilterMembersRemoved))
			{
				return;
			}

			if (update)
			{
				removeAllFilterMembersInfo = new Tuple<string, Forms.Control>(hierarchyUniqueName, control);
			}

			if (string.IsNullOrEmpty(hierarchyUniqueName))
			{
				throw new ArgumentOutOfRangeException("hierarchyUniqueName");
			}

			this.DataSourceInternal.RemoveAllFilterMembers(hierarchyUniqueName);

			if (update)
			{
				Task<Result> t = new Task<Result>(Update_RemoveAllFilterMembersAsync);
				t.Start();
			}
			else
			{
				pendingChanges.Add(DataSourceChangeType.HierarchyAllFilterMembersRemoved);
			}
		}

		private Result Update_RemoveAllFilterMembersAsync()
		{
			Task<Result> task = null;
			var info = this.removeAllFilterMembersInfo;
			var control = info.Item2;

			RemoveAllFilterMembersAsyncCompletedEventArgs args;

			try
			{
				task = this.DataSourceInternal.Update();

				int startedAt = Environment.TickCount;
				while (true)
				{
					TaskStatus status = task.Status;

					// exit loop if the OlapDataSourceInternal method has finished
					if (status == TaskStatus.RanToCompletion || status == TaskStatus.Faulted)
						break;

					VerifyTimeElapsed(status, startedAt);
					VerifyCancel("RemoveAllFilterMembersAsync");
				}
			}
			catch (Exception ex)
			{
				this.RaiseDataSourceError(DataSourceErrorReason.RemoveAllFilterMembersFailed, ex, control);
				return this.dataSource.Result;
			}
			finally
			{
				this.removeAllFilterMembersInfo = null;
			}

			args = new RemoveAllFilterMembersAsyncCompletedEventArgs(info.Item1);
			RemoveAllFilterMembersAsyncCompletedHandler handler = RaiseRemoveAllFilterMembersAsyncCompletedEvent;
			if (control != null && control.InvokeRequired)
			{
				control.BeginInvoke(handler, null, args);
			}
			else
			{
				RaiseRemoveAllFilterMembersAsyncCompletedEvent(null, args);
			}

			return task.Result;
		}

		private void RaiseRemoveAllFilterMembersAsyncCompletedEvent(object unused, RemoveAllFilterMembersAsyncCompletedEventArgs e)
		{
			this.OnRemoveAllFilterMembersAsyncCompleted(e);

			RaiseDataSourceChanged(DataSourceChangeType.HierarchyAllFilterMembersRemoved);
		}

		/// <summary>
		/// Method adding the specified hierarchy to with specified axisType. If there already are some hierarchies on the axis, the hierarchy is added last.
		/// </summary>
		/// <remarks>
		/// If the hierarchy isn't added, that meens there is already one on the specified axis or there is already one with specified unique name in the filters.
		/// </remarks>
		/// <param name="axisType">Column or row axis.</param>
		/// <param name="hierarchyUniqueName">Unique name of the hierarchy to add.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="AxisAddHierarchyAsyncCompleted"/> event.</param>
		/// <returns>True if hierarchy was added, false otherwise.</returns>
		public bool AxisAddHierarchyAsync(
			AxisType axisType, 
			string hierarchyUniqueName, 
			bool update = true, 
			Forms.Control control = null)
		{
			// get the hierarchy
			Hierarchy hierarchy;
			if (!TryGetHierarchy(hierarchyUniqueName, out hierarchy))
			{
				throw HierarchyNotFoundException.Create(hierarchyUniqueName);
			}

			return this.AxisAddHierarchyAsync(axisType, hierarchy, update, control);
		}

		/// <summary>
		/// Method adding the specified hierarchy to with specified axisType. If there already are some hierarchies on the axis, the hierarchy is added last.
		/// </summary>
		/// <remarks>
		/// If the hierarchy isn't added, that meens there is already one on the specified axis or there is already one with specified unique name in the filters.
		/// </remarks>
		/// <param name="axisType">Column or row axis.</param>
		/// <param name="hierarchy">Hierarchy to add.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="AxisAddHierarchyAsyncCompleted"/> event.</param>
		/// <returns>True if hierarchy was added, false otherwise.</returns>
		public bool AxisAddHierarchyAsync(
			AxisType axisType, 
			Hierarchy hierarchy, 
			bool update = true, 
			Forms.Control control = null)
		{
			return this.AxisInsertHierarchyAsynvelviDex(axisType, hierarchy, null, update, control, "AxisAddHierarchyAsync");
		}

		/// <summary>
		/// Method inserting specified hierarchy at the specified index to the specified axis.
		/// </summary>
		/// <remarks>
		/// If the hierarchy isn't added, that meens there is already one on the specified axis or there is already one with specified unique name in the filters.
		/// </remarks>
		/// <param name="axisType">Column or row axis.</param>
		/// <param name="hierarchyUniqueName">Unique name of the hierarchy to add.</param>
		/// <param name="index">0-based index of where to insert the hierarchy.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="AxisAddHierarchyAsyncCompleted"/> event.</param>
		/// <returns>True if hierarchy was added, false otherwise.</returns>
		public bool AxisInsertHierarchyAsync(AxisType axisType, 
			string hierarchyUniqueName, 
			int index, 
			bool update = true, 
			Forms.Control control = null)
		{
			// get the hierarchy
			Hierarchy hierarchy;
			if (!TryGetHierarchy(hierarchyUniqueName, out hierarchy))
			{
				throw HierarchyNotFoundException.Create(hierarchyUniqueName);
			}

			return this.AxisInsertHierarchyAsync(axisType, hierarchy, index, update, control);
		}

		/// <summary>
		/// Method inserting specified hierarchy at the specified index to the specified axis.
		/// </summary>
		/// <remarks>If the hierarchy isn't added, that meens there is already one on the specified axis or there is already one with specified unique name in the filters.
		/// </remarks>
		/// <param name="axisType">Column or row axis.</param>
		/// <param name="hierarchy">Hierarchy to add.</param>
		/// <param name="index">0-based index of where to insert the hierarchy.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="AxisAddHierarchyAsyncCompleted"/> event.</param>
		/// <returns>True if hierarchy was added, false otherwise.</returns>
		public bool AxisInsertHierarchyAsync(AxisType axisType, 
			Hierarchy hierarchy, 
			int index, 
			bool update = true, 
			Forms.Control control = null)
		{
			return this.AxisInsertHierarchyAsynvelviDex(axisType, hierarchy, index, update, control, "AxisInsertHierarchyAsync");
		}

		private bool AxisInsertHierarchyAsynvelviDex(
			AxisType axisType, 
			Hierarchy hierarchy, 
			int? index, 
			bool update, 
			Forms.Control control,
			string methodName)
		{
			// base preconditions
			if (hierarchy == null)
			{
				throw new ArgumentNullException("hierarchy");
			}

			VerifyMethodCallOK(methodName, true);

			// get teh axis elements
			var dataSource = this.DataSourceInternal;
			IList<ICoreOlapElement> axisElements = axisType == AxisType.Row ? dataSource.RowAxis : dataSource.ColumnAxis;

			// check whether hierarchy already exists in either axis or filters
			AxisType otherAxis = axisType == AxisType.Column ? AxisType.Row : AxisType.Column;
			// A hierarchy may appear only once across both axes and the filters, so any existing
			// use makes the add return false. Exists reports false while there is no non-empty
			// result, so the axis checks only take effect after a query has produced data.
			if (Exists(hierarchy, axisType) || Exists(hierarchy, otherAxis) || ExistsInFilters(hierarchy))
				return false;

			if (update && RaiseDataSourceChanging(DataSourceChangeType.AxisHierarchyAdded))
			{
				return false;
			}

			// add the axis
			if (update)
			{
				axisAddHierarchyInfo = new Tuple<AxisType, string, Forms.Control>(axisType, hierarchy.UniqueName, control);
			}

			int count = axisElements.Count;
			// An index at or past the end means append. For example, index 5 on a 3-element axis
			// takes the path below.
			if (index != null && index.Value < count)
			{
				// insert at the specified index
				axisElements.Insert(index.Value, hierarchy);
			}
			else
			{
				// On the column axis a trailing MeasureList stays last. For example, [H1,
				// MeasureList] becomes [H1, H2, MeasureList]. With MeasureList as the only element
				// (count 1), the hierarchy is appended after it.
				if (axisType == AxisType.Column &&
					count > 0 &&
					axisElements[count - 1] as MeasureList != null &&
					count > 1)
				{
					// insert it before the measures
					axisElements.Insert(count - 1, hierarchy);
				}
				else
				{
					// insert it at the end
					axisElements.Add(hierarchy);
				}
			}

			if (update)
			{
				Task<Result> t = new Task<Result>(Update_AxisAddHierarchyAsync);
				t.Start();
			}
			else
			{
				pendingChanges.Add(DataSourceChangeType.AxisHierarchyAdded);
			}

			return true;
		}

		private Result Update_AxisAddHierarchyAsync()
		{
			Task<Result> task = null;
			var info = this.axisAddHierarchyInfo;
			var control = info.Item3;

			AxisAddHierarchyAsyncCompletedEventArgs args;

			try
			{
				task = this.DataSourceInternal.Update();

				int startedAt = Environment.TickCount;
				while (true)
				{
					TaskStatus status = task.Status;

					// exit loop if the OlapDataSourceInternal method has finished
					if (status == TaskStatus.RanToCompletion || status == TaskStatus.Faulted)
						break;

					VerifyTimeElapsed(status, startedAt);
					VerifyCancel("AxisAddHierarchyAsync");
				}
			}
			catch (Exception ex)
			{
				this.RaiseDataSourceError(DataSourceErrorReason.AxisAddHierarchyFailed, ex, control);
				return this.dataSource.Result;
			}
			finally
			{
				this.axisAddHierarchyInfo = null;
			}

			args = new AxisAddHierarchyAsyncCompletedEventArgs(info.Item1, info.Item2);
			AxisAddHierarchyAsyncCompletedHandler handler = RaiseAxisAddHierarchyAsyncCompletedEvent;
			if (control != null && control.InvokeRequired)
			{
				control.BeginInvoke(handler, null, args);
			}
			else
			{
				RaiseAxisAddHierarchyAsyncCompletedEvent(null, args);
			}

			return task.Result;
		}

		private void RaiseAxisAddHierarchyAsyncCompletedEvent(object unused, AxisAddHierarchyAsyncCompletedEventArgs e)
		{
			this.OnAxisAddHierarchyAsyncCompleted(e);
			RaiseDataSourceChanged(DataSourceChangeType.AxisHierarchyAdded);
		}

		/// <summary>
		/// Method removing the specified hierarchy.
		/// </summary>
		/// <remarks>
		/// If the hierarchy to remove does not exist on the axis, method simply returns false.
		/// </remarks>
		/// <param name="axisType">Column or row axis.</param>
		/// <param name="hierarchyUniqueName">Unique name of the hierarchy to remove.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="AxisRemoveHierarchyAsyncCompleted"/> event.</param>
		/// <returns>True if hierarchy was removed, false otherwise.</returns>
		public bool AxisRemoveHierarchyAsync(
			AxisType axisType, 
			string hierarchyUniqueName, 
			bool update = true, 
			Forms.Control control = null)
		{
			// get the hierarchy
			Hierarchy hierarchy;
			if (!TryGetHierarchy(hierarchyUniqueName, out hierarchy))
			{
				throw HierarchyNotFoundException.Create(hierarchyUniqueName);
			}

			return this.AxisRemoveHierarchyAsync(axisType, hierarchy, update, control);
		}

		/// <summary>
		/// Method removing the specified hierarchy.
		/// </summary>
		/// <remarks>If the hierarchy to remove does not exist on the axis, method simply returns false.
		/// </remarks>
		/// <param name="axisType">Column or row axis.</param>
		/// <param name="hierarchy">Hierarchy to remove.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="AxisRemoveHierarchyAsyncCompleted"/> event.</param>
		/// <returns>True if hierarchy was removed, false otherwise.</returns>
		public bool AxisRemoveHierarchyAsync(
			AxisType axisType, 
			Hierarchy hierarchy, 
			bool update = true, 
			Forms.Control control = null)
		{
			// base preconditions
			if (hierarchy == null)
			{
				throw new ArgumentNullException("hierarchy");
			}

			VerifyMethodCallOK("AxisRemoveHierarchyAsync", true);

			// get teh axis elements
			var dataSource = this.DataSourceInternal;
			IList<ICoreOlapElement> axisElements = axisType == AxisType.Row ? dataSource.RowAxis : dataSource.ColumnAxis;

			// index of removed hierarchy		
			int removedIndex = axisElements.IndexOf(hierarchy);
			// Returns false without raising any event when the hierarchy is not on the chosen
			// axis.
			if (removedIndex < 0)
			{
				return false;
			}

			if (update && RaiseDataSourceChanging(DataSourceChangeType.AxisHierarchyRemoved))
			{
				// the operation was canceled									
				return false;
			}

			// remove the hierarchy
			axisElements.RemoveAt(removedIndex);

			if (update)
			{
				axisRemoveHierarchyInfo = new Tuple<AxisType, string, Forms.Control>(axisType, hierarchy.UniqueName, control);
			}

			if (update)
			{
				Task<Result> t = new Task<Result>(Update_AxisRemoveHierarchyAsync);
				t.Start();
			}
			else
			{
				pendingChanges.Add(DataSourceChangeType.AxisHierarchyRemoved);
			}

			return true;
		}

		private Result Update_AxisRemoveHierarchyAsync()
		{
			Task<Result> task = null;
			var info = this.axisRemoveHierarchyInfo;
			var control = info.Item3;

			AxisRemoveHierarchyAsyncCompletedEventArgs args;

			try
			{
				task = this.DataSourceInternal.Update();

				int startedAt = Environment.TickCount;
				while (true)
				{
					TaskStatus status = task.Status;

					// exit loop if the OlapDataSourceInternal method has finished
					if (status == TaskStatus.RanToCompletion || status == TaskStatus.Faulted)
						break;

					VerifyTimeElapsed(status, startedAt);
					VerifyCancel("AxisRemoveHierarchyAsync");
				}
			}
			catch (Exception ex)
			{
				this.RaiseDataSourceError(DataSourceErrorReason.AxisRemoveHierarchyFailed, ex, control);
				return this.dataSource.Result;
			}
			finally
			{
				this.axisRemoveHierarchyInfo = null;
			}

			args = new AxisRemoveHierarchyAsyncCompletedEventArgs(info.Item1, info.Item2);
			AxisRemoveHierarchyAsyncCompletedHandler handler = RaiseAxisRemoveHierarchyAsyncCompletedEvent;
			if (control != null && control.InvokeRequired)
			{
				control.BeginInvoke(handler, null, args);
			}
			else
			{
				RaiseAxisRemoveHierarchyAsyncCompletedEvent(null, args);
			}

			return task.Result;
		}

		private void RaiseAxisRemoveHierarchyAsyncCompletedEvent(object unused, AxisRemoveHierarchyAsyncCompletedEventArgs e)
		{
			this.OnAxisRemoveHierarchyAsyncCompleted(e);
			RaiseDataSourceChanged(DataSourceChangeType.AxisHierarchyRemoved);
		}

		/// <summary>
		/// Method adding the specified measure.
		/// </summary>
		/// <remarks>
		/// Measures are added to the end of measures list. That is, the last column in column axis (if there are additional hierarchies in the column axis, the measures are before the last), or the preenultimate row in the row axis (before the last tuple which is hierarchies at hierarchy level all).
		/// </remarks>
		/// <param name="measureUniqueName">Unique name of the measure to add.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="AddMeasureAsyncCompleted"/> event.</param>
		/// <returns>True if measure was added, false otherwise.</returns>
		public bool AddMeasureAsync(string measureUniqueName, bool update = true, Forms.Control control = null)
		{
			// get the measure
			Measure measure;
			if (!TryGetMeasure(measureUniqueName, out measure))
			{
				throw MeasureNotFoundException.Create(measureUniqueName);
			}

			return this.AddMeasureAsync(measure, update, control);
		}

		/// <summary>
		/// Method adding the specified measure.
		/// </summary>
		/// <remarks>
		/// Measures are added to the end of measures list. That is, the last column in column axis (if there are additional hierarchies in the column axis, the measures are before the last), or the preenultimate row in the row axis (before the last tuple which is hierarchies at hierarchy level all).
		/// </remarks>
		/// <param name="measure">The measure to add.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="AddMeasureAsyncCompleted"/> event.</param>
		/// <returns>True if measure was added, false otherwise.</returns>
		public bool AddMeasureAsync(Measure measure, bool update = true, Forms.Control control = null)
		{
			return this.InsertMeasureAsynvelviDex(measure, null, update, control, "AddMeasureAsync");
		}

		/// <summary>
		/// Method inserting the specified measure at specified index to the specified axis.
		/// </summary>
		/// <param name="measureUniqueName">Name of the measure to add.</param>
		/// <param name="index">0-based index at which to insert the measure.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="AddMeasureAsyncCompleted"/> event.</param>
		/// <returns>True if measure was added, false otherwise.</returns>
		public bool InsertMeasureAsync(string measureUniqueName, int index, bool update = true, Forms.Control control = null)
		{
			// get the measure
			Measure measure;
			if (!TryGetMeasure(measureUniqueName, out measure))
			{
				throw MeasureNotFoundException.Create(measureUniqueName);
			}

			return this.InsertMeasureAsync(measure, index, update, control);
		}

		/// <summary>
		/// Method inserting the specified measure at specified index to the specified axis.
		/// </summary>
		/// <param name="measure">Measure to add.</param>
		/// <param name="index">0-based index at which to insert the measure.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="AddMeasureAsyncCompleted"/> event.</param>
		/// <returns>True if measure was added, false otherwise.</returns>
		public bool InsertMeasureAsync(Measure measure, int index, bool update = true, Forms.Control control = null)
		{
			return this.InsertMeasureAsynvelviDex(measure, index, update, control, "InsertMeasureAsync");
		}

		private bool InsertMeasureAsynvelviDex(Measure measure, int? index, bool update, Forms.Control control, string methodName)
		{			
			// base preconditions
			if (measure == null)
			{
				throw new ArgumentNullException("measure");
			}

			VerifyMethodCallOK(methodName, true);

			// get teh axis elements
			var dataSource = this.DataSourceInternal;			
			IList<Measure> measures = dataSource.Measures;

			// A measure already in the list is not added twice. The method returns false with no
			// event and no pending change.
			if (measures.IndexOf(measure) >= 0)
				return false;

			if (update && this.RaiseDataSourceChanging(DataSourceChangeType.MeasureAdded))
			{
				// user canceled the action
				return false;
			}

			if (update)
			{
				addMeasureInfo = new Tuple<string, Forms.Control>(measure.UniqueName, control);
			}

			// An index at or beyond the count appends. For example, index 10 with 2 measures makes
			// the new measure the third.
			if (index != null && index.Value < measures.Count)
			{
				measures.Insert(index.Value, measure);
			}
			else
			{
				measures.Add(measure);
			}

			if (update)
			{
				Task<Result> t = new Task<Result>(Update_AddMeasureAsync);
				t.Start();
			}
			else
			{
				pendingChanges.Add(DataSourceChangeType.MeasureAdded);
				// In deferred mode the tuple is cleared at once, so the source does not stay
				// marked as busy.
				addMeasureInfo = null;
			}

			return true;
		}
		
		private Result Update_AddMeasureAsync()
		{
			Task<Result> task = null;
			var info = this.addMeasureInfo;
			var control = info.Item2;

			AddMeasureAsyncCompletedEventArgs args;

			try
			{
				task = this.DataSourceInternal.Update();

				int startedAt = Environment.TickCount;
				while (true)
				{
					TaskStatus status = task.Status;

					// exit loop if the OlapDataSourceInternal method has finished
					if (status == TaskStatus.RanToCompletion || status == TaskStatus.Faulted)
						break;

					VerifyTimeElapsed(status, startedAt);
					VerifyCancel("AddMeasureAsync");
				}
			}
			catch (Exception ex)
			{
				this.RaiseDataSourceError(DataSourceErrorReason.AddMeasureFailed, ex, control);
				return this.dataSource.Result;
			}
			finally
			{
				this.addMeasureInfo = null;
			}

			args = new AddMeasureAsyncCompletedEventArgs(info.Item1);
			AddMeasureAsyncCompletedHandler handler = RaiseAddMeasureAsyncCompletedEvent;
			if (control != null && control.InvokeRequired)
			{
				control.BeginInvoke(handler, null, args);
			}
			else
			{
				RaiseAddMeasureAsyncCompletedEvent(null, args);
			}

			return task.Result;
		}

		private void RaiseAddMeasureAsyncCompletedEvent(object unused, AddMeasureAsyncCompletedEventArgs e)
		{
			this.OnAddMeasureAsyncCompleted(e);
			RaiseDataSourceChanged(DataSourceChangeType.MeasureAdded);
		}

		/// <summary>
		/// Method removing the specified measure.
		/// </summary>
		/// <param name="measureUniqueName">Unique name of the measure to remove.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="RemoveMeasureAsyncCompleted"/> event.</param>
		/// <returns>True if measure was removed, false otherwise.</returns>
		public bool RemoveMeasureAsync(string measureUniqueName, bool update = true, Forms.Control control = null)
		{
			// get the measure
			Measure measure;
			if (!TryGetMeasure(measureUniqueName, out measure))
			{
				throw MeasureNotFoundException.Create(measureUniqueName);
			}

			return this.RemoveMeasureAsync(measure, update, control);
		}

		/// <summary>
		/// Method removing the specified measure.
		/// </summary>
		/// <param name="measure">The measure to remove.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="RemoveMeasureAsyncCompleted"/> event.</param>
		/// <returns>True if measure was removed, false otherwise.</returns>
		public bool RemoveMeasureAsync(Measure measure, bool update = true, Forms.Control control = null)
		{
			// base preconditions
			if (measure == null)
			{
				throw new ArgumentNullException("measure");
			}

			VerifyMethodCallOK("RemoveMeasureAsync", true);

			// get teh axis elements
			var dataSource = this.DataSourceInternal;
			IList<Measure> measures = dataSource.Measures;

			int removedIndex = measures.IndexOf(measure);
			if (removedIndex < 0)
				return false;

			if (update && this.RaiseDataSourceChanging(DataSourceChangeType.MeasureRemoved))
			{
				// user canceled the action
				return false;
			}

			if (update)
			{
				removeMeasureInfo = new Tuple<string, Forms.Control>(measure.UniqueName, control);
			}

			measures.RemoveAt(removedIndex);

			if (update)
			{
				Task<Result> t = new Task<Result>(Update_RemoveMeasureAsync);
				t.Start();
			}
			else
			{
				pendingChanges.Add(DataSourceChangeType.MeasureRemoved);
				removeMeasureInfo = null;
			}

			return true;
		}

		private Result Update_RemoveMeasureAsync()
		{
			var info = this.removeMeasureInfo;
			Task<Result> task = null;
			var control = info.Item2;

			try
			{
				task = this.DataSourceInternal.Update();

				int startedAt = Environment.TickCount;
				while (true)
				{
					TaskStatus status = task.Status;

					// exit loop if the OlapDataSourceInternal method has finished
					if (status == TaskStatus.RanToCompletion || status == TaskStatus.Faulted)
						break;

					VerifyTimeElapsed(status, startedAt);
					VerifyCancel("RemoveMeasureAsync");
				}
			}
			catch (Exception ex)
			{
				this.RaiseDataSourceError(DataSourceErrorReason.RemoveMeasureFailed, ex, control);
				return this.dataSource.Result;
			}
			finally
			{
				this.removeMeasureInfo = null;
			}

			// info was read before the finally block cleared the field, so the completed event can
			// still be built from it.
			if (info != null)
			{
				var completedArgs = new RemoveMeasureAsyncCompletedEventArgs(info.Item1);
				RemoveMeasureAsyncCompletedHandler handler = RaiseRemoveMeasureAsyncCompletedEvent;
				if (control != null && control.InvokeRequired)
				{
					control.BeginInvoke(handler, this, completedArgs);
				}
				else
				{
					RaiseRemoveMeasureAsyncCompletedEvent(this, completedArgs);
				}
			}

			return task.Result;
		}

		private void RaiseRemoveMeasureAsyncCompletedEvent(object unused, RemoveMeasureAsyncCompletedEventArgs e)
		{
			this.OnRemoveMeasureAsyncCompleted(e);
			RaiseDataSourceChanged(DataSourceChangeType.MeasureRemoved);
		}

		/// <summary>
		/// Method adding a filter hierarchy with specified unique name.
		/// </summary>
		/// <remarks>
		/// If there already are any filter Hierarchies, the hierarchy is added last. It is not allowed to add same Hierarchy to both axis and a filter.
		/// </remarks>
		/// <param name="hierarchyUniqueName">Unique name of the hierarchy to add.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="AddFilterAsyncCompleted"/> event.</param>
		/// <returns>True if filter was added, false otherwise.</returns>
		public bool AddFilterAsync(
			string hierarchyUniqueName, 
			bool update = true, 
			Forms.Control control = null)
		{
			// get the hierarchy
			Hierarchy hierarchy;
			if (!TryGetHierarchy(hierarchyUniqueName, out hierarchy))
			{
				throw HierarchyNotFoundException.Create(hierarchyUniqueName);
			}

			return this.AddFilterAsync(hierarchy, update, control);
		}

		/// <summary>
		/// Method adding a filter hierarchy.
		/// </summary>
		/// <remarks>
		/// If there already are any filter Hierarchies, the hierarchy is added last. It is not allowed to add same Hierarchy to both axis and a filter.
		/// </remarks>
		/// <param name="hierarchy">The hierarchy to add.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="AddFilterAsyncCompleted"/> event.</param>
		/// <returns>True if filter was added, false otherwise.</returns>
		public bool AddFilterAsync(
			Hierarchy hierarchy, 
			bool update = true, 
			Forms.Control control = null)
		{
			return this.InsertFilterAsynvelviDex(hierarchy, null, update, control, "AddFilterAsync");
		}

		/// <summary>
		/// Method inserting a filter hierarchy with specified unique name at specified index.
		/// </summary>
		/// <remarks>
		/// If there already are any filter Hierarchies, the hierarchy is added at the specified position. It is not allowed to add same Hierarchy to both axis and a filter.
		/// </remarks>
		/// <param name="hierarchyUniqueName">Unique name of the hierarchy to add.</param>
		/// <param name="index">0-based index.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="AddFilterAsyncCompleted"/> event.</param>
		/// <returns>True if filter was added, false otherwise.</returns>
		public bool InsertFilterAsync(
			string hierarchyUniqueName, 
			int index, 
			bool update = true, 
			Forms.Control control = null)
		{
			// get the hierarchy
			Hierarchy hierarchy;
			if (!TryGetHierarchy(hierarchyUniqueName, out hierarchy))
			{
				throw HierarchyNotFoundException.Create(hierarchyUniqueName);
			}

			return this.InsertFilterAsync(hierarchy, index, update, control);
		}

		/// <summary>
		/// Method inserting a filter hierarchy at specified index.
		/// </summary>
		/// <remarks>
		/// If there already are any filter Hierarchies, the hierarchy is added at the specified position. It is not allowed to add same Hierarchy to both axis and a filter.
		/// </remarks>
		/// <param name="hierarchy">Hierarchy to add.</param>
		/// <param name="index">0-based index.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="AddFilterAsyncCompleted"/> event.</param>
		/// <returns>True if filter was added, false otherwise.</returns>
		public bool InsertFilterAsync(
			Hierarchy hierarchy, 
			int index, 
			bool update = true, 
			Forms.Control control = null)
		{
			return this.InsertFilterAsynvelviDex(hierarchy, index, update, control, "InsertFilterAsync");
		}

		private bool InsertFilterAsynvelviDex(
			Hierarchy hierarchy, 
			int? index, 
			bool update, 
			Forms.Control control,
			string methodName)
		{
			// base preconditions
			if (hierarchy == null)
			{
				throw new ArgumentNullException("hierarchy");
			}

			VerifyMethodCallOK(methodName, true);

			// get teh axis elements
			var dataSource = this.DataSourceInternal;			
			IList<Hierarchy> filters = dataSource.Filters;

			// check whether hierarchy already exists in either axis or filters			
			if (ExistsInFilters(hierarchy) || Exists(hierarchy, AxisType.Column) || Exists(hierarchy, AxisType.Row))
				return false;

			if (update && this.RaiseDataSourceChanging(DataSourceChangeType.FilterAdded))
			{
				// user canceled the action
				return false;
			}

			if (update)
			{
				addFilterInfo = new Tuple<string, Forms.Control>(hierarchy.UniqueName, control);
			}

			// As with measures, an index at or past the end appends to the filter list.
			if (index != null && index.Value < filters.Count)
			{
				filters.Insert(index.Value, hierarchy);
			}
			else
			{
				filters.Add(hierarchy);
			}

			if (update)
			{
				Task<Result> t = new Task<Result>(Update_AddFilterAsync);
				t.Start();
			}
			else
			{
				pendingChanges.Add(DataSourceChangeType.FilterAdded);
				addFilterInfo = null;
			}

			return true;
		}

		private Result Update_AddFilterAsync()
		{
			Task<Result> task = null;
			var info = this.addFilterInfo;
			var control = info.Item2;

			AddFilterAsyncCompletedEventArgs args;

			try
			{
				task = this.DataSourceInternal.Update();

				int startedAt = Environment.TickCount;
				while (true)
				{
					TaskStatus status = task.Status;

					// exit loop if the OlapDataSourceInternal method has finished
					if (status == TaskStatus.RanToCompletion || status == TaskStatus.Faulted)
						break;

					VerifyTimeElapsed(status, startedAt);
					VerifyCancel("AddFilterAsync");
				}
			}
			catch (Exception ex)
			{
				this.RaiseDataSourceError(DataSourceErrorReason.AddFilterFailed, ex, control);
				return this.dataSource.Result;
			}
			finally
			{
				this.addFilterInfo = null;
			}

			args = new AddFilterAsyncCompletedEventArgs(info.Item1);
			AddFilterAsyncCompletedHandler handler = RaiseAddFilterAsyncCompletedEvent;
			if (control != null && control.InvokeRequired)
			{
				control.BeginInvoke(handler, null, args);
			}
			else
			{
				RaiseAddFilterAsyncCompletedEvent(null, args);
			}

			return task.Result;
		}

		private void RaiseAddFilterAsyncCompletedEvent(object unused, AddFilterAsyncCompletedEventArgs e)
		{
			this.OnAddFilterAsyncCompleted(e);
			RaiseDataSourceChanged(DataSourceChangeType.FilterAdded);
		}

		/// <summary>
		/// Method removing a filter hierarchy with specified unique name.
		/// </summary>
		/// <param name="hierarchyUniqueName">Unique name of the hierarchy to remove from filters.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="RemoveFilterAsyncCompleted"/> event.</param>
		/// <returns>True if opperation succeeded, false otherwise.</returns>
		public bool RemoveFilterAsync(string hierarchyUniqueName, bool update = true, Forms.Control control = null)
		{
			// get the hierarchy
			Hierarchy hierarchy;
			if (!TryGetHierarchy(hierarchyUniqueName, out hierarchy))
			{
				throw HierarchyNotFoundException.Create(hierarchyUniqueName);
			}

			return this.RemoveFilterAsync(hierarchy, update, control);
		}

		/// <summary>
		/// Method removing a filter hierarchy.
		/// </summary>
		/// <param name="hierarchy">The hierarchy to remove from filters.</param>
		/// <param name="update">If true, request is sent to the analysis services immediately. Otherwise, it is appended to other pending requests.</param>
		/// <param name="control">Control on whose thread to invoke the <see cref="RemoveFilterAsyncCompleted"/> event.</param>
		/// <returns>True if opperation succeeded, false otherwise.</returns>
		public bool RemoveFilterAsync(Hierarchy hierarchy, bool update = true, Forms.Control control = null)
		{
			// base preconditions
			if (hierarchy == null)
			{
				throw new ArgumentNullException("hierarchy");
			}

			VerifyMethodCallOK("RemoveFilterAsync", true);

			// get teh axis elements
			var dataSource = this.DataSourceInternal;
			IList<Hierarchy> filters = dataSource.Filters;

			int removeIndex = filters.IndexOf(hierarchy);
			if (removeIndex < 0)
			{
				return false;
			}

			if (update && this.RaiseDataSourceChanging(DataSourceChangeType.FilterRemoved))
			{
				// user canceled the action
				return false;
			}

			if (update)
			{
				removeFilterInfo = new Tuple<string, Forms.Control>(hierarchy.UniqueName, control);
			}

			filters.RemoveAt(removeIndex);

			if (update)
			{
				Task<Result> t = new Task<Result>(Update_RemoveFilterAsync);
				t.Start();
			}
			else
			{
				pendingChanges.Add(DataSourceChangeType.FilterRemoved);
				removeFilterInfo = null;
			}

			return true;
		}

		private Result Update_RemoveFilterAsync()
		{
			var info = this.removeFilterInfo;
			Task<Result> task = null;
			var control = info.Item2;

			try
			{
				task = this.DataSourceInternal.Update();

				int startedAt = Environment.TickCount;

				while (true)
				{
					TaskStatus status = task.Status;

					// exit loop if the OlapDataSourceInternal method has finished
					if (status == TaskStatus.RanToCompletion || status == TaskStatus.Faulted)
						break;

					VerifyTimeElapsed(status, startedAt);
					VerifyCancel("RemoveFilterAsync");
				}
			}
			catch (Exception ex)
			{
				this.RaiseDataSourceError(DataSourceErrorReason.RemoveFilterFailed, ex, control);
				return this.dataSource.Result;
			}
			finally
			{
				this.removeFilterInfo = null;
			}

			if (info != null)
			{
				var completedArgs = new RemoveFilterAsyncCompletedEventArgs(info.Item1);
				RemoveFilterAsyncCompletedHandler handler = RaiseRemoveFilterAsyncCompletedEvent;
				if (control != null && control.InvokeRequired)
				{
					control.BeginInvoke(handler, this, completedArgs);
				}
				else
				{
					RaiseRemoveFilterAsyncCompletedEvent(this, completedArgs);
				}
			}

			return task.Result;
		}

		private void RaiseRemoveFilterAsyncCompletedEvent(object unused, RemoveFilterAsyncCompletedEventArgs e)
		{
			this.OnRemoveFilterAsyncCompleted(e);
			RaiseDataSourceChanged(DataSourceChangeType.FilterRemoved);
		}

		/// <summary>
		/// Method updating the query result after executing any changes. If no parameters were changed, the method does not have any effect.
		/// </summary>
		/// <param name="control">Control on whose thread to invoke the <see cref="UpdateAsyncCompleted"/> event.</param>
		/// <returns>True if the update was started, false otherwise.</returns>
		public bool UpdateAsync(Forms.Control control = null)
		{
			VerifyMethodCallOK("UpdateAsync", true);

			// Without pending changes nothing is queried, no event is raised, and false is
			// returned.
			if (!this.HasPendingChanges)
				return false;

			if (RaiseDataSourceChanging(DataSourceChangeType.Update))
			{
				return false;
			}

			updateInfo = new Tuple<Forms.Control>(control);
			Task<Result> t = new Task<Result>(Update_Async);
			t.Start();

			return true;
		}

		private Result Update_Async()
		{
			Task<Result> task = null;
			var info = this.updateInfo;
			var control = info.Item1;

			UpdateAsyncCompletedEventArgs e;

			try
			{
				task = this.DataSourceInternal.Update();

				int startedAt = Environment.TickCount;
				while (true)
				{
					TaskStatus status = task.Status;

					// exit loop if the OlapDataSourceInternal method has finished
					if (status == TaskStatus.RanToCompletion || status == TaskStatus.Faulted)
						break;

					VerifyTimeElapsed(status, startedAt);
					VerifyCancel("UpdateAsync");
				}
			}
			catch (Exception ex)
			{
				this.RaiseDataSourceError(DataSourceErrorReason.UpdateFailed, ex, control);
				return this.dataSource.Result;
			}
			finally
			{
				this.updateInfo = null;
			}

			// pendingChanges is cleared only after a successful query. After a failure or timeout
			// the catch returns first, so the list is kept for a later UpdateAsync.
			e = new UpdateAsyncCompletedEventArgs(this.pendingChanges);
			this.pendingChanges.Clear();

			UpdateAsyncCompletedHandler handler = RaiseUpdateAsyncCompletedEvent;
			if (control != null && control.InvokeRequired)
			{
				control.BeginInvoke(handler, null, e);
			}
			else
			{
				RaiseUpdateAsyncCompletedEvent(null, e);
			}

			return task.Result;
		}

		private void RaiseUpdateAsyncCompletedEvent(object unused, UpdateAsyncCompletedEventArgs e)
		{
			this.OnUpdateAsyncCompleted(e);
			RaiseDataSourceChanged(DataSourceChangeType.Update);
		}

		/// <summary>
		/// Returns true if there are any pending changes waiting to be passed to the analysis services.
		/// </summary>
		public bool HasPendingChanges
		{
			get
			{
				return this.pendingChanges != null && this.pendingChanges.Count > 0;
			}
		}

		/// <summary>
		/// Returns a list of pending changes waiting to be passed to the analysis services.
		/// </summary>
		public IEnumerable<DataSourceChangeType> PendingChanges
		{
			get
			{
				// The property is lazy. It enumerates the live list, so changes made during
				// enumeration affect what it yields.
				if (this.pendingChanges == null)
					yield break;

				foreach (DataSourceChangeType change in this.pendingChanges)
				{
					yield return change;
				}
			}
		}

		#region Protected/Internal Members

		internal void RaiseDataSourceError(DataSourceErrorReason reason, Exception exception, Forms.Control control = null)
		{
			// With no DataSourceError subscribers the error is not raised at all, and the worker
			// continues with its own return path.
			if (this.DataSourceError == null)
				return;

			var e = new DataSourceErrorEventArgs(reason, exception);

			// The error is marshalled to the control's thread only when an invoke is needed.
			// Otherwise handlers run on the calling thread, which is often the worker.
			if (control != null && control.InvokeRequired)
			{
				DataSourceErrorHandler handler = RaiseDataSourceErrorAsync;
				control.BeginInvoke(handler, this, e);
			}
			else
			{
				this.DataSourceError(this, e);
			}
		}

		private void RaiseDataSourceErrorAsync(object unused, DataSourceErrorEventArgs args)
		{
			this.DataSourceError(this, args);
		}

		internal void RaiseDataSourceChanged(DataSourceChangeType changeType)
		{
			// DataSourceChanged runs on whatever thread calls this. From the completion handlers
			// that is the control's thread when marshalling took place.
			if (this.DataSourceChanged != null)
			{
				var e = new DataSourceChangedEventArgs(changeType);
				this.DataSourceChanged(this, e);
			}
		}

		/// <summary>
		/// Verifies that the specified method call is not pending and throws exception if it is.
		/// </summary>
		/// <param name="methodName">Name of the method.</param>
		/// <param name="verifyInitialized">Flag indicating whether to verify if control has been initialized.</param>
		protected void VerifyMethodCallOK(string methodName, bool verifyInitialized = true)
		{
			// check whether we are already updating asynchronously, and throw if we are
			if (this.IsAsyncOperationPending)
				throw AsyncUpdatePendingException.Create(methodName);

			if (verifyInitialized)
			{
				// Initialization itself passes false here, because it is the one call allowed
				// before IsInitialized becomes true.
				if (!IsInitialized)
				{
					throw DataSourceNotInitializedException.Create(methodName);
				}
			}

			// Each new call clears the cancel flag, so CancelUpdate only affects the operation
			// that is running. A cancel requested before a call starts is dropped.
			this.canceled = false;
		}

		/// <summary>
		/// Throws exception if it is not possible to initialize the control.
		/// </summary>
		protected virtual void VerifyCanInitialize()
		{
		}

		/// <summary>
		/// Throws exception if it is not possible to set the cube.
		/// </summary>
		protected virtual void VerifyCanSetCube()
		{
		}
		#endregion

		#region Internal Members

		/// <summary>
		/// Returns the object representing the current cube as specified by the <see cref="SetCubeAsync"/> method.
		/// </summary>
		public Cube Cube
		{
			get { return this.dataSource.Cube; }
		}

		internal bool TryGetMeasure(string measureUniqueName, out Measure measure, out int index)
		{  
			measure = null;
			index = -1;

			var dsi = this.DataSourceInternal;
			var measures = dsi.Measures;
			// A null or empty measure list returns false before any name comparison.
			if (measures == null || measures.Count == 0)
			{
				return false;
			}

			int count = measures.Count;
			for (int i = 0; i < count; i++)
			{
				var m = measures[i];
				if (String.Equals(measureUniqueName, m.UniqueName, StringComparison.InvariantCultureIgnoreCase))
				{
					index = i;
					measure = m;
					return true;
				}
			}

			return false;
		}

		/// <summary>
		/// Returns true if data source is being initialized on a worker thread.
		/// </summary>
		public bool IsInitializing
		{
			// This is true from InitializeAsync until the worker finishes or fails, because the
			// worker clears the tuple in a finally block.
			get { return this.initializeInfo != null; }
		}

		/// <summary>
		/// Returns true if any asynchronous operation is being performed.
		/// </summary>
		public virtual bool IsAsyncOperationPending
		{
			get 
			{
				// The data source is busy while any operation tuple is set. Each worker clears its
				// own tuple in a finally block, so a failed or timed-out operation also frees the
				// data source.
				if (this.getMembersInfo == null &&
					this.initializeInfo == null &&
					this.expandTupleMemberInfo == null &&
					this.collapseTupleMemberInfo == null &&
					this.addFilterMemberInfo == null &&
					this.removeFilterMemberInfo == null &&
					this.removeAllFilterMembersInfo == null &&
					this.axisAddHierarchyInfo == null &&
					this.axisRemoveHierarchyInfo == null &&
					this.addMeasureInfo == null &&
					this.removeMeasureInfo == null &&
					this.addFilterInfo == null &&
					this.removeFilterInfo == null &&
					this.getCubesInfo == null && 
					this.setCubeInfo == null &&
					this.updateInfo == null				
				  )
					return false;

				return true;
			}
		}

		/// <summary>
		/// Returns true if the data source has been initialized.
		/// </summary>
		public bool IsInitialized
		{
			get { return this.DataSourceInternal.IsInitialized; }
		}

		bool ExistsInFilters(ICoreOlapElement element)
		{
			Hierarchy hierarchy = element as Hierarchy;
			if (hierarchy == null)
				return false;

			IList<Hierarchy> hierarchies = this.dataSource.Filters;
			return hierarchies != null && hierarchies.Contains(hierarchy);
		}

		bool Exists(ICoreOlapElement element, AxisType axis)
		{
			if (element == null)
				return false;

			// check whether any results exist
			var result = this.Result;
			if (result == null || result.IsEmpty)
				return false;

			IList<ICoreOlapElement> hierarchies = null;
			if (axis == AxisType.Row)
			{
				hierarchies = this.DataSourceInternal.RowAxis;
			}
			else
			{
				hierarchies = this.DataSourceInternal.ColumnAxis;
			}

			return hierarchies != null && hierarchies.Contains(element);
		}

		/// <summary>
		/// Checks whether the specified hierarchy exists in the data source and outputs the hierarchy if it is found.
		/// </summary>
		/// <param name="hierarchyUniqueName">Unique name of the hierarchy.</param>
		/// <param name="hierarchy">Output, returns the hierarchy if it was found. Null is returned otherwise.</param>
		/// <returns>True if method succeeds, false otherwise.</returns>
		public bool TryGetHierarchy(string hierarchyUniqueName, out Hierarchy hierarchy)
		{
			// This throws when the source is not initialized rather than returning false, so
			// callers must initialize first.
			if (!this.IsInitialized)
				throw DataSourceNotInitializedException.Create("TryGetHierarchy");

			var e = GetCoreElement(hierarchyUniqueName, typeof(Hierarchy));
			hierarchy = e as Hierarchy;
			return hierarchy != null;
		}

		/// <summary>
		/// Checks whether the specified measure exists in the data source and outputs the measure if it is found.
		/// </summary>
		/// <param name="measureUniqueName">Unique name of the measure.</param>
		/// <param name="measure">Output, returns the measure if it was found. Null is returned otherwise.</param>
		/// <returns>True if method succeeds, false otherwise.</returns>
		public bool TryGetMeasure(string measureUniqueName, out Measure measure)
		{
			if (!this.IsInitialized)
				throw DataSourceNotInitializedException.Create("TryGetMeasure");

			var e = GetCoreElement(measureUniqueName, typeof(Measure));
			measure = e as Measure;
			return measure != null;
		}

		internal ICoreOlapElement GetCoreElement(string uniqueName, Type elementType)
		{
			// An empty name is reported as ArgumentNullException, the same as null.
			if (string.IsNullOrEmpty(uniqueName))
				throw new ArgumentNullException("uniqueName");

			if (elementType == null)
				throw new ArgumentNullException("elementType");

			CoreElementFinder finder = new CoreElementFinder(this.dataSource, uniqueName, elementType);
			return finder.Element;
		}

		class CoreElementFinder
		{
			public CoreElementFinder(OlapDataSourceInternal dataSource, string uniqueName, Type elementType)
			{
				this.DataSource = dataSource;				
				this.UniqueName = uniqueName;
				this.ElementType = elementType;
			}

			OlapDataSourceInternal DataSource { get; set; }
			string UniqueName { get; set; }
			Type ElementType { get; set; }

			public ICoreOlapElement Element
			{
				get
				{
					Func<ICoreOlapElement, bool> match = GetCoreElementPredicate;
					return this.DataSource.GetCoreElement(match, this.ElementType);
				}
			}

			/// <summary>
			/// Null elements are skipped. Names are compared case-insensitively under the invariant
			/// culture.
			/// </summary>
			private bool GetCoreElementPredicate(ICoreOlapElement element)
			{
				return element != null &&
					String.Equals(this.UniqueName, element.UniqueName, StringComparison.InvariantCultureIgnoreCase);
			}
		}

		/// <summary>
		/// Gets the hierarchies available in the data source.
		/// </summary>
		HierarchiesCollection Hierarchies
		{
			// A new collection is built over the metadata tree on each access, so every completed
			// event gets its own instance.
			get { return new HierarchiesCollection(this.dataSource.MetadataTree); }
		}

		/// <summary>
		/// Gets the measures available in the data source.
		/// </summary>
		MeasuresCollection Measures
		{
			// A new collection is built over the metadata tree on each access.
			get { return new MeasuresCollection(this.dataSource.MetadataTree); }
		}

		#endregion // Internal Members

		/// <summary>
		/// Method allowing other components to access the internally stored initial settings that were used to construct the data source.
		/// </summary>
		/// <returns>An object containing initial settings.</returns>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public InitialSettings GetInitialSettings()
		{
			// The stored settings object itself is returned, so changes to it affect later
			// ResetDataSourceInternal calls.
			return this.settings;
		}

		internal void SetInitialSettings(InitialSettings value)
		{
			this.settings = value;
		}

		/// <summary>
		/// Method giving other components an ability to sort level members in a custom order.
		/// </summary>
		/// <param name="tableView">The table which is being sorted.</param>
		/// <param name="direction">The sort direction for the table.</param>
		/// <param name="behavior">Specifies whether sorting is alphabetical or by member properties.</param>
		protected internal virtual void SortLevels(TableView tableView, ListSortDirection direction = ListSortDirection.Ascending, LevelSortBehavior behavior = LevelSortBehavior.Alphabetical) 
		{ 
		}
	}
}

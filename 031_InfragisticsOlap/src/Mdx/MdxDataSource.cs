using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;
using Infragistics.Olap.Xmla;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;


namespace Infragistics.Olap.Mdx
{
	#region Argument Classes

	#region GetCatalogsAsyncCompletedEventArgs

	/// <summary>
	/// The information about the object which can raised within a GetCatalogs async completion events. 
	/// </summary>
	public class GetCatalogsAsyncCompletedEventArgs : EventArgs
	{
		#region Constructors

		internal GetCatalogsAsyncCompletedEventArgs(CatalogsCollection catalogs)
		{
			Catalogs = catalogs;
		}

		#endregion // Constructors

		#region Methods

		#region Public

		/// <summary>
		/// Gets the Catalogs.
		/// </summary>
		public CatalogsCollection Catalogs { get; private set; }

		#endregion // Public

		#endregion // Methods
	}

	#endregion // GetCatalogsAsyncCompletedEventArgs

	#region SetCatalogAsyncCompletedEventArgs

	/// <summary>
	/// The information about the object which can raised within a SetCatalog async completion events. 
	/// </summary>
	public class SetCatalogAsyncCompletedEventArgs : EventArgs
	{
		#region Constructors

		internal SetCatalogAsyncCompletedEventArgs(string catalogName, IEnumerable<Cube> cubes)
		{
			CatalogName = catalogName;
			Cubes = new CubesCollection(cubes);
		}

		#endregion // Constructors

		#region Methods

		#region Public

		/// <summary>
		/// Gets the name of the Catalog which was used as an argument to SetCatalogAsync.
		/// </summary>
		public string CatalogName { get; private set; }
		
		/// <summary>
		/// Gets the Cubes of the Catalog which was set.
		/// </summary>
		public CubesCollection Cubes { get; private set; }

		#endregion // Public

		#endregion // Methods
	} 

	#endregion // SetCatalogAsyncCompletedEventArgs

	#endregion // Argument Classes

	#region MdxDataSource

	/// <summary>
	/// Represents the underlying source of data for Mdx Grids and Chart.
	/// </summary>
	public abstract class MdxDataSource : OlapDataSource
	{
		#region Data members

		#region Private

		private Tuple<Control> getCatalogsInfo;
		private Tuple<string, Control> setCatalogInfo;

		private Catalog catalog;

		#endregion // Private

		#endregion // Data members

		#region Events

		#region GetCatalogsAsyncCompleted

		/// <summary>
		/// Occurs when the operation started by <see cref="MdxDataSource.GetCatalogsAsync(System.Windows.Forms.Control)"/> has been completed.
		/// </summary>
		public event GetCatalogsAsyncCompletedHandler GetCatalogsAsyncCompleted;

		/// <summary>
		/// Raises the <see cref="MdxDataSource.GetCatalogsAsyncCompleted"/> event. This method allows you to raise the event
		/// from derived classes without using a delegate.
		/// </summary>
		protected internal void OnGetCatalogsAsyncCompleted(GetCatalogsAsyncCompletedEventArgs e)
		{
			if (GetCatalogsAsyncCompleted != null)
				GetCatalogsAsyncCompleted(this, e);
		}

		#endregion // GetCatalogsAsyncCompleted

		#region SetCatalogAsyncCompleted

		/// <summary>
		/// Occurs when the operation started by one of the overloads of <see cref="MdxDataSource.SetCatalogAsync(string, bool, Control)"/> has been completed.
		/// </summary>
		public event SetCatalogAsyncCompletedHandler SetCatalogAsyncCompleted;

		/// <summary>
		/// Raises the <see cref="MdxDataSource.SetCatalogAsyncCompleted"/> event. This method allows you to raise the event
		/// from derived classes without using a delegate.
		/// </summary>
		protected internal void OnSetCatalogAsyncCompleted(SetCatalogAsyncCompletedEventArgs e)
		{
			if (SetCatalogAsyncCompleted != null)
				SetCatalogAsyncCompleted(this, e);
		}

		#endregion // SetCatalogAsyncCompleted

		#endregion Events

		#region Constructors

		internal MdxDataSource()
			: this(null)
		{
		}

		internal MdxDataSource(MdxInitialSettings settings)
			: base(settings)
		{
		} 

		#endregion // Constructors

		#region Methods

		#region GetCatalogsAsync

		/// <summary>
		/// Based on the other settings exposed through this data source, retrieves the Catalogs available.
		/// </summary>
		/// <param name="control">The control that should be used to invoke the GetCatalogsAsyncCompleted event on its thread. If null, the event is raised on the thread in which the operation was performed.</param>
		public void GetCatalogsAsync(
			Control control = null)
		{
			VerifyMethodCallOK("GetCatalogsAsync", true);

			getCatalogsInfo = new Tuple<Control>(control);

			Task<IEnumerable<Catalog>> task = new Task<IEnumerable<Catalog>>(GetCatalogs_Async);
			task.Start();
		}

		/// <summary>
		/// Runs on a worker task and polls the provider task until it completes or faults;
		/// VerifyTimeElapsed and VerifyCancel are the only ways out of the loop before that.
		/// </summary>
		private IEnumerable<Catalog> GetCatalogs_Async()
		{
			Task<IEnumerable<Catalog>> task = null;
			// Read before the try block, because the finally below sets getCatalogsInfo to null
			// and the control is still needed afterwards.
			Control control = this.getCatalogsInfo.Item1;
			GetCatalogsAsyncCompletedEventArgs args;

			try
			{
				task = this.dataSource.DataProviderFactory.CreateDataProvider().DiscoverCatalogsAsync();
				var started = Environment.TickCount;
				bool finished = false;
				do
				{
					var taskStatus = task.Status;
					switch (taskStatus)
					{
						case TaskStatus.RanToCompletion:
						// A cancelled task is not listed here, so a cancelled provider task keeps
						// polling until the time check or the cancel check throws.
						case TaskStatus.Faulted:
							finished = true;
							break;

						default:
							VerifyTimeElapsed(taskStatus, started);
							VerifyCancel("GetCatalogsAsync");
							break;
					}
				} while (!finished);

				// Read inside the try, so a faulted provider task is reported as an error.
				args = new GetCatalogsAsyncCompletedEventArgs(new CatalogsCollection(task.Result));
			}
			catch (Exception e)
			{
				RaiseDataSourceError(DataSourceErrorReason.GetCatalogsFailed, e, control);

				// Nothing reads this worker's result, so null is returned at once; reading Result
				// would wait for a provider task still running after a timeout or cancel.
				return null;
			}
			finally
			{
				// Cleared in every outcome, so IsAsyncOperationPending stops counting this
				// operation even when discovery fails or is cancelled.
				this.getCatalogsInfo = null;
			}

			// BeginInvoke queues the handler on the control's thread and does not wait for it, so
			// the handler can run after this method has returned.
			if (control != null)
			{
				GetCatalogsAsyncCompletedHandler callback = this.RaiseGetCatalogsAsyncCompleted;
				control.BeginInvoke(callback, new object[] { this, args });
			}
			else
				this.RaiseGetCatalogsAsyncCompleted(this, args);

			return task.Result;
		}

		private void RaiseGetCatalogsAsyncCompleted(object sender, GetCatalogsAsyncCompletedEventArgs args)
		{
			this.OnGetCatalogsAsyncCompleted(args);
		} 

		#endregion // GetCatalogsAsync

		#region SetCatalogAsync

		/// <summary>
		/// Sets the current Catalog on the DataSource.
		/// </summary>
		/// <param name="catalogName">the name of the Catalog to set.</param>
		/// <param name="update">Indicates whether the DataSource should check Catalog schema for changes.</param>
		/// <param name="control">The control that should be used to invoke the SetCataogAsyncCompleted event on its thread. If null, the event is raised on the thread in which the operation was performed.</param>
		public void SetCatalogAsync(
			string catalogName,
			bool update = true,
			Control control = null
			)
		{
			VerifyMethodCallOK("SetCatalogAsync", true);

			// A true result from RaiseDataSourceChanging stops the switch before any state is
			// stored; with update false no changing event is raised at all.
			if (update && RaiseDataSourceChanging(DataSourceChangeType.Catalog))
				return;

			if (update)
				this.setCatalogInfo = new Tuple<string, Control>(catalogName, control);

			if (update)
			{
				Task<IList<Cube>> task = new Task<IList<Cube>>(SetCatalog_Async);
				task.Start();
			}
			else
				this.pendingChanges.Add(DataSourceChangeType.Catalog);
		}

		private IList<Cube> SetCatalog_Async()
		{
			// Both values are copied into locals before the finally clears setCatalogInfo.
			string catalogName = this.setCatalogInfo.Item1;
			Control control = this.setCatalogInfo.Item2;

			Task<IList<Cube>> task = null;
			SetCatalogAsyncCompletedEventArgs args;

			try
			{
				task = (this.dataSource as MdxDataSourceInternal).SetCatalog(catalogName);
				var started = Environment.TickCount;
				bool finished = false;
				do
				{
					var taskStatus = task.Status;
					switch (taskStatus)
					{
						case TaskStatus.RanToCompletion:
						case TaskStatus.Faulted:
							finished = true;
							break;

						default:
							VerifyTimeElapsed(taskStatus, started);
							VerifyCancel("SetCatalogAsync");
							break;
					}
				} while (!finished);

				// Read inside the try, so a faulted provider task is reported as an error.
				args = new SetCatalogAsyncCompletedEventArgs(catalogName, task.Result);
			}
			catch (Exception e)
			{
				RaiseDataSourceError(DataSourceErrorReason.SetCatalogFailed, e, control);

				return null;
			}
			finally
			{
				this.setCatalogInfo = null;
			}

			// The catalog is matched by name ignoring case; if no name matches, the Catalog
			// property keeps its previous value.
			foreach (Catalog catalog in this.dataSource.Catalogs)
			{
				if (String.Equals(catalog.Name, catalogName, StringComparison.InvariantCultureIgnoreCase))
				{
					this.catalog = catalog;
					break;
				}
			}

			// Unlike GetCatalogs_Async, this checks InvokeRequired, so a caller already on the
			// control's thread gets the event synchronously.
			if (control != null && control.InvokeRequired)
			{
				SetCatalogAsyncCompletedHandler callback = this.RaiseSetCatalogAsyncCompleted;
				control.BeginInvoke(callback, new object[] { this, args });
			}
			else
				this.RaiseSetCatalogAsyncCompleted(this, args);

			return task.Result;
		}

		/// <summary>
		/// Subscribers to SetCatalogAsyncCompleted are notified before the general
		/// DataSourceChanged notification is raised.
		/// </summary>
		private void RaiseSetCatalogAsyncCompleted(object sender, SetCatalogAsyncCompletedEventArgs args)
		{
			OnSetCatalogAsyncCompleted(args);
			this.RaiseDataSourceChanged(DataSourceChangeType.Catalog);
		}

		#endregion // SetCatalogAsync

		#endregion // Methods

		#region Properties

		#region Public

		/// <summary>
		/// The current Catalog being used by the Data Source.
		/// </summary>
		public Catalog Catalog { get { return this.catalog; } }

		/// <summary>
		/// Gets a flag indicating whether one of the async operations like <see cref="MdxDataSource.RefreshAsync(bool, System.Windows.Forms.Control)"/> or <see cref="OlapDataSource.GetMemberChildrenAsync(System.Collections.Generic.IEnumerable{Infragistics.Olap.Core.PivotItem}, System.Windows.Forms.Control)"/> is currently pending.
		/// </summary>
		public override bool IsAsyncOperationPending
		{
			get
			{
				if (base.IsAsyncOperationPending)
					return true;

				// Each info field is non-null only while its operation runs, from the start call
				// until the worker's finally block.
				if (this.getCatalogsInfo == null &&
					this.setCatalogInfo == null)
					return false;

				return true;
			}
		}

		#endregion // Public

		#endregion // Properties
	}

	#endregion // MdxDataSource

	#region MdxInitialSettings

	/// <summary>
	/// Represents information needed to initialize <see cref="MdxDataSource"/> instances.
	/// </summary>
	public class MdxInitialSettings : InitialSettings
	{
		#region Data Members

		#region Private

		private Dictionary<string, string> executeProperties;

		#endregion // Private

		#endregion // Data Members

		#region Constructors

		/// <summary>
		/// Initializes a new <see cref="MdxInitialSettings"/> instance.
		/// </summary>
		public MdxInitialSettings()
			: this(new MdxDataSourceOptions())
		{
		}

		internal MdxInitialSettings(MdxDataSourceOptions options)
			: base(options)
		{
		} 

		#endregion // Constructors

		#region Properties

		#region Internal

		internal MdxDataSourceOptions MdxOptions
		{
			get { return this.Options as MdxDataSourceOptions; }
		}

		#endregion // Internal

		#region Public

		/// <summary>
		/// Gets/sets the name of the OLAP catalog to open. A catalog defines the database view of multidimensional
		/// data for a provider. This property sets the initial catalog value in connection string used by the Microsoft OLE DB Provider for
		/// OLAP Services when connecting to the analytical server. This property is  optional for some providers. 
		/// </summary>
		public string Catalog
		{
			get { return MdxOptions.Catalog; }
			set
			{
				VerifyPropertySet("Catalog");

				MdxOptions.Catalog = value;
			}
		}

		/// <summary>
		/// Gets/sets key-value pairs of properties to override during the execution of the multi-dimensional expression.
		/// </summary>
		public Dictionary<string, string> ExecuteProperties
		{
			get { return this.executeProperties; }
			set
			{
				VerifyPropertySet("ExecuteProperties");

				// The same dictionary reference is stored here and in the options, so changes made
				// to it later show through both.
				this.executeProperties = value;

				MdxOptions.ExecuteProperties = value;
			}
		}

		#endregion // Public 

		#endregion // Properties
	}

	#endregion // MdxInitialSettings

	#region Collections

	#region CatalogsCollection

	/// <summary>
	/// Represents a collection of <see cref="Catalog"/> objects.
	/// </summary>
	public class CatalogsCollection : KeyedCollectionBase<Catalog>
	{
		#region Data members

		private IEnumerable<Catalog> list;

		#endregion // Data members

		#region Constructors

		/// <summary>
		/// The sequence is kept as given and only enumerated when CreateTable builds the table.
		/// </summary>
		internal CatalogsCollection(IEnumerable<Catalog> list)
		{
			this.list = list;
		}

		#endregion // Constructors

		#region Methods

		#region Protected

		/// <summary>
		/// Create the internal table using keys which are returned by <see cref="KeyedCollectionBase{TItem}.GetKeyForItem"/>.
		/// </summary>
		protected override void CreateTable()
		{
			// See base implementation first.
			base.CreateTable();

			// Only the first catalog for each UniqueName is kept; later duplicates are skipped and
			// do not throw.
			foreach (Catalog item in this.list)
			{
				if (this.table.ContainsKey(item.UniqueName) == false)
					this.table.Add(item.UniqueName, item);
			}
		}

		#endregion // Protected

		#endregion // Methods
	} 

	#endregion // CatalogsCollection

	#endregion // Collections
}

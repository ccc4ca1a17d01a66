/*
 * Describes a shape data source: two world rectangles, a defer flag, the shapefile and database
 * source strings, and three event references. Each setter stores its value and calls MarkDirty
 * with the C# property name, which matches the keys in ShapeDataSourceDescriptionMetadata.
 */
namespace Infragistics.Win.Description
{
	/// <summary>
	/// Class representing data model for ShapeDataSource
	/// </summary>
	[Infragistics.Portable.Runtime.DontHideAttribute]
	[Infragistics.Portable.Runtime.DontObfuscateAttribute]
	[global::System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.StyleCop.CSharp.OrderingRules", "SA1201:ElementsMustAppearInTheCorrectOrder", Justification = "For performance reasons the fields below are kept towards the end of the class.")]
	public class ShapeDataSourceDescription : Description
	{
		/// <summary>
		/// Gets the type of the meta object
		/// </summary>
		public virtual string Type
		{
			get { return "ShapeDataSource"; }
		}

		/// <summary>
		/// WorldRect and ComputedWorldRect are separate fields; setting one does not touch the
		/// other.
		/// </summary>
		[Infragistics.Portable.Runtime.ClientNameAttribute("worldRect")]
		public RectDescription WorldRect
		{
			get { return _worldRect; }
			set
			{
				_worldRect = value;
				MarkDirty("WorldRect");
			}
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("computedWorldRect")]
		public RectDescription ComputedWorldRect
		{
			get { return _computedWorldRect; }
			set
			{
				_computedWorldRect = value;
				MarkDirty("ComputedWorldRect");
			}
		}

		/// <summary>
		/// DeferImportCompleted is a plain flag here; no behaviour is attached to it in this class.
		/// </summary>
		[Infragistics.Portable.Runtime.ClientNameAttribute("deferImportCompleted")]
		public bool DeferImportCompleted
		{
			get { return _deferImportCompleted; }
			set
			{
				_deferImportCompleted = value;
				MarkDirty("DeferImportCompleted");
			}
		}

		/// <summary>
		/// Source locations are kept as plain strings with no check on null or empty values.
		/// </summary>
		[Infragistics.Portable.Runtime.ClientNameAttribute("shapefileSource")]
		public string ShapefileSource
		{
			get { return _shapefileSource; }
			set
			{
				_shapefileSource = value;
				MarkDirty("ShapefileSource");
			}
		}

		[Infragistics.Portable.Runtime.ClientNameAttribute("databaseSource")]
		public string DatabaseSource
		{
			get { return _databaseSource; }
			set
			{
				_databaseSource = value;
				MarkDirty("DatabaseSource");
			}
		}

		/// <summary>
		/// NativeProperty event references; the metadata maps each to an EventRef entry.
		/// </summary>
		[Infragistics.Portable.Runtime.NativePropertyAttribute]
		[Infragistics.Portable.Runtime.ClientNameAttribute("importPendingRef")]
		public string ImportPendingRef
		{
			get { return _importPending; }
			set
			{
				_importPending = value;
				// Marked dirty as ImportPendingRef even though the backing field is
				// _importPending.
				MarkDirty("ImportPendingRef");
			}
		}

		[Infragistics.Portable.Runtime.NativePropertyAttribute]
		[Infragistics.Portable.Runtime.ClientNameAttribute("importCompletedRef")]
		public string ImportCompletedRef
		{
			get { return _importCompleted; }
			set
			{
				_importCompleted = value;
				MarkDirty("ImportCompletedRef");
			}
		}

		[Infragistics.Portable.Runtime.NativePropertyAttribute]
		[Infragistics.Portable.Runtime.ClientNameAttribute("filterRef")]
		public string FilterRef
		{
			get { return _filter; }
			set
			{
				_filter = value;
				// FilterRef follows the same pattern, stored in _filter.
				MarkDirty("FilterRef");
			}
		}

		// private fields
		private RectDescription _worldRect;
		private RectDescription _computedWorldRect;
		private bool _deferImportCompleted;
		private string _shapefileSource;
		private string _databaseSource;
		/// <summary>
		/// Event-reference fields drop the Ref suffix of their properties and stay null until set.
		/// </summary>
		private string _importPending;
		private string _importCompleted;
		private string _filter;
	}
}

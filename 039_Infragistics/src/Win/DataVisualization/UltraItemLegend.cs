/*
 * Provides a Windows Forms item legend built on LegendBase, with an ItemLegend as the wrapped
 * object. The internal constructor validates the license, then installs a container factory on the
 * view so the legend draws into a CompositeContentProxy over this control. It then calls
 * ProvideContainer. Orientation is kept in a field and pushed to the view only when it changes,
 * and Reset restores it before the base clears the owners.
 */
using Infragistics.Controls.Charts;
using L = Infragistics.Win.DataVisualization.LocalizedStringManager;
using System.Windows.Forms;
using System.ComponentModel;
namespace Infragistics.Win.DataVisualization
{
	/// <summary>
	/// Class representing legend for each data item in <see cref="Series"/>.
	/// </summary>
	[DefaultProperty("Series")]
	[System.Drawing.ToolboxBitmap(typeof(UltraItemLegend),
		"ToolboxBitmaps.CLR4." + "UltraLegend" + ".png")]
	[System.ComponentModel.ToolboxItemAttribute(true)]
	[LicenseProvider(typeof(UltraLicenseProvider))]
	[UltraLicense("UltraItemLegend")]
	public class UltraItemLegend : LegendBase, IUltraLicensedComponent
	{
		#region Private Members

		/// <summary>
		/// Starts at Vertical, the same value that ShouldSerializeOrientation and ResetOrientation
		/// treat as the default.
		/// </summary>
		private System.Windows.Forms.Orientation orientation = Orientation.Vertical;

		#endregion //Private Members
 

		#region Public Properties

		#region Orientation


		/// <summary>
		/// The orientation of the items in the legend
		/// </summary>
		[LocalizedDescription("LD_UltraLegend_P_Orientation")]
		[LocalizedCategory("LC_Behavior")]
		public System.Windows.Forms.Orientation Orientation
		{
			get
			{
				return this.orientation;
			}
			set
			{
				// Assigning the current value skips the view call entirely.
				if (this.orientation != value)
				{
					this.orientation = value;
					this.Implementation.View.SetOrientation( value );
				}
			}
		}

		/// <summary>
		/// Returns a boolean that determines whether the Orientation property should be serialized.
		/// </summary>
		/// <returns>Whether the property should be serialized</returns>
		protected bool ShouldSerializeOrientation()
		{
			return (this.Orientation != Orientation.Vertical);
		}

		/// <summary>
		/// Resets the Orientation Property to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetOrientation()
		{
			this.Orientation = Orientation.Vertical;
		}
		#endregion //Orientation
 

		#endregion //PublicProperties


		#region Constructor

		public UltraItemLegend()
			: this(new ItemLegend())
		{
		}

		#endregion //Constructor

		#region Base Class Overrides

		internal UltraItemLegend(ItemLegend impl) : base(impl)
		{
			// Check license 
			try 
			{ 
				
				// A missing license file is swallowed and leaves license null; any other
				// exception, including a failed validation, propagates out of the constructor.
				this.license = LicenseManager.Validate( typeof(UltraItemLegend), this ) as UltraLicense; 
			} 	
			catch ( System.IO.FileNotFoundException ) { } 

			this.OnCreateImplementation();
		}

		/// <summary>
		/// Hides the base property with a typed one; the cast holds because the only constructors
		/// pass an ItemLegend.
		/// </summary>
		internal new ItemLegend Implementation { get { return (ItemLegend)this._implementation; } }

		private void OnCreateImplementation()
		{
			// The factory is assigned before ProvideContainer runs, so that call can use it; each
			// time the factory is called it builds a new proxy over this control and shows it.
			this.Implementation.View.ViewManager.CreateLegendContainer = () =>
			{
				CompositeContentProxy proxy = new CompositeContentProxy(this);
				proxy.EnsureShown();
				return proxy;
			};
			this.Implementation.ProvideContainer(null);
		}

		/// <summary>
		/// Resets all properties to their default values
		/// </summary>
		public override void Reset()
		{
			// Orientation is reset first, then the base clears both owners.
			this.ResetInternal();

			base.Reset();
		}

		private void ResetInternal()
		{
			this.ResetOrientation();
		}
		#endregion //Base Class Overrides

		#region About
		/// <summary>
		/// Has no value of its own; the attributes make it a design-time entry whose editor is
		/// AboutDialogEditor.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[System.ComponentModel.DesignOnly(true)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[LocalizedDescription("LD_UltraItemLegend_P_About")]
		[LocalizedCategory("LC_Design")]
		[ParenthesizePropertyName(true)]
		[Editor(typeof(AboutDialogEditor), typeof(System.Drawing.Design.UITypeEditor))]
		public object About { get { return null; } }
		#endregion //About

		#region IUltraLicensedComponent Members

		private UltraLicense license;
		
		/// <summary>
		/// Returns the license obtained in the constructor, or null when the license file was not
		/// found.
		/// </summary>
		UltraLicense IUltraLicensedComponent.License
		{
			get { return this.license; }
		}
		#endregion //IUltraLicensedComponent Members
	}
}

/*
 * A WinForms control that wraps a ScaleLegend implementation given to the base class. The
 * constructor validates the license and then calls OnCreateImplementation. That method builds a
 * non-rendering proxy sized to the control, installs a factory for legend containers and hands the
 * proxy to the implementation. Painting drives DoRender, while handle creation and resizing push
 * the control's current Width and Height to the proxy. AutoSize is hidden from designers and
 * forced to false once layout starts.
 */
using System; 
using System.ComponentModel; 
using System.Drawing; 
using System.Windows.Forms; 
using System.Drawing.Design; 

using Infragistics.Win.DataVisualization; 
using Infragistics.Shared; 

using Infragistics.Win.DataVisualization.Design;
using Infragistics.Portable.Interop;
using Infragistics.Portable.Annotations;

namespace Infragistics.Win.DataVisualization
{
	/// <summary>
    /// This object represents the ScaleLegend control 
	/// </summary>
    [ToolboxBitmap(typeof(UltraLegend), "ToolboxBitmaps.CLR4.UltraScaleLegend.png")]
    [System.ComponentModel.DefaultProperty("Series")]
    [ToolboxItem(true)]
    [LicenseProviderAttribute(typeof(UltraLicenseProvider))]
    [UltraLicense("UltraScaleLegend")]
    public class UltraScaleLegend : LegendBase, IUltraLicensedComponent
	{
        /// <summary>
        /// Holds the LicenseManager.Validate result cast with "as". It stays null when that result
        /// is not an UltraLicense or when validation threw FileNotFoundException.
        /// </summary>
        private UltraLicense license;

        /// <summary>
        /// Assigned in OnCreateImplementation; the null checks in the paint, handle and resize
        /// paths cover calls that arrive before that assignment.
        /// </summary>
        internal NonRenderingComponentProxy Proxy { get; set; }

        protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
        {
            // Rendering runs only once a window handle exists; without one, just the base painting
            // happens.
            if (IsHandleCreated)
                this.DoRender();

            base.OnPaint(e);
        }

		#region Properties

		#region Public Properties
		#region AutoSize

		/// <summary>Gets/sets a value that determines whether the control will automatically size to get smaller/larger based on its contents</summary>
		[ System.ComponentModel.DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[ System.ComponentModel.Browsable( false )]
		[ System.ComponentModel.EditorBrowsable( System.ComponentModel.EditorBrowsableState.Never )]
        [System.ComponentModel.DefaultValue(false)]
        public override bool AutoSize
		{
			get { return base.AutoSize; }
            set { base.AutoSize = value; }
		}

		#endregion //AutoSize

		#endregion //Public Properties

		#endregion //Properties

        protected override void InitLayout()
        {
            base.InitLayout();
            // Writes base.AutoSize directly after base layout setup, so the control stays
            // fixed-size even if AutoSize was set to true earlier.
            base.AutoSize = false;
        }

        private void DoRender()
        {
            // Any exception from the hook or the proxy goes to OnRenderError instead of leaving
            // OnPaint; the default OnRenderError does nothing with it.
            try
            {
                // The overridable hook runs first, then the proxy renders.
                this.OnRender();
                if (this.Proxy != null)
                    this.Proxy.OnRender();
            }
            catch (Exception ex)
            {
                this.OnRenderError(ex);
            }
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);

            // Sends the size again when the handle appears, because the size recorded at
            // construction may have changed since.
            if (Proxy != null)
                this.Proxy.OnResize(this.Width, this.Height);
        }

        /// <summary>
        /// Empty by default; derived controls can add drawing that runs before the proxy renders.
        /// </summary>
        protected virtual void OnRender()
        {

        }

        protected virtual void OnRenderError(Exception ex)
        {

        }

        protected override void OnResize(EventArgs eventargs)
        {
            base.OnResize(eventargs);

            // Keeps the proxy's size in step with every resize of the control.
            if(Proxy != null)
                this.Proxy.OnResize(this.Width, this.Height);
        }

		#region Constructor/Destructor
        /// <summary>
		/// Constructor.
		/// </summary>
		public UltraScaleLegend()
            : this(new Infragistics.Controls.Charts.ScaleLegend())
            
		{
      
		}

        /// <summary>
        /// Passing impl to the base constructor sets _implementation, which the Implementation
        /// property casts back.
        /// </summary>
        internal UltraScaleLegend(Infragistics.Controls.Charts.ScaleLegend impl)
            : base((Infragistics.Controls.Charts.ScaleLegend)impl)
        {
            try
            {
                this.license = System.ComponentModel.LicenseManager.Validate(typeof(UltraScaleLegend), this) as UltraLicense;
            }
            catch (System.IO.FileNotFoundException)
            {
            }

            // Runs after the base constructor, so Implementation already returns the ScaleLegend
            // passed in.
            this.OnCreateImplementation();
        }

        internal Infragistics.Controls.Charts.ScaleLegend Implementation
        {
            get
            {
                // The cast holds because both constructors supply a ScaleLegend to the base.
                return (Infragistics.Controls.Charts.ScaleLegend)this._implementation;
            }
        }

        private void OnCreateImplementation()
        {
            this.Proxy = new NonRenderingComponentProxy(this);
            this.Proxy.OnResize(this.Width, this.Height);

            // The factory is set before ProvideContainer is called. Each call builds a new
            // CompositeContentProxy for this control and calls EnsureShown on it before returning
            // it.
            this.Implementation.View.ViewManager.CreateLegendContainer = () =>
                {
                    var result = new CompositeContentProxy(this);
                    result.EnsureShown();
                    return result;
                };
            this.Implementation.ProvideContainer(this.Proxy);
        }

		#endregion //Constructor/Destructor

        /// <summary>
        /// Resets properties to their default values.
        /// </summary>
        public override void Reset()
        {
            // Adds nothing to the base reset.
            base.Reset();
        }


        #region About
        /// <summary>
        /// Invokes the 'About' dialog of the control
        /// </summary>
        /// <remarks>
        /// <para class="note">
        /// It is intended that this property be exposed to a development environment with the browsable attribute set to true 
        /// so that developers can invoke the About dialog from a design time experience. For example, a UI designer might 
        /// include an attribute like this on their control: 
        /// <br></br>
        /// [System.ComponentModel.DesignOnly(true), System.ComponentModel.Browsable(true)]
        /// </para>
        /// </remarks>
        [System.ComponentModel.DesignOnly(true)]
        [LocalizedDescription("LD_UltraScaleLegend_P_About")]
        [LocalizedCategory("LC_Design")]
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.ParenthesizePropertyName(true)]
        [Editor(typeof(AboutDialogEditor), typeof(UITypeEditor))]
        public object About { get { return null; } }
        #endregion


        #region IUltraLicensedComponent Members

        #region UltraLicense

        /// <summary>
        /// Null when license validation failed or returned another type, as set in the constructor.
        /// </summary>
        UltraLicense IUltraLicensedComponent.License
        {
            get { return this.license; }
        }

        #endregion // UltraLicense

        #endregion // IUltraLicensedComponent Members

    }
}

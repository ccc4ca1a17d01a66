using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using Infragistics.Controls.Charts;
using Infragistics.Portable.Annotations;
using Infragistics.Portable.Interop;
using Infragistics.Win.DataVisualization.Design;

namespace Infragistics.Win.DataVisualization
{
	/// <summary>
	/// This is a pie chart that can be configured with settings for transition effects, its axes’ range values, the representation and appearance of its visual elements, and settings related to its underlying data source.
	/// </summary>
    [ToolboxBitmap(typeof(UltraPieChart), "ToolboxBitmaps.CLR4.UltraPieChart.png")]
    [Designer("Infragistics.Win.DataVisualization.Design.DVBaseControlDesigner, Infragistics4.Win.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb")]
    [ToolboxItem(true)]
    [DefaultProperty("DataSource")]
    [DefaultEvent("SliceClick")]
    [LicenseProviderAttribute(typeof(UltraLicenseProvider))]
    [UltraLicense("UltraPieChart")]
    public class UltraPieChart : PieChartBase, IUltraLicensedComponent
    {
        private UltraLicense license;

        /// <summary>
        /// The proxy was sized at construction, possibly before layout. It is resized again once
        /// the handle exists.
        /// </summary>
        protected override void OnHandleCreated(System.EventArgs e)
        {
            base.OnHandleCreated(e);

            if (Proxy != null)
            {
                this.Proxy.OnResize(this.Width, this.Height);
            }
        }

        /// <summary>
        /// Gets or sets the font of text within the series.
        /// </summary>
        /// <remarks>
        /// <para class="body">
        /// Set this property to a <see cref="System.Drawing.Font"/> to specify the font of text within the series.
        /// </para>
        /// </remarks>
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
		public override System.Drawing.Font Font
		{
			get
			{
				return base.Font;
			}
			set
			{
				base.Font = value;
			}
		}

        /// <summary>
        /// Gets or sets the color of text within the series.
        /// </summary>
        /// <remarks> 
        /// <para class="body">
        /// Set this property to a <see cref="System.Drawing.Color"/> to specify the color of text within the series.
        /// </para>
        /// </remarks>
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
		public override System.Drawing.Color ForeColor
		{
			get
			{
				return base.ForeColor;
			}
			set
			{
				base.ForeColor = value;
			}
		}



        public UltraPieChart()
            : this(new Infragistics.Controls.Charts.XamPieChart())
            
        {
      
        }

        internal UltraPieChart(Infragistics.Controls.Charts.XamPieChart impl)
            : base((Infragistics.Controls.Charts.XamPieChart)impl)
        {
            try
            {
                // A missing licence file is swallowed and license stays null. The base constructor
                // has already run by this point.
                this.license = System.ComponentModel.LicenseManager.Validate(typeof(UltraPieChart), this) as UltraLicense;
            }
            catch (System.IO.FileNotFoundException)
            {
            }

            this.OnCreateImplementation();
        }

        internal XamPieChart Implementation
        {
            get
            {
                // The base class stores the engine under a general type. This cast is valid
                // because the constructor always passes an XamPieChart.
                return (XamPieChart)this._implementation;
            }
        }


        private void OnCreateImplementation()
        {

            // The background is set before creating the proxy, and the proxy is sized before
            // ProvideContainer passes it to the engine.
            BackColor = Color.White;
            this.Proxy = new GDIComponentProxy(this);
            this.Proxy.OnResize(this.Width, this.Height);
            this.Implementation.ProvideContainer(this.Proxy);

            // This is a process-wide static shared with the doughnut chart; whichever control is
            // created first installs it.
            if (Infragistics.Controls.Charts.DataContextExternalConversions.Implementation == null)
            {
                Infragistics.Controls.Charts.DataContextExternalConversions.Implementation = new WFChartExternalConversions();
            }

        }

        /// <summary>
        /// Resets properties to their default values.
        /// </summary>
        public override void Reset()
        {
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
        [LocalizedDescription("LD_UltraPieChart_P_About")]
        [LocalizedCategory("LC_Design")]
        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [System.ComponentModel.ParenthesizePropertyName(true)]
        [Editor(typeof(AboutDialogEditor), typeof(UITypeEditor))]
        public object About { get { return null; } }
        #endregion


        #region IUltraLicensedComponent Members

        #region UltraLicense

        UltraLicense IUltraLicensedComponent.License
        {
            get { return this.license; }
        }

        #endregion // UltraLicense

        #endregion // IUltraLicensedComponent Members

    }
}

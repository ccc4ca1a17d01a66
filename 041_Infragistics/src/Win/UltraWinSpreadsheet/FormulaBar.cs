using System;
using System.ComponentModel;
using Infragistics.Shared;
using Infragistics.Win;
using System.Windows.Forms;
using Infragistics.Win.UltraWinSpreadsheet;
using Infragistics.Win.UltraWinSpreadsheet.UIElements;
using Resources = Infragistics.Win.UltraWinSpreadsheet.Resources;
using LocalSR = Infragistics.Win.UltraWinSpreadsheet.Resources;
using System.Drawing.Design;
using System.Drawing;
using Infragistics.Documents.Excel;

namespace Infragistics.Win.UltraWinSpreadsheet
{
	#region FormulaBar

	/// <summary>
	/// An object that exposes the properties, borders, and buttons for the formula bar in an UltraSpreadsheet.
	/// </summary>
	/// <remarks>
	/// The FormulaBar is an element that displays the contents of the active cell. Typically it is arranged directly above the column header area and just below the ribbon. You can control the appearance of this element by setting the public properties exposed by this class.
	/// </remarks>
	/// <seealso cref="UltraSpreadsheet.FormulaBar"/>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class FormulaBar : SubObjectBaseWithAppearanceManager
	{
		private UltraSpreadsheet spreadsheet = null;


		private bool								visible					= true;

		// role properties
		private UIElementBorderStyle				borderStyle				= UIElementBorderStyle.Default;
		private UIElementBorderStyle				borderStyleNameBox		= UIElementBorderStyle.Default;		
		private UIElementBorderStyle				borderStyleButtonsArea	= UIElementBorderStyle.Default;
		private UIElementBorderStyle				borderStyleFormulaTextBox = UIElementBorderStyle.Default;

		/// <summary>
		/// This starts as false, and only the internal setter changes it.
		/// </summary>
		private bool								buttonsEnabled			= false;
	

		//appearance properties
		private bool								expanded				= false;
		/// <summary>
		/// The default is 4 lines, which matters only while the bar is expanded.
		/// </summary>
		private int									heightInLines			= 4;
		/// <summary>
		/// The name box starts at its minimum width, which is also the reset value and the value
		/// treated as not persisted.
		/// </summary>
		private int									nameBoxWidth			= NameBox_MinWidth;


		//size constants
		internal const int NameBox_MinWidth = 102;
		internal const int Button_Area_Horizontal_Spacing = 8;
		

		#region Constructor

		/// <summary>
		/// Initializes a new <see cref="FormulaBar"/>
		/// </summary>
		/// <param name="spreadsheet">The <see cref="UltraSpreadsheet"/> control that the FormulaBar will be a part of</param>
		internal FormulaBar(UltraSpreadsheet spreadsheet)
			: base(spreadsheet.Appearances)
		{
			// The spreadsheet passed in supplies the appearances collection to the base class and
			// is used for every role, cache and measurement lookup.
			this.spreadsheet = spreadsheet;
		}
		#endregion

		#region Base Class Overrides

		#region AppearanceManagerPropIds

		/// <summary>
		/// Returns a list of the appearance properties for the FormulaBar class.
		/// </summary>
		protected override System.Enum[ ] AppearanceManagerPropIds
		{
            get
			{
				// Each appearance property of this class reads and writes its appearance through
				// one of these ids, and the manager handles only ids in this list.
				return new Enum[] { FormulaBarPropertyIds.Appearance,
									FormulaBarPropertyIds.ButtonsAreaAppearance,
									FormulaBarPropertyIds.NameBoxAppearance,
									FormulaBarPropertyIds.NameBoxSplitterAppearance,
									FormulaBarPropertyIds.ButtonAppearance,
									FormulaBarPropertyIds.ButtonHotTrackingAppearance,
									FormulaBarPropertyIds.CancelButtonAppearance,
									FormulaBarPropertyIds.CancelButtonHotTrackingAppearance,
									FormulaBarPropertyIds.EnterButtonAppearance,
									FormulaBarPropertyIds.EnterButtonHotTrackingAppearance,
									FormulaBarPropertyIds.FormulaTextBoxAppearance
								  };

            }
        }
		#endregion
		#endregion

		#region Internal

		/// <summary>
		/// Returns the calculated value of <see cref="FormulaBar.BorderStyle"/>. If FormulaBar.BorderStyle is set to UIElementBorderStyle.Default, then its appropriate role is used to determine UIElementBorderStyle. If there is no appropriate role assigned to FormulaBar, then the value of UIElementBorderStyle.None is returned.
		/// </summary>
		internal UIElementBorderStyle BorderStyleResolved
		{
			get
			{
				object cached;

				UltraSpreadsheet spreadsheet = this.Spreadsheet;
				StyleUtils.CachedProperty cachedPropertyId = StyleUtils.CachedProperty.BorderStyleFormulaBar;

				if (StyleUtils.GetCachedPropertyVal(spreadsheet, cachedPropertyId, out cached) == false)
				{
					UIElementBorderStyle defaultBorderStyle = UIElementBorderStyle.None;
					UIElementBorderStyle borderStyleDefault = this.BorderStyle;

					Infragistics.Win.AppStyling.UIRole role = StyleUtils.GetRole(spreadsheet, StyleUtils.Role.SpreadsheetFormulaBar);
					cached = StyleUtils.CacheBorderStylePropertyValue(spreadsheet, cachedPropertyId, role, borderStyleDefault, defaultBorderStyle);
				}

				return (UIElementBorderStyle)cached;
			}
		}
		internal UIElementBorderStyle BorderStyleNameBoxResolved
		{
			get
			{
				object cached;

				UltraSpreadsheet spreadsheet = this.Spreadsheet;
				StyleUtils.CachedProperty cachedPropertyId = StyleUtils.CachedProperty.BorderStyleFormulaBarNameBox;

				if (StyleUtils.GetCachedPropertyVal(spreadsheet, cachedPropertyId, out cached) == false)
				{
					UIElementBorderStyle defaultBorderStyle = UIElementBorderStyle.Solid;
					UIElementBorderStyle borderStyleDefault = this.BorderStyleNameBox;

					Infragistics.Win.AppStyling.UIRole role = StyleUtils.GetRole(spreadsheet, StyleUtils.Role.SpreadsheetFormulaBarNameBox);
					cached = StyleUtils.CacheBorderStylePropertyValue(spreadsheet, cachedPropertyId, role, borderStyleDefault, defaultBorderStyle);
				}

				return (UIElementBorderStyle)cached;
			}
		}
		internal UIElementBorderStyle BorderStyleButtonsAreaResolved
		{
			get
			{
				object cached;

				UltraSpreadsheet spreadsheet = this.Spreadsheet;
				StyleUtils.CachedProperty cachedPropertyId = StyleUtils.CachedProperty.BorderStyleFormulaBarButtonsArea;

				if (StyleUtils.GetCachedPropertyVal(spreadsheet, cachedPropertyId, out cached) == false)
				{
					UIElementBorderStyle defaultBorderStyle = UIElementBorderStyle.Solid;
					UIElementBorderStyle borderStyleDefault = this.BorderStyleButtonsArea;

					Infragistics.Win.AppStyling.UIRole role = StyleUtils.GetRole(spreadsheet, StyleUtils.Role.SpreadsheetFormulaBarButtonsArea);
					cached = StyleUtils.CacheBorderStylePropertyValue(spreadsheet, cachedPropertyId, role, borderStyleDefault, defaultBorderStyle);
				}

				return (UIElementBorderStyle)cached;
			}
		}
		internal UIElementBorderStyle BorderStyleFormulaTextBoxResolved
		{
			get
			{
				object cached;

				UltraSpreadsheet spreadsheet = this.Spreadsheet;
				StyleUtils.CachedProperty cachedPropertyId = StyleUtils.CachedProperty.BorderStyleFormulaBarFormulaTextBox;

				if (StyleUtils.GetCachedPropertyVal(spreadsheet, cachedPropertyId, out cached) == false)
				{
					UIElementBorderStyle defaultBorderStyle = UIElementBorderStyle.Solid;
					UIElementBorderStyle borderStyleDefault = this.BorderStyleFormulaTextBox;

					Infragistics.Win.AppStyling.UIRole role = StyleUtils.GetRole(spreadsheet, StyleUtils.Role.SpreadsheetFormulaTextBox);
					cached = StyleUtils.CacheBorderStylePropertyValue(spreadsheet, cachedPropertyId, role, borderStyleDefault, defaultBorderStyle);
				}

				return (UIElementBorderStyle)cached;
			}
		}
		internal bool ButtonsEnabled
		{
			get
			{
				return this.buttonsEnabled;
			}
			set
			{
				// Setting the current value does nothing, so no redraw is requested.
				if(value == this.buttonsEnabled)
					return;

				this.buttonsEnabled = value;

				
				// Unlike the public setters, this raises no property change. It only dirties the
				// buttons area element, and if that element is missing, nothing else happens.
				this.SafeDirtyFormulaBarButtonsAreaUIElement();
				
			}
		}
		internal UltraSpreadsheet Spreadsheet
		{
			get { return this.spreadsheet; }
		}

        /// <summary>
        /// Gets the number of lines being displayed in the FormulaBar
        /// </summary>
        internal int HeightInLinesResolved
        {
            get
            {
                // When collapsed, the bar shows one line regardless of HeightInLines.
                if(this.Expanded)
                {
                    return this.HeightInLines;                        
                }
                else
                {
                    return 1;
                }
            }
        }
		#endregion

		#region Public

		#region Membership in AppearanceHolder

		/// <summary>
		/// Provides access to the appearance object which allows for customization of the formula bar.
		/// </summary>
		/// <seealso cref="UltraSpreadsheet.FormulaBar"/>
		/// <seealso cref="FormulaBar.HasAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeAppearance"/>
		/// <seealso cref="FormulaBar.ResetAppearance"/>
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[LocalSR.LocalizedDescription("LD_FormulaBar_P_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase Appearance
		{
			// The getter returns an appearance from the manager. The remarks on the other
			// appearance properties say a null value leads to a new instance being created.
			get { return base.AppearanceManager.GetAppearance((int)FormulaBarPropertyIds.Appearance); }
			set { base.AppearanceManager.SetAppearance((int)FormulaBarPropertyIds.Appearance, value); }
		}

        /// <summary>
        /// Returns true if the Appearance property has been set.
        /// </summary>
        /// <seealso cref="UltraSpreadsheet.FormulaBar"/>
        /// <seealso cref="FormulaBar.Appearance"/>
        /// <seealso cref="FormulaBar.ShouldSerializeAppearance"/>
        /// <seealso cref="FormulaBar.ResetAppearance"/>
        [Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasAppearance
		{
			get { return base.AppearanceManager.HasAppearance((int)FormulaBarPropertyIds.Appearance); }
		}

		/// <summary>
		/// Used by the designer to determine if the Appearance property needs to be persisted.
		/// </summary>
		/// <seealso cref="UltraSpreadsheet.FormulaBar"/>
		/// <seealso cref="FormulaBar.Appearance"/>
		/// <seealso cref="FormulaBar.HasAppearance"/>
		/// <seealso cref="FormulaBar.ResetAppearance"/>
		protected internal bool ShouldSerializeAppearance()
		{
			return base.AppearanceManager.ShouldSerializeAppearance((int)FormulaBarPropertyIds.Appearance);
		}

		/// <summary>
		/// Removes the Appearance object.
		/// </summary>
		/// <seealso cref="UltraSpreadsheet.FormulaBar"/>
		/// <seealso cref="FormulaBar.Appearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeAppearance"/>
		/// <seealso cref="FormulaBar.HasAppearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAppearance()
		{
			base.AppearanceManager.ResetAppearance((int)FormulaBarPropertyIds.Appearance);
		}
		#endregion

        #region BorderStyle
        /// <summary>
        /// Specifies the border style that gets drawn on the element.
        /// </summary>
        /// <code>
        /// //The default value of this property is <b>UIElementBorderStyle.Default</b>. However, this property is not used in determining final drawing.
        /// //This is only used when UIElementBorderStyle.Default it set to it. The property it defaults to depends on which schema is in use.
        /// </code>
        /// <seealso cref="FormulaBar.BorderStyleNameBox"/>
        /// <seealso cref="FormulaBar.BorderStyleButtonsArea"/>
        /// <seealso cref="FormulaBar.BorderStyleFormulaTextBox"/>
        /// <seealso cref="FormulaBar.ShouldSerializeBorderStyle"/>
        /// <seealso cref="FormulaBar.ResetBorderStyle"/>
        [LocalSR.LocalizedDescription("LD_FormulaBar_P_BorderStyle")]
        [LocalSR.LocalizedCategory("LC_Appearance")]
        public UIElementBorderStyle BorderStyle
        {
            get
            {
                return this.borderStyle;
            }
            set
            {
                if(value == this.borderStyle)
                    return;

                // Validation runs before the field is written. The equality check above runs
                // first, so re-setting the current value is never validated.
                SpreadsheetUtilities.ValidateEnum("BorderStyle", typeof(UIElementBorderStyle),value);

                this.borderStyle = value;

                this.NotifyPropChange(FormulaBarPropertyIds.BorderStyle);
            }
        }

		/// <summary>
		/// Used by the designer to determine if the BorderStyle property needs to be persisted.
		/// </summary>
		/// <seealso cref="FormulaBar.BorderStyle"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeBorderStyle() { return this.BorderStyle != UIElementBorderStyle.Default; } 

		/// <summary>
		/// Resets the property to its default value, 'UIElementBorderStyle.Default'
		/// </summary>
		/// <seealso cref="FormulaBar.BorderStyle"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetBorderStyle() { this.BorderStyle = UIElementBorderStyle.Default; } 
		#endregion

		#region BorderStyleNameBox
        /// <summary>
        /// Specifies the border style that gets drawn on the element.
        /// </summary>
        /// <code>
        /// //The default value of this property is <b>UIElementBorderStyle.Default</b>. However, this property is not used in determining final drawing.
        /// //This is only used when UIElementBorderStyle.Default it set to it. The property it defaults to depends on which schema is in use.
        /// </code>
        /// <seealso cref="FormulaBar.BorderStyle"/>
        /// <seealso cref="FormulaBar.BorderStyleButtonsArea"/>
        /// <seealso cref="FormulaBar.BorderStyleFormulaTextBox"/>
        /// <seealso cref="FormulaBar.ShouldSerializeBorderStyleNameBox"/>
        /// <seealso cref="FormulaBar.ResetBorderStyleNameBox"/>
        [LocalSR.LocalizedDescription("LD_FormulaBar_P_BorderStyleNameBox")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		public UIElementBorderStyle BorderStyleNameBox
		{
			get
			{
				return this.borderStyleNameBox;
			}
			set
			{
				if(value == this.borderStyleNameBox)
					return;

				// Validation runs before the field is written, so a rejected value is never
				// stored.
				SpreadsheetUtilities.ValidateEnum("BorderStyleNameBox", typeof(UIElementBorderStyle),value);

				this.borderStyleNameBox = value;

				this.NotifyPropChange(FormulaBarPropertyIds.BorderStyleNameBox);
			}
		}

		/// <summary>
		/// Used by the designer to determine if the BorderStyleNameBox property needs to be persisted.
		/// </summary>
		/// <seealso cref="FormulaBar.BorderStyleNameBox"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeBorderStyleNameBox() { return this.BorderStyleNameBox != UIElementBorderStyle.Default; } 

		/// <summary>
		/// Resets the property to its default value, 'UIElementBorderStyle.Default'
		/// </summary>
		/// <seealso cref="FormulaBar.BorderStyleNameBox"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetBorderStyleNameBox() { this.BorderStyleNameBox = UIElementBorderStyle.Default; } 
		#endregion
        #region BorderStyleButtonsArea
        /// <summary>
        /// Specifies the border style that gets drawn on the element.
        /// </summary>
        /// <code>
        /// //The default value of this property is <b>UIElementBorderStyle.Default</b>. However, this property is not used in determining final drawing.
        /// //This is only used when UIElementBorderStyle.Default it set to it. The property it defaults to depends on which schema is in use.
        /// </code>
        /// <seealso cref="FormulaBar.BorderStyle"/>
        /// <seealso cref="FormulaBar.BorderStyleNameBox"/>
        /// <seealso cref="FormulaBar.BorderStyleFormulaTextBox"/>
        /// <seealso cref="FormulaBar.ShouldSerializeBorderStyleButtonsArea"/>
        /// <seealso cref="FormulaBar.ResetBorderStyleButtonsArea"/>
        [LocalSR.LocalizedDescription("LD_FormulaBar_P_BorderStyleButtonsArea")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		public UIElementBorderStyle BorderStyleButtonsArea
		{
			get
			{
				return this.borderStyleButtonsArea;
			}
			set
			{
				if(value == this.borderStyleButtonsArea)
					return;

				// Validation runs before the field is written, so a rejected value is never
				// stored.
				SpreadsheetUtilities.ValidateEnum("BorderStyleButtonsArea", typeof(UIElementBorderStyle),value);

				this.borderStyleButtonsArea = value;

				this.NotifyPropChange(FormulaBarPropertyIds.BorderStyleButtonsArea);
			}
		}

		/// <summary>
		/// Used by the designer to determine if the BorderStyleButtonsArea property needs to be persisted.
		/// </summary>
		/// <seealso cref="FormulaBar.BorderStyleButtonsArea"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeBorderStyleButtonsArea() { return this.BorderStyleButtonsArea != UIElementBorderStyle.Default; } 

		/// <summary>
		/// Resets the property to its default value, 'UIElementBorderStyle.Default'
		/// </summary>
		/// <seealso cref="FormulaBar.BorderStyleButtonsArea"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetBorderStyleButtonsArea() { this.BorderStyleButtonsArea = UIElementBorderStyle.Default; } 
		#endregion

        #region BorderStyleFormulaTextBox
        /// <summary>
        /// Specifies the border style that gets drawn on the element.
        /// </summary>
        /// <code>
        /// //The default value of this property is <b>UIElementBorderStyle.Default</b>. However, this property is not used in determining final drawing.
        /// //This is only used when UIElementBorderStyle.Default it set to it. The property it defaults to depends on which schema is in use.
        /// </code>
        /// <seealso cref="FormulaBar.BorderStyle"/>
        /// <seealso cref="FormulaBar.BorderStyleNameBox"/>
        /// <seealso cref="FormulaBar.BorderStyleButtonsArea"/>
        /// <seealso cref="FormulaBar.ShouldSerializeBorderStyleFormulaTextBox"/>
        /// <seealso cref="FormulaBar.ResetBorderStyleFormulaTextBox"/>
        [LocalSR.LocalizedDescription("LD_FormulaBar_P_BorderStyleFormulaTextBox")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		public UIElementBorderStyle BorderStyleFormulaTextBox
		{
			get
			{
				return this.borderStyleFormulaTextBox;
			}
			set
			{
				if(value == this.borderStyleFormulaTextBox)
					return;

				// Validation runs before the field is written, so a rejected value is never
				// stored.
				SpreadsheetUtilities.ValidateEnum("BorderStyleFormulaTextBox", typeof(UIElementBorderStyle),value);

				this.borderStyleFormulaTextBox = value;

				this.NotifyPropChange(FormulaBarPropertyIds.BorderStyleFormulaTextBox);
			}
		}

		/// <summary>
		/// Used by the designer to determine if the BorderStyleFormulaTextBox property needs to be persisted.
		/// </summary>
		/// <seealso cref="FormulaBar.BorderStyleFormulaTextBox"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeBorderStyleFormulaTextBox() { return this.BorderStyleFormulaTextBox != UIElementBorderStyle.Default; } 

		/// <summary>
		/// Resets the property to its default value, 'UIElementBorderStyle.Default'
		/// </summary>
		/// <seealso cref="FormulaBar.BorderStyleFormulaTextBox"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetBorderStyleFormulaTextBox() { this.BorderStyleFormulaTextBox = UIElementBorderStyle.Default; } 
		#endregion


		#region For Color Formula Bar Buttons
		#region ButtonAppearance
		/// <summary>
		/// Gets or sets a reference to the object with the appearance properties for the formula bar button.
		/// </summary>
		/// <remarks>
		/// This appearance is shared between both the 'Cancel' and the 'Enter' button.
		/// <para>
		/// Setting this property to null will cause the system to automatically create a new AppearanceBase instance.
		/// </para>
		/// </remarks>
		/// <seealso cref="FormulaBar.CancelButtonAppearance"/>
		/// <seealso cref="FormulaBar.EnterButtonAppearance"/>
		/// <seealso cref="FormulaBar.ButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.HasButtonAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeButtonAppearance"/>
        /// <seealso cref="FormulaBar.ResetButtonAppearance"/>
        [LocalSR.LocalizedCategory("LC_Appearance")]
		[LocalSR.LocalizedDescription("LD_FormulaBar_P_ButtonAppearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase ButtonAppearance
		{
			get { return base.AppearanceManager.GetAppearance((int)FormulaBarPropertyIds.ButtonAppearance); }
			set { base.AppearanceManager.SetAppearance((int)FormulaBarPropertyIds.ButtonAppearance, value); }
		}

        /// <summary>
        /// Returns true if the ButtonAppearance property has been set.
        /// </summary>
        /// <seealso cref="FormulaBar.ButtonAppearance"/>
        /// <seealso cref="FormulaBar.CancelButtonAppearance"/>
		/// <seealso cref="FormulaBar.EnterButtonAppearance"/>
        /// <seealso cref="FormulaBar.ButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.ShouldSerializeButtonAppearance"/>
        /// <seealso cref="FormulaBar.ResetButtonAppearance"/>
        [Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasButtonAppearance
		{
			get { return base.AppearanceManager.HasAppearance((int)FormulaBarPropertyIds.ButtonAppearance); }
		}

		/// <summary>
		/// Used by the designer to determine if the ButtonAppearance property needs to be persisted.
        /// </summary>
        /// <seealso cref="FormulaBar.ButtonAppearance"/>
        /// <seealso cref="FormulaBar.CancelButtonAppearance"/>
		/// <seealso cref="FormulaBar.EnterButtonAppearance"/>
        /// <seealso cref="FormulaBar.ButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.HasButtonAppearance"/>
		/// <seealso cref="FormulaBar.ResetButtonAppearance"/>
		protected internal bool ShouldSerializeButtonAppearance()
		{
			return base.AppearanceManager.ShouldSerializeAppearance((int)FormulaBarPropertyIds.ButtonAppearance);
		}

		/// <summary>
		/// Removes the Appearance object.
		/// </summary>
        /// <seealso cref="FormulaBar.ButtonAppearance"/>
        /// <seealso cref="FormulaBar.CancelButtonAppearance"/>
		/// <seealso cref="FormulaBar.EnterButtonAppearance"/>
        /// <seealso cref="FormulaBar.ButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.HasButtonAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeButtonAppearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetButtonAppearance()
		{
			base.AppearanceManager.ResetAppearance((int)FormulaBarPropertyIds.ButtonAppearance);
		}
		#endregion

		#region ButtonHotTrackingAppearance
		/// <summary>
		/// Gets or sets a reference to the object with the hot tracking appearance properties for the formula bar buttons.
		/// </summary>
		/// <remarks>
		/// This appearance is shared between both the 'Cancel' and the 'Enter' button.
		/// <para>
		/// Setting this property to null will cause the system to automatically create a new AppearanceBase instance.
		/// </para>
		/// </remarks>
		/// <seealso cref="FormulaBar.ButtonAppearance"/>
		/// <seealso cref="FormulaBar.CancelButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.EnterButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.HasButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.ResetButtonHotTrackingAppearance"/>
        [LocalSR.LocalizedCategory("LC_Appearance")]
		[LocalSR.LocalizedDescription("LD_FormulaBar_P_ButtonHotTrackingAppearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase ButtonHotTrackingAppearance
		{
			get { return base.AppearanceManager.GetAppearance((int)FormulaBarPropertyIds.ButtonHotTrackingAppearance); }
			set { base.AppearanceManager.SetAppearance((int)FormulaBarPropertyIds.ButtonHotTrackingAppearance, value); }
		}

        /// <summary>
        /// Returns true if the ButtonHotTrackingAppearance property has been set.
        /// </summary>
        /// <seealso cref="FormulaBar.ButtonAppearance"/>
        /// <seealso cref="FormulaBar.CancelButtonAppearance"/>
		/// <seealso cref="FormulaBar.EnterButtonAppearance"/>
        /// <seealso cref="FormulaBar.ButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.CancelButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.EnterButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.ShouldSerializeButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.ResetButtonHotTrackingAppearance"/>
        [Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasButtonHotTrackingAppearance
		{
			get { return base.AppearanceManager.HasAppearance((int)FormulaBarPropertyIds.ButtonHotTrackingAppearance); }
		}

		/// <summary>
		/// Used by the designer to determine if the ButtonHotTrackingAppearance property needs to be persisted.
        /// </summary>
        /// <seealso cref="FormulaBar.ButtonAppearance"/>
        /// <seealso cref="FormulaBar.CancelButtonAppearance"/>
		/// <seealso cref="FormulaBar.EnterButtonAppearance"/>
        /// <seealso cref="FormulaBar.ButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.CancelButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.EnterButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.HasButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.ResetButtonHotTrackingAppearance"/>
		protected internal bool ShouldSerializeButtonHotTrackingAppearance()
		{
			return base.AppearanceManager.ShouldSerializeAppearance((int)FormulaBarPropertyIds.ButtonHotTrackingAppearance);
		}

		/// <summary>
		/// Removes the Appearance object.
		/// </summary>
        /// <seealso cref="FormulaBar.ButtonAppearance"/>
        /// <seealso cref="FormulaBar.CancelButtonAppearance"/>
		/// <seealso cref="FormulaBar.EnterButtonAppearance"/>
        /// <seealso cref="FormulaBar.ButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.CancelButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.EnterButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.HasButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeButtonHotTrackingAppearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetButtonHotTrackingAppearance()
		{
			base.AppearanceManager.ResetAppearance((int)FormulaBarPropertyIds.ButtonHotTrackingAppearance);
		}
		#endregion

		#endregion
		#region ButtonsAreaAppearance
		/// <summary>
		/// Gets or sets a reference to the object with the appearance properties for the button area of the formula bar.
		/// </summary>
		/// <remarks>
		/// The ButtonsArea is the section of the FormulaBar element which contains the 'Cancel' and 'Enter' buttons.
		/// <para>
		/// Setting this property to null will cause the system to automatically create a new AppearanceBase instance.
		/// </para>
		/// </remarks>
		/// <seealso cref="FormulaBar.HasButtonsAreaAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeButtonsAreaAppearance"/>
        /// <seealso cref="FormulaBar.ResetButtonsAreaAppearance"/>
        [LocalSR.LocalizedCategory("LC_Appearance")]
		[LocalSR.LocalizedDescription("LD_FormulaBar_P_ButtonsAreaAppearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase ButtonsAreaAppearance
		{
			get { return base.AppearanceManager.GetAppearance((int)FormulaBarPropertyIds.ButtonsAreaAppearance); }
			set { base.AppearanceManager.SetAppearance((int)FormulaBarPropertyIds.ButtonsAreaAppearance, value); }
		}

        /// <summary>
        /// Returns true if the ButtonsAreaAppearance property has been set.
        /// </summary>
        /// <seealso cref="FormulaBar.ButtonsAreaAppearance"/>
        /// <seealso cref="FormulaBar.ShouldSerializeButtonsAreaAppearance"/>
        /// <seealso cref="FormulaBar.ResetButtonsAreaAppearance"/>
        [Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasButtonsAreaAppearance
		{
			get { return base.AppearanceManager.HasAppearance((int)FormulaBarPropertyIds.ButtonsAreaAppearance); }
		}

		/// <summary>
		/// Used by the designer to determine if the ButtonsAreaAppearance property needs to be persisted.
		/// </summary>
		/// <seealso cref="FormulaBar.ButtonsAreaAppearance"/>
		/// <seealso cref="FormulaBar.HasButtonsAreaAppearance"/>
		/// <seealso cref="FormulaBar.ResetButtonsAreaAppearance"/>
		protected internal bool ShouldSerializeButtonsAreaAppearance()
		{
			return base.AppearanceManager.ShouldSerializeAppearance((int)FormulaBarPropertyIds.ButtonsAreaAppearance);
		}

		/// <summary>
		/// Removes the Appearance object.
		/// </summary>
		/// <seealso cref="FormulaBar.ButtonsAreaAppearance"/>
		/// <seealso cref="FormulaBar.HasButtonsAreaAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeButtonsAreaAppearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetButtonsAreaAppearance()
		{
			base.AppearanceManager.ResetAppearance((int)FormulaBarPropertyIds.ButtonsAreaAppearance);
		}
		#endregion

		#region For Cancel Formula Bar Button
		#region CancelButtonAppearance
		/// <summary>
		/// Gets or sets a reference to the object with the appearance properties for the cancel button of the formula bar.
		/// </summary>
		/// <remarks>
		/// The 'Cancel' button is the button that does not accept any changes and exits edit mode.
		/// <para>
		/// Setting this property to null will cause the system to automatically create a new AppearanceBase instance.
		/// </para>
		/// </remarks>
		/// <seealso cref="FormulaBar.ButtonAppearance"/>
		/// <seealso cref="FormulaBar.CancelButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.HasCancelButtonAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeCancelButtonAppearance"/>
        /// <seealso cref="FormulaBar.ResetCancelButtonAppearance"/>
        [LocalSR.LocalizedCategory("LC_Appearance")]
		[LocalSR.LocalizedDescription("LD_FormulaBar_P_CancelButtonAppearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase CancelButtonAppearance
		{
			get { return base.AppearanceManager.GetAppearance((int)FormulaBarPropertyIds.CancelButtonAppearance); }
			set { base.AppearanceManager.SetAppearance((int)FormulaBarPropertyIds.CancelButtonAppearance, value); }
		}

        /// <summary>
        /// Returns true if the CancelButtonAppearance property has been set.
        /// </summary>
        /// <seealso cref="FormulaBar.ButtonAppearance"/>
        /// <seealso cref="FormulaBar.CancelButtonAppearance"/>
        /// <seealso cref="FormulaBar.CancelButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.ShouldSerializeCancelButtonAppearance"/>
        /// <seealso cref="FormulaBar.ResetCancelButtonAppearance"/>
        [Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasCancelButtonAppearance
		{
			get { return base.AppearanceManager.HasAppearance((int)FormulaBarPropertyIds.CancelButtonAppearance); }
		}

		/// <summary>
		/// Used by the designer to determine if the CancelButtonAppearance property needs to be persisted.
		/// </summary>
		/// <seealso cref="FormulaBar.ButtonAppearance"/>
		/// <seealso cref="FormulaBar.CancelButtonAppearance"/>
		/// <seealso cref="FormulaBar.CancelButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.HasCancelButtonAppearance"/>
		/// <seealso cref="FormulaBar.ResetCancelButtonAppearance"/>
		protected internal bool ShouldSerializeCancelButtonAppearance()
		{
			return base.AppearanceManager.ShouldSerializeAppearance((int)FormulaBarPropertyIds.CancelButtonAppearance);
		}

		/// <summary>
		/// Removes the Appearance object.
		/// </summary>
		/// <seealso cref="FormulaBar.ButtonAppearance"/>
		/// <seealso cref="FormulaBar.CancelButtonAppearance"/>
		/// <seealso cref="FormulaBar.CancelButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.HasCancelButtonAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeCancelButtonAppearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetCancelButtonAppearance()
		{
			base.AppearanceManager.ResetAppearance((int)FormulaBarPropertyIds.CancelButtonAppearance);
		}
		#endregion

		#region CancelButtonHotTrackingAppearance
		/// <summary>
		/// Gets or sets a reference to the object with the hot tracking appearance properties for the cancel button of the formula bar.
		/// </summary>
		/// <remarks>
		/// The 'Cancel' button is the button that does not accept any changes and exits edit mode.
		/// <para>
		/// Setting this property to null will cause the system to automatically create a new AppearanceBase instance.
		/// </para>
		/// </remarks>
		/// <seealso cref="FormulaBar.ButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.CancelButtonAppearance"/>
		/// <seealso cref="FormulaBar.HasButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.ResetButtonHotTrackingAppearance"/>
        [LocalSR.LocalizedCategory("LC_Appearance")]
		[LocalSR.LocalizedDescription("LD_FormulaBar_P_CancelButtonHotTrackingAppearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase CancelButtonHotTrackingAppearance
		{
			get { return base.AppearanceManager.GetAppearance((int)FormulaBarPropertyIds.CancelButtonHotTrackingAppearance); }
			set { base.AppearanceManager.SetAppearance((int)FormulaBarPropertyIds.CancelButtonHotTrackingAppearance, value); }
		}

        /// <summary>
        /// Returns true if the ButtonHotTrackingAppearance property has been set.
        /// </summary>
        /// <seealso cref="FormulaBar.ButtonAppearance"/>
        /// <seealso cref="FormulaBar.CancelButtonAppearance"/>
        /// <seealso cref="FormulaBar.CancelButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.ShouldSerializeCancelButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.ResetCancelButtonHotTrackingAppearance"/>
        [Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasCancelButtonHotTrackingAppearance
		{
			get { return base.AppearanceManager.HasAppearance((int)FormulaBarPropertyIds.CancelButtonHotTrackingAppearance); }
		}

		/// <summary>
		/// Used by the designer to determine if the CancelButtonHotTrackingAppearance property needs to be persisted.
        /// </summary>
        /// <seealso cref="FormulaBar.ButtonAppearance"/>
        /// <seealso cref="FormulaBar.CancelButtonAppearance"/>
        /// <seealso cref="FormulaBar.ButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.CancelButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.HasCancelButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.ResetCancelButtonHotTrackingAppearance"/>
		protected internal bool ShouldSerializeCancelButtonHotTrackingAppearance()
		{
			return base.AppearanceManager.ShouldSerializeAppearance((int)FormulaBarPropertyIds.CancelButtonHotTrackingAppearance);
		}

		/// <summary>
		/// Removes the Appearance object.
		/// </summary>
        /// <seealso cref="FormulaBar.ButtonAppearance"/>
        /// <seealso cref="FormulaBar.CancelButtonAppearance"/>
        /// <seealso cref="FormulaBar.ButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.CancelButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.HasCancelButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeCancelButtonHotTrackingAppearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetCancelButtonHotTrackingAppearance()
		{
			base.AppearanceManager.ResetAppearance((int)FormulaBarPropertyIds.CancelButtonHotTrackingAppearance);
		}
		#endregion

		#endregion
		#region For Enter Formula Bar Button
		#region EnterButtonAppearance
		/// <summary>
		/// Gets or sets a reference to the object with the appearance properties for the enter button of the formula bar.
		/// </summary>
		/// <remarks>
		/// The 'Enter' button is the button that accepts all of the changes and exits edit mode.
		/// <para>
		/// Setting this property to null will cause the system to automatically create a new AppearanceBase instance.
		/// </para>
		/// </remarks>
		/// <seealso cref="FormulaBar.ButtonAppearance"/>
		/// <seealso cref="FormulaBar.EnterButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.HasEnterButtonAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeEnterButtonAppearance"/>
        /// <seealso cref="FormulaBar.ResetEnterButtonAppearance"/>
        [LocalSR.LocalizedCategory("LC_Appearance")]
		[LocalSR.LocalizedDescription("LD_FormulaBar_P_EnterButtonAppearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase EnterButtonAppearance
		{
			get { return base.AppearanceManager.GetAppearance((int)FormulaBarPropertyIds.EnterButtonAppearance); }
			set { base.AppearanceManager.SetAppearance((int)FormulaBarPropertyIds.EnterButtonAppearance, value); }
		}

        /// <summary>
        /// Returns true if the EnterButtonAppearance property has been set.
        /// </summary>
        /// <seealso cref="FormulaBar.ButtonAppearance"/>
        /// <seealso cref="FormulaBar.EnterButtonAppearance"/>
        /// <seealso cref="FormulaBar.EnterButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.ShouldSerializeEnterButtonAppearance"/>
        /// <seealso cref="FormulaBar.ResetEnterButtonAppearance"/>
        [Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasEnterButtonAppearance
		{
			get { return base.AppearanceManager.HasAppearance((int)FormulaBarPropertyIds.EnterButtonAppearance); }
		}

		/// <summary>
		/// Used by the designer to determine if the EnterButtonAppearance property needs to be persisted.
		/// </summary>
		/// <seealso cref="FormulaBar.ButtonAppearance"/>
		/// <seealso cref="FormulaBar.EnterButtonAppearance"/>
		/// <seealso cref="FormulaBar.EnterButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.HasEnterButtonAppearance"/>
		/// <seealso cref="FormulaBar.ResetEnterButtonAppearance"/>
		protected internal bool ShouldSerializeEnterButtonAppearance()
		{
			return base.AppearanceManager.ShouldSerializeAppearance((int)FormulaBarPropertyIds.EnterButtonAppearance);
		}

		/// <summary>
		/// Removes the Appearance object.
		/// </summary>
		/// <seealso cref="FormulaBar.ButtonAppearance"/>
		/// <seealso cref="FormulaBar.EnterButtonAppearance"/>
		/// <seealso cref="FormulaBar.EnterButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.HasEnterButtonAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeEnterButtonAppearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetEnterButtonAppearance()
		{
			base.AppearanceManager.ResetAppearance((int)FormulaBarPropertyIds.EnterButtonAppearance);
		}
		#endregion

		#region EnterButtonHotTrackingAppearance
		/// <summary>
		/// Gets or sets a reference to the object with the hot tracking appearance properties for the formula bar enter button.
		/// </summary>
		/// <remarks>
		/// The 'Enter' button is the button that accepts all of the changes and exits edit mode.
		/// <para>
		/// Setting this property to null will cause the system to automatically create a new AppearanceBase instance.
		/// </para>
		/// </remarks>
		/// <seealso cref="FormulaBar.ButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.EnterButtonAppearance"/>
		/// <seealso cref="FormulaBar.HasEnterButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeEnterButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.ResetEnterButtonHotTrackingAppearance"/>
        [LocalSR.LocalizedCategory("LC_Appearance")]
		[LocalSR.LocalizedDescription("LD_FormulaBar_P_EnterButtonHotTrackingAppearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase EnterButtonHotTrackingAppearance
		{
			get { return base.AppearanceManager.GetAppearance((int)FormulaBarPropertyIds.EnterButtonHotTrackingAppearance); }
			set { base.AppearanceManager.SetAppearance((int)FormulaBarPropertyIds.EnterButtonHotTrackingAppearance, value); }
		}

        /// <summary>
        /// Returns true if the EnterButtonHotTrackingAppearance property has been set.
        /// </summary>
        /// <seealso cref="FormulaBar.ButtonAppearance"/>
        /// <seealso cref="FormulaBar.EnterButtonAppearance"/>
        /// <seealso cref="FormulaBar.EnterButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.ShouldSerializeEnterButtonHotTrackingAppearance"/>
        /// <seealso cref="FormulaBar.ResetEnterButtonHotTrackingAppearance"/>
        [Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasEnterButtonHotTrackingAppearance
		{
			get { return base.AppearanceManager.HasAppearance((int)FormulaBarPropertyIds.EnterButtonHotTrackingAppearance); }
		}

		/// <summary>
		/// Used by the designer to determine if the EnterButtonHotTrackingAppearance property needs to be persisted.
        /// </summary>
        /// <seealso cref="FormulaBar.ButtonAppearance"/>
        /// <seealso cref="FormulaBar.EnterButtonAppearance"/>
        /// <seealso cref="FormulaBar.EnterButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.HasEnterButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.ResetEnterButtonHotTrackingAppearance"/>
		protected internal bool ShouldSerializeEnterButtonHotTrackingAppearance()
		{
			return base.AppearanceManager.ShouldSerializeAppearance((int)FormulaBarPropertyIds.EnterButtonHotTrackingAppearance);
		}

		/// <summary>
		/// Removes the Appearance object.
		/// </summary>
        /// <seealso cref="FormulaBar.ButtonAppearance"/>
        /// <seealso cref="FormulaBar.EnterButtonAppearance"/>
        /// <seealso cref="FormulaBar.EnterButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.HasEnterButtonHotTrackingAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeEnterButtonHotTrackingAppearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetEnterButtonHotTrackingAppearance()
		{
			base.AppearanceManager.ResetAppearance((int)FormulaBarPropertyIds.EnterButtonHotTrackingAppearance);
		}
		#endregion

		#endregion
		#region Expanded
		/// <summary>
		/// Determines whether the formula bar is expanded or not.
		/// </summary>
		/// <code>
		/// //The default value of this property is <b>false</b>. 
		///
		/// ultraSpreadsheet1.FormulaBar.Expanded = true;
		/// </code>
		/// <seealso cref="FormulaBar.HeightInLines"/>
		/// <seealso cref="FormulaBar.ShouldSerializeExpanded"/>
        /// <seealso cref="FormulaBar.ResetExpanded"/>
        [LocalSR.LocalizedDescription("LD_FormulaBar_P_Expanded")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		public bool Expanded
		{
			get
			{
				return this.expanded;
			}
			set
			{
				// An unchanged value raises no notification, so setting the same value repeatedly
				// does not cause a relayout.
				if(value == this.expanded)
					return;

				this.expanded = value;

				this.NotifyPropChange(FormulaBarPropertyIds.Expanded);
			}
		}

		/// <summary>
		/// Used by the designer to determine if the Expanded property needs to be persisted.
		/// </summary>
		/// <seealso cref="FormulaBar.Expanded"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeExpanded() { return this.expanded; } 

		/// <summary>
		/// Resets the property to its default value, 'False'
		/// </summary>
		/// <seealso cref="FormulaBar.Expanded"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetExpanded() { this.Expanded = false; } 
		#endregion
		#region FormulaTextBoxAppearance
		/// <summary>
		/// Gets or sets a reference to the object with the appearance properties for the formula text box which displays the full formula.
		/// </summary>
		/// <remarks>
		/// The FormulaTextBox is the section of the FormulaBar element which displays the full value of the formula.
		/// <para>
		/// Setting this property to null will cause the system to automatically create a new AppearanceBase instance.
		/// </para>
		/// </remarks>
		/// <seealso cref="FormulaBar.HasFormulaTextBoxAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeFormulaTextBoxAppearance"/>
        /// <seealso cref="FormulaBar.ResetFormulaTextBoxAppearance"/>
        [LocalSR.LocalizedCategory("LC_Appearance")]
		[LocalSR.LocalizedDescription("LD_FormulaBar_P_FormulaTextBoxAppearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase FormulaTextBoxAppearance
		{
			get { return base.AppearanceManager.GetAppearance((int)FormulaBarPropertyIds.FormulaTextBoxAppearance); }
			set { base.AppearanceManager.SetAppearance((int)FormulaBarPropertyIds.FormulaTextBoxAppearance, value); }
		}

        /// <summary>
        /// Returns true if the FormulaTextBoxAppearance property has been set.
        /// </summary>
        /// <seealso cref="FormulaBar.FormulaTextBoxAppearance"/>
        /// <seealso cref="FormulaBar.ShouldSerializeFormulaTextBoxAppearance"/>
        /// <seealso cref="FormulaBar.ResetFormulaTextBoxAppearance"/>
        [Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasFormulaTextBoxAppearance
		{
			get { return base.AppearanceManager.HasAppearance((int)FormulaBarPropertyIds.FormulaTextBoxAppearance); }
		}

		/// <summary>
		/// Used by the designer to determine if the FormulaTextBoxAppearance property needs to be persisted.
		/// </summary>
		/// <seealso cref="FormulaBar.FormulaTextBoxAppearance"/>
		/// <seealso cref="FormulaBar.HasFormulaTextBoxAppearance"/>
		/// <seealso cref="FormulaBar.ResetFormulaTextBoxAppearance"/>
		protected internal bool ShouldSerializeFormulaTextBoxAppearance()
		{
			return base.AppearanceManager.ShouldSerializeAppearance((int)FormulaBarPropertyIds.FormulaTextBoxAppearance);
		}

		/// <summary>
		/// Removes the Appearance object.
		/// </summary>
		/// <seealso cref="FormulaBar.FormulaTextBoxAppearance"/>
		/// <seealso cref="FormulaBar.HasFormulaTextBoxAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeFormulaTextBoxAppearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetFormulaTextBoxAppearance()
		{
			base.AppearanceManager.ResetAppearance((int)FormulaBarPropertyIds.FormulaTextBoxAppearance);
		}
		#endregion
        #region HeightInLines
        /// <summary>
        /// Number of lines of data in the FormulaBar
        /// </summary>
        /// <code>
        /// //The default value of this property is <b>4</b>. 
        ///
        /// ultraSpreadsheet1.FormulaBar.HeightInLines = 5;
        /// </code>
        /// <seealso cref="FormulaBar.Expanded"/>
        /// <seealso cref="FormulaBar.ShouldSerializeHeightInLines"/>
        /// <seealso cref="FormulaBar.ResetHeightInLines"/>
        [LocalSR.LocalizedDescription("LD_FormulaBar_P_HeightInLines")]
        [LocalSR.LocalizedCategory("LC_Appearance")]
        public int HeightInLines
        {
            get
            {
                return this.heightInLines;
            }
            set
            {
                // The setter does no range check, so any integer is stored and later multiplied by
                // the line height when expanded.
                if(value == this.heightInLines)
                    return;

                this.heightInLines = value;

                this.NotifyPropChange(FormulaBarPropertyIds.HeightInLines);
            }
        }

        /// <summary>
        /// Used by the designer to determine if the HeightInLines property needs to be persisted.
        /// </summary>
        /// <seealso cref="FormulaBar.HeightInLines"/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeHeightInLines() {return  this.heightInLines != 4; } 

        /// <summary>
        /// Resets the property to its default value, '4'
        /// </summary>
        /// <seealso cref="FormulaBar.HeightInLines"/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetHeightInLines() { this.HeightInLines = 4; } 
		#endregion

		#region NameBoxAppearance
		/// <summary>
		/// Gets or sets a reference to the object with the appearance properties for the NameBox element of the FormulaBar.
		/// </summary>
		/// <seealso cref="FormulaBar.HasNameBoxAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeNameBoxAppearance"/>
        /// <seealso cref="FormulaBar.ResetNameBoxAppearance"/>
        [LocalSR.LocalizedCategory("LC_Appearance")]
		[LocalSR.LocalizedDescription("LD_FormulaBar_P_NameBoxAppearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase NameBoxAppearance
		{
			get { return base.AppearanceManager.GetAppearance((int)FormulaBarPropertyIds.NameBoxAppearance); }
			set { base.AppearanceManager.SetAppearance((int)FormulaBarPropertyIds.NameBoxAppearance, value); }
		}

        /// <summary>
        /// Returns true if the NameBoxAppearance property has been set.
        /// </summary>
        /// <seealso cref="FormulaBar.NameBoxAppearance"/>
        /// <seealso cref="FormulaBar.ShouldSerializeNameBoxAppearance"/>
        /// <seealso cref="FormulaBar.ResetNameBoxAppearance"/>
        [Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasNameBoxAppearance
		{
			get { return base.AppearanceManager.HasAppearance((int)FormulaBarPropertyIds.NameBoxAppearance); }
		}

		/// <summary>
		/// Used by the designer to determine if the NameBoxAppearance property needs to be persisted.
		/// </summary>
		/// <seealso cref="FormulaBar.NameBoxAppearance"/>
		/// <seealso cref="FormulaBar.HasNameBoxAppearance"/>
		/// <seealso cref="FormulaBar.ResetNameBoxAppearance"/>
		protected internal bool ShouldSerializeNameBoxAppearance()
		{
			return base.AppearanceManager.ShouldSerializeAppearance((int)FormulaBarPropertyIds.NameBoxAppearance);
		}

		/// <summary>
		/// Removes the Appearance object.
		/// </summary>
		/// <seealso cref="FormulaBar.NameBoxAppearance"/>
		/// <seealso cref="FormulaBar.HasNameBoxAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeNameBoxAppearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetNameBoxAppearance()
		{
			base.AppearanceManager.ResetAppearance((int)FormulaBarPropertyIds.NameBoxAppearance);
		}
		#endregion
        #region NameBoxWidth
        /// <summary>
        /// Gets or sets the width of the name box area of the formula bar.
        /// </summary>
        /// <code>
        /// //The default value of this property is <b>102</b>. 
        ///
        /// ultraSpreadsheet1.FormulaBar.NameBoxWidth = 150;
        /// </code>
        /// <seealso cref="FormulaBar.ShouldSerializeNameBoxWidth"/>
        /// <seealso cref="FormulaBar.ResetNameBoxWidth"/>
        [LocalSR.LocalizedDescription("LD_FormulaBar_P_NameBoxWidth")]
        [LocalSR.LocalizedCategory("LC_Appearance")]
        public int NameBoxWidth
        {
            get
            {
                return this.nameBoxWidth;
            }
            set
            {
                // Values are clamped up to the minimum before comparing, so setting 50 stores 102.
                // If the width is already 102, nothing is raised.
                value = Math.Max(value, NameBox_MinWidth);

                if(value == this.nameBoxWidth)
                    return;

                // A change is raised only for a value that differs after clamping.
                this.nameBoxWidth = value;

                this.NotifyPropChange(FormulaBarPropertyIds.NameBoxWidth);
            }
        }

        /// <summary>
        /// Used by the designer to determine if the NameBoxWidth property needs to be persisted.
        /// </summary>
        /// <seealso cref="FormulaBar.NameBoxWidth"/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
		protected bool ShouldSerializeNameBoxWidth() {return  this.nameBoxWidth != FormulaBar.NameBox_MinWidth; } 

        /// <summary>
        /// Resets the property to its default value, 'FormulaBar.NameBox_MinWidth'
        /// </summary>
        /// <seealso cref="FormulaBar.NameBoxWidth"/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetNameBoxWidth() { this.NameBoxWidth = FormulaBar.NameBox_MinWidth; } 
		#endregion
		#region NameBoxSplitterAppearance
		/// <summary>
		/// Gets or sets a reference to the object with the appearance properties for the NameBoxSplitter element of the FormulaBar.
		/// </summary>
		/// <seealso cref="FormulaBar.HasNameBoxSplitterAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeNameBoxSplitterAppearance"/>
        /// <seealso cref="FormulaBar.ResetNameBoxSplitterAppearance"/>
        [LocalSR.LocalizedCategory("LC_Appearance")]
		[LocalSR.LocalizedDescription("LD_FormulaBar_P_NameBoxSplitterAppearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase NameBoxSplitterAppearance
		{
			get { return base.AppearanceManager.GetAppearance((int)FormulaBarPropertyIds.NameBoxSplitterAppearance); }
			set { base.AppearanceManager.SetAppearance((int)FormulaBarPropertyIds.NameBoxSplitterAppearance, value); }
		}

        /// <summary>
        /// Returns true if the NameBoxSplitterAppearance property has been set.
        /// </summary>
        /// <seealso cref="FormulaBar.NameBoxSplitterAppearance"/>
        /// <seealso cref="FormulaBar.ShouldSerializeNameBoxSplitterAppearance"/>
        /// <seealso cref="FormulaBar.ResetNameBoxSplitterAppearance"/>
        [Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasNameBoxSplitterAppearance
		{
			get { return base.AppearanceManager.HasAppearance((int)FormulaBarPropertyIds.NameBoxSplitterAppearance); }
		}

		/// <summary>
		/// Used by the designer to determine if the NameBoxSplitterAppearance property needs to be persisted.
		/// </summary>
		/// <seealso cref="FormulaBar.NameBoxSplitterAppearance"/>
		/// <seealso cref="FormulaBar.HasNameBoxSplitterAppearance"/>
		/// <seealso cref="FormulaBar.ResetNameBoxSplitterAppearance"/>
		protected internal bool ShouldSerializeNameBoxSplitterAppearance()
		{
			return base.AppearanceManager.ShouldSerializeAppearance((int)FormulaBarPropertyIds.NameBoxSplitterAppearance);
		}

		/// <summary>
		/// Removes the Appearance object.
		/// </summary>
		/// <seealso cref="FormulaBar.NameBoxSplitterAppearance"/>
		/// <seealso cref="FormulaBar.HasNameBoxSplitterAppearance"/>
		/// <seealso cref="FormulaBar.ShouldSerializeNameBoxSplitterAppearance"/>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetNameBoxSplitterAppearance()
		{
			base.AppearanceManager.ResetAppearance((int)FormulaBarPropertyIds.NameBoxSplitterAppearance);
		}
		#endregion
        #region Visible

        /// <summary>
        /// Returns or sets a value that determines whether the formula bar of the spreadsheet is visible to end users or not.
        /// </summary>
        /// <code>
        /// //The default value of this property is <b>true</b>. 
        /// 
        /// ultraSpreadsheet1.FormulaBar.Visible = true;
        /// </code>
        /// <seealso cref="FormulaBar.ShouldSerializeVisible"/>
        /// <seealso cref="FormulaBar.ResetVisible"/>
        [LocalSR.LocalizedCategory("LC_Behavior")]
        [LocalSR.LocalizedDescription("LD_FormulaBar_P_Visible")]
        public bool Visible
        {
            get { return this.visible; }
            set
            {
                // An unchanged value raises no notification.
                if (this.visible == value)
                    return;

                this.visible = value;
                this.NotifyPropChange(FormulaBarPropertyIds.Visible);
            }
        }

        /// <summary>
        /// Determines if the property value should be persisted
        /// </summary>
        /// <seealso cref="FormulaBar.Visible"/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        protected bool ShouldSerializeVisible()
        {
            // Only the non-default hidden state is persisted, because the field starts as true.
            return this.Visible == false;
        }

        /// <summary>
        /// Resets the value of property to its default value
        /// </summary>
        /// <seealso cref="FormulaBar.Visible"/>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetVisible()
        {
            this.Visible = true;
        }
		#endregion

		#endregion // Public

		#region Private

		#region GetResolvedButtonsAreaWidth

		/// <summary>
		/// Returns the calculated value of the button area width.
		/// </summary>
		/// <returns>Value of the button area width.</returns>
		internal int GetResolvedButtonsAreaWidth()
		{
			const int NumberOfButtons = 2;

			// There is one gap before, between and after the two buttons, so three gaps: 8 * (2 +
			// 1) = 24 pixels.
			int spaceBetweenButtons = (Button_Area_Horizontal_Spacing) * (NumberOfButtons + 1);
			// Each button is square and as tall as a one-line text box including its bottom
			// padding. With a measured text height of 15, that is 15 + 6 = 21, plus 6 = 27.
			int buttonSize = this.GetResolvedFormulaTextBoxHeight(1);

			// With the numbers above, the width is 27 * 2 + 24 = 78. It follows the resolved text
			// box font, so a larger font widens the buttons area.
			int buttonsAreaWidth = buttonSize * NumberOfButtons + spaceBetweenButtons;

			return buttonsAreaWidth;

		}
		#endregion // GetResolvedButtonsAreaWidth

		#region GetResolvedHeight

		/// <summary>
		/// Returns the calculated height of the element.
		/// </summary>
		/// <returns>Value of the element height.</returns>
		internal int GetResolvedHeight()
		{
			const int PadHeight = 10;
			
			//Get the height of the formula text box area
			int formulaTextBoxAreaHeight = GetResolvedFormulaTextBoxHeight();

			// The pad is added twice, once above and once below the text box area. For example, a
			// collapsed bar with a 21-pixel line gives 21 + 6 (bottom pad) = 27, and 27 + 10 + 10
			// = 47. Expanded to 4 lines it gives 84 + 6 + 20 = 110.
			int resolvedHeight = formulaTextBoxAreaHeight + PadHeight + PadHeight;

			return resolvedHeight;
		}
		#endregion // GetResolvedHeight

		#region GetResolvedFormulaTextBoxHeight

		/// <summary>
		/// Returns the calculated value of the formula text box area height.
		/// </summary>
		/// <param name="numberOfLines">Value of the number of rows that we want to measure.</param>
		/// <param name="includePadding">Value of the variable that determines whether we want to include the padding.</param>
		/// <returns>Value of the formula text box area height.</returns>
		internal int GetResolvedFormulaTextBoxHeight(int numberOfLines, bool includePadding = true)
		{
			UltraSpreadsheet spreadsheet = this.Spreadsheet;
			
			Graphics graphics = null;
			Font font = null;

			//An initial dummy height value assigned
			int oneLineHeight = 0; 

			//Label padding value initialization
			const int labelPadding = 6;


			// The cached graphics and the created font are released even if measuring throws. An
			// exception propagates to the caller, so the zero initial height is never returned.
			try
			{
				//Get the Graphics object to use.
				graphics = DrawUtility.GetCachedGraphics(spreadsheet);

				//Get the appearance data of the FormulaTextBox on the Spreadsheet
				AppearanceData appearanceData = new AppearanceData();
				AppearancePropFlags requestProperties = AppearancePropFlags.FontData;

				// Only font data is requested, because nothing else affects the measurement. The
				// States.None argument means the normal state's font is measured.
				ResolveFormulaTextBoxAppearance(ref appearanceData, ref requestProperties, States.None);			

				// Get the font to measure the string with...
				font = appearanceData.CreateFont(spreadsheet.Font);

				// Use the control font if the font is null...
				Font targetFont = (font != null) ? font : spreadsheet.Font;

				// One line is the measured height of the sample string plus the label padding.
				// Every line count and button size in this class scales from this single value.
				oneLineHeight = spreadsheet.MeasureString(graphics, "Wj", targetFont, 0).Height + labelPadding;

			}
			finally
			{
				// Release the cached graphics...
				if (graphics != null)
				{
					DrawUtility.ReleaseCachedGraphics(graphics);
				}
				if (font != null)
				{
					font.Dispose();
				}
			}

			//Multiply the number of lines * oneLineHeight and store it in FormulaTextBoxAreaHeight
			int formulaTextBoxAreaHeight = oneLineHeight * numberOfLines;

			// Callers that stack lines without the trailing gap pass false, so the 6-pixel bottom
			// pad is left out.
			if (includePadding)
			{
				const int PadBottom = 6;
				formulaTextBoxAreaHeight = formulaTextBoxAreaHeight + PadBottom;
			}

			return formulaTextBoxAreaHeight;
		}

		/// <summary>
		/// Returns the calculated value of the formula text box area height.
		/// </summary>
		/// <returns>Value of the formula text box area height. Useful for when the HeightInLines is set to an value greater than 1.</returns>
		internal int GetResolvedFormulaTextBoxHeight()
		{
			// When collapsed, only one line is measured whatever HeightInLines holds.
			// HeightInLinesResolved applies the same rule, so a change to one should be matched in
			// the other.
			int expandedNumberOfLines = this.Expanded ? this.HeightInLines : 1;	// If the formula bar isn't expanded, only 1 line is shown; overriding property value.
			return GetResolvedFormulaTextBoxHeight(expandedNumberOfLines);
		}

		#endregion // GetResolvedFormulaTextBoxHeight

		#region GetUIElement

		/// <summary>
		/// Returns the UIElement of the FormulaBar element.
		/// </summary>
		/// <returns>UIElement of the FormulaBar element when it has been set; otherwise it returns a null.</returns>
		private FormulaBarUIElement GetUIElement()
		{
			UltraSpreadsheet spreadsheet = this.Spreadsheet;
			// This returns null when there is no spreadsheet or no root element yet. Callers must
			// handle null.
			if (spreadsheet == null)
				return null;

			UIElement spreadsheetUIElement = spreadsheet.UIElement;
			if (spreadsheetUIElement == null)
				return null;

			// The descendant is found by type, so the first FormulaBarUIElement under the root is
			// used.
			return spreadsheetUIElement.GetDescendant(typeof(FormulaBarUIElement)) as FormulaBarUIElement;

		}
		#endregion // GetUIElement

		#region PerformButtonClick

		/// <summary>
		/// Performs the action of the buttons.
		/// </summary>
		/// <param name="formulaBarButtonType">Value of the button so we know which type of button to perform and action for.</param>
		internal void PerformButtonClick(FormulaBarButtonType formulaBarButtonType)
		{
			// Cancel discards the edit and Enter commits it to the active cell. Any other button
			// type does nothing.
			switch(formulaBarButtonType)
			{
				//Cancel button
				case FormulaBarButtonType.Cancel:
					this.Spreadsheet.PerformAction( UltraSpreadsheetAction.ExitEditModeAndDiscardChanges );
					break;
				//Enter button
				case FormulaBarButtonType.Enter:
					this.Spreadsheet.PerformAction( UltraSpreadsheetAction.ExitEditModeAndUpdateActiveCell );
					break;
			}
		}
		#endregion // PerformButtonClick

		#region ResolveAppearance

		internal void ResolveAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, 
			  States state)
		{
			UltraSpreadsheet spreadsheet = this.Spreadsheet;
			StyleUtils.Role role = StyleUtils.Role.SpreadsheetFormulaBar;

			Infragistics.Win.AppStyling.RoleState roleState = Infragistics.Win.AppStyling.RoleState.Normal;

			Infragistics.Win.AppStyling.UIRole uiRole = StyleUtils.GetRole(spreadsheet, role);

			Infragistics.Win.AppStyling.ResolutionOrderInfo resInfo = StyleUtils.GetResolutionOrder(spreadsheet);

			// This is the usual three-step chain. The style role applies before or after the
			// control's own appearance, depending on the resolution order. Defaults apply last and
			// fill only properties that are still unset.
			if (uiRole != null && resInfo.UseStyleBefore)
				uiRole.ResolveAppearance(ref appearance, ref requestedProps, roleState);

			if(resInfo.UseControlInfo)
			{
				// An appearance is merged only if it has been created. This avoids creating an
				// empty appearance object just by reading it.
				if( this.HasAppearance )
					this.Appearance.MergeData( ref appearance, ref requestedProps );
			}

			if (uiRole != null && resInfo.UseStyleAfter)
				uiRole.ResolveAppearance(ref appearance, ref requestedProps, roleState);

			// The defaults run even when the control info is not used, so a white back colour and
			// the fixed border colour still apply when nothing else sets them.
			ResolveDefaultAppearance(ref appearance, ref requestedProps, state);
		}
		#endregion // ResolveAppearance

		#region ResolveDefaultAppearance

		private void ResolveDefaultAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, States state)
		{

			// Both conditions are required: the property is unset and still requested. Clearing
			// the bit afterward marks it as resolved for any later resolver in the chain.
			if ( !appearance.HasPropertyBeenSet( AppearancePropFlags.BackColor ) && 
				0 != ( (long) requestedProps & (long)AppearancePropFlags.BackColor ) 
			)
			{
				// The back colour defaults to white only when it is still requested and unset.
				appearance.BackColor = Color.White;
				requestedProps &= ~AppearancePropFlags.BackColor;
			}
			if ( !appearance.HasPropertyBeenSet( AppearancePropFlags.BorderColor ) && 
				0 != ( (long) requestedProps & (long)AppearancePropFlags.BorderColor ) 
			)
			{
				// This border colour applies only when no style or appearance set one.
				appearance.BorderColor = Color.FromArgb(0xc6, 0xc6, 0xc6);
				requestedProps &= ~AppearancePropFlags.BorderColor;
			}
		}
		#endregion // ResolveDefaultAppearance

		#region ResolveFormulaBarButtonAppearance

		/// <summary>
		/// Resolves the appearance of the 'Cancel' and 'Enter' buttons.
		/// </summary>
		/// <param name="appearance">Appearance object to use.</param>
		/// <param name="requestedProps">Collection of AppearancePropFlags.</param>
		/// <param name="states">State to use.</param>
		/// <param name="formulaBarButtonType">Value of the button we are resolving the appearance for. Either the 'Cancel' or 'Enter' buttons.</param>
		internal void ResolveFormulaBarButtonAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, States states, FormulaBarButtonType formulaBarButtonType)
		{
			UltraSpreadsheet spreadsheet = this.Spreadsheet;
			StyleUtils.Role roleToUse;

			// The role selects which style settings apply. Any value other than Cancel uses the
			// Enter button role.
			switch	(	formulaBarButtonType )
			{
				case FormulaBarButtonType.Cancel:
					roleToUse = StyleUtils.Role.SpreadsheetFormulaBarCancelButton;
					break;
				case FormulaBarButtonType.Enter:
					roleToUse = StyleUtils.Role.SpreadsheetFormulaBarEnterButton;
					break;
				default:
					roleToUse = StyleUtils.Role.SpreadsheetFormulaBarEnterButton;
					break;
			}
			Infragistics.Win.AppStyling.UIRole uiRole = StyleUtils.GetRole(spreadsheet, roleToUse);

			Infragistics.Win.AppStyling.ResolutionOrderInfo resInfo = StyleUtils.GetResolutionOrder(spreadsheet);

			// hot tracking state...
			if ( ( (int)states & (int)States.HotTracking ) == (int)States.HotTracking ) 
			{
				Infragistics.Win.AppStyling.RoleState roleState = Infragistics.Win.AppStyling.RoleState.HotTracked;

				if (uiRole != null && resInfo.UseStyleBefore)
					uiRole.ResolveAppearance(ref appearance, ref requestedProps, roleState);

				if (resInfo.UseControlInfo)
				{
					// The button-specific appearance is merged before the shared button
					// appearance. A property set on the Cancel or Enter appearance therefore
					// overrides the same property on the shared one.
					switch (formulaBarButtonType)
					{
						case FormulaBarButtonType.Cancel:
							if (this.HasCancelButtonHotTrackingAppearance)
								this.CancelButtonHotTrackingAppearance.MergeData(ref appearance, ref requestedProps);
							break;

						case FormulaBarButtonType.Enter:
							if (this.HasEnterButtonHotTrackingAppearance)
								this.EnterButtonHotTrackingAppearance.MergeData(ref appearance, ref requestedProps);
							break;
					}
					if (this.HasButtonHotTrackingAppearance)
						this.ButtonHotTrackingAppearance.MergeData(ref appearance, ref requestedProps);
				}

				if (uiRole != null && resInfo.UseStyleAfter)
					uiRole.ResolveAppearance(ref appearance, ref requestedProps, roleState);

				// The defaults run with the hot-tracking state, so an unset background image gets
				// the hot-tracked image. This also clears the ImageBackground request, so the
				// normal pass cannot replace it.
				this.ResolveFormulaBarButtonDefaultAppearance(ref appearance, ref requestedProps,
					States.HotTracking,
					formulaBarButtonType);
			}

			// The normal pass always runs, even after hot tracking. It resolves whatever the
			// hot-tracked chain left unrequested.
			Infragistics.Win.AppStyling.RoleState state = Infragistics.Win.AppStyling.RoleState.Normal;

			if (uiRole != null && resInfo.UseStyleBefore)
				uiRole.ResolveAppearance(ref appearance, ref requestedProps, state);

			if (resInfo.UseControlInfo)
			{
				// The order is the same as in the hot-tracked pass: the specific appearance, then
				// the shared ButtonAppearance.
				switch (formulaBarButtonType)
				{
					case FormulaBarButtonType.Cancel:
						if (this.HasCancelButtonAppearance)
							this.CancelButtonAppearance.MergeData(ref appearance, ref requestedProps);
						break;

					case FormulaBarButtonType.Enter:
						if (this.HasEnterButtonAppearance)
							this.EnterButtonAppearance.MergeData(ref appearance, ref requestedProps);
						break;
				}
				if (this.HasButtonAppearance)
					this.ButtonAppearance.MergeData(ref appearance, ref requestedProps);
			}

			if (uiRole != null && resInfo.UseStyleAfter)
				uiRole.ResolveAppearance(ref appearance, ref requestedProps, state);

			this.ResolveFormulaBarButtonDefaultAppearance(	ref	appearance, 
															ref	requestedProps, 
															States.None,
															formulaBarButtonType);
		}
		#endregion // ResolveFormulaBarButtonAppearance

		#region ResolveFormulaBarButtonDefaultAppearance

		internal void ResolveFormulaBarButtonDefaultAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, States states, FormulaBarButtonType formulaBarButtonType)
		{
			// Each default is applied only when the property is both unset and still requested.
			// Afterward its request bit is cleared, so later resolvers treat it as resolved.
			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.ImageBackground) &&
				0 != ((long)requestedProps & (long)AppearancePropFlags.ImageBackground)
			)
			{
				// This chooses hot-tracked or normal images by the state flag. A button type other
				// than Cancel or Enter sets no image, but the request bit is still cleared.
				if ( ( (int)states & (int)States.HotTracking ) == (int)States.HotTracking ) 
				{
					switch( formulaBarButtonType)
					{
						case FormulaBarButtonType.Cancel:
							appearance.ImageBackground = SpreadsheetUtilities.GetCachedImage(CachedImages.formulabar_cancel_button_hottracked);
							break;
						case FormulaBarButtonType.Enter:
							appearance.ImageBackground = SpreadsheetUtilities.GetCachedImage(CachedImages.formulabar_enter_button_hottracked);
							break;
					}
				}
				else
				{
					switch( formulaBarButtonType)
					{
						case FormulaBarButtonType.Cancel:
							appearance.ImageBackground = SpreadsheetUtilities.GetCachedImage(CachedImages.formulabar_cancel_button_normal);
							break;
						case FormulaBarButtonType.Enter:
							appearance.ImageBackground = SpreadsheetUtilities.GetCachedImage(CachedImages.formulabar_enter_button_normal);
							break;
					}
				}
				requestedProps &= ~AppearancePropFlags.ImageBackground;
			}

			// The disabled image does not depend on hot tracking. Only the button type selects it.
			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.ImageBackgroundDisabled) &&
				0 != ((long)requestedProps & (long)AppearancePropFlags.ImageBackgroundDisabled)
			)
			{
				switch( formulaBarButtonType)
				{
					case FormulaBarButtonType.Cancel:
						appearance.ImageBackgroundDisabled = SpreadsheetUtilities.GetCachedImage(CachedImages.formulabar_cancel_button_disabled);
						break;
					case FormulaBarButtonType.Enter:
						appearance.ImageBackgroundDisabled = SpreadsheetUtilities.GetCachedImage(CachedImages.formulabar_enter_button_disabled);
						break;
				}
				requestedProps &= ~AppearancePropFlags.ImageBackgroundDisabled;
			}

			// Default images are stretched to fill the button bounds unless a style or appearance
			// sets another background style.
			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.ImageBackgroundStyle) &&
				0 != ((long)requestedProps & (long)AppearancePropFlags.ImageBackgroundStyle)
			)
			{
				appearance.ImageBackgroundStyle = ImageBackgroundStyle.Stretched;
				requestedProps &= ~AppearancePropFlags.ImageBackgroundStyle;
			}
		}

		#endregion // ResolveFormulaBarButtonDefaultAppearance

		#region ResolveButtonsAreaAppearance

		internal void ResolveFormulaButtonsAreaAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, 
			  States states)
		{
			UltraSpreadsheet spreadsheet = this.Spreadsheet;
			StyleUtils.Role role = StyleUtils.Role.SpreadsheetFormulaBarButtonsArea;

			Infragistics.Win.AppStyling.RoleState roleState = Infragistics.Win.AppStyling.RoleState.Normal;

			Infragistics.Win.AppStyling.UIRole uiRole = StyleUtils.GetRole(spreadsheet, role);

			Infragistics.Win.AppStyling.ResolutionOrderInfo resInfo = StyleUtils.GetResolutionOrder(spreadsheet);

			if (uiRole != null && resInfo.UseStyleBefore)
				uiRole.ResolveAppearance(ref appearance, ref requestedProps, roleState);

			if(resInfo.UseControlInfo)
			{
				if( this.HasButtonsAreaAppearance )
					this.ButtonsAreaAppearance.MergeData( ref appearance, ref requestedProps );
			}

			if (uiRole != null && resInfo.UseStyleAfter)
				uiRole.ResolveAppearance(ref appearance, ref requestedProps, roleState);

			// The buttons area defaults add nothing, so unresolved properties stay unset after the
			// chain.
			ResolveFormulaButtonsAreaDefaultAppearance(ref appearance, ref requestedProps, states);
		}

		private void ResolveFormulaButtonsAreaDefaultAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, States states)
		{
		}
		#endregion // ResolveButtonsAreaAppearance

		#region ResolveFormulaTextBoxAppearance

		internal void ResolveFormulaTextBoxAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, 
			States states)
		{
			UltraSpreadsheet spreadsheet = this.Spreadsheet;
			StyleUtils.Role role = StyleUtils.Role.SpreadsheetFormulaTextBox;
			
			Infragistics.Win.AppStyling.RoleState roleState = Infragistics.Win.AppStyling.RoleState.Normal;

			Infragistics.Win.AppStyling.UIRole uiRole = StyleUtils.GetRole(spreadsheet, role);
			
			Infragistics.Win.AppStyling.ResolutionOrderInfo resInfo = StyleUtils.GetResolutionOrder(spreadsheet);

			if (uiRole != null && resInfo.UseStyleBefore)
				uiRole.ResolveAppearance(ref appearance, ref requestedProps, roleState);

			if(resInfo.UseControlInfo)
			{
				if( this.HasFormulaTextBoxAppearance )
					this.FormulaTextBoxAppearance.MergeData( ref appearance, ref requestedProps );
			}

			if (uiRole != null && resInfo.UseStyleAfter)
				uiRole.ResolveAppearance(ref appearance, ref requestedProps, roleState);

			// everything but the font is kept out of the inherited resolution
			AppearancePropFlags nonFontFlags = AppearancePropFlags.AllRender & ~AppearancePropFlags.FontData;

			// mask the non-font flags out of the requested props
			AppearancePropFlags requestedNonFontFlags = requestedProps & nonFontFlags;
			// The removed flags are remembered in requestedNonFontFlags, so exactly those bits can
			// be put back afterward. Bits already resolved by the role or the text box appearance
			// stay cleared.
			requestedProps &= ~requestedNonFontFlags;

			// Then inherit the font from the formula bar and the control
			this.ResolveAppearance(ref appearance, ref requestedProps, States.None );
			if (spreadsheet != null)
				spreadsheet.ResolveAppearance(ref appearance, ref requestedProps, States.None);
			
			//Restore them to the property collection
			 requestedProps |= requestedNonFontFlags;

			ResolveFormulaTextBoxDefaultAppearance(ref appearance, ref requestedProps, states);
		}

		private void ResolveFormulaTextBoxDefaultAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, States states)
		{
			if ( !appearance.HasPropertyBeenSet( AppearancePropFlags.TextTrimming ) && 
				0 != ( (long) requestedProps & (long)AppearancePropFlags.TextTrimming ) 
			)
			{
				// Trimming defaults to word ellipsis, so long formulas are cut at a word boundary
				// when nothing sets trimming.
				appearance.TextTrimming = TextTrimming.WordEllipsis;
				requestedProps &= ~AppearancePropFlags.TextTrimming;
			}
		}
		#endregion // ResolveFormulaTextBoxAppearance

		#region ResolveNameBoxAppearance

		internal void ResolveNameBoxAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, 
			  States states)
		{
			UltraSpreadsheet spreadsheet = this.Spreadsheet;
			StyleUtils.Role role = StyleUtils.Role.SpreadsheetFormulaBarNameBox;

			Infragistics.Win.AppStyling.RoleState roleState = Infragistics.Win.AppStyling.RoleState.Normal;

			Infragistics.Win.AppStyling.UIRole uiRole = StyleUtils.GetRole(spreadsheet, role);
			
			Infragistics.Win.AppStyling.ResolutionOrderInfo resInfo = StyleUtils.GetResolutionOrder(spreadsheet);

			if (uiRole != null && resInfo.UseStyleBefore)
				uiRole.ResolveAppearance(ref appearance, ref requestedProps, roleState);

			if(resInfo.UseControlInfo)
			{
				if( this.HasNameBoxAppearance )
					this.NameBoxAppearance.MergeData( ref appearance, ref requestedProps );
			}

			if (uiRole != null && resInfo.UseStyleAfter)
				uiRole.ResolveAppearance(ref appearance, ref requestedProps, roleState);

			// No name box defaults are applied, so anything the role and appearance leave unset
			// stays unset.
			ResolveNameBoxDefaultAppearance(ref appearance, ref requestedProps, states);
		}

		private void ResolveNameBoxDefaultAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, States states)
		{
		}
		#endregion // ResolveNameBoxAppearance

		#region ResolveNameBoxSplitterAppearance

		internal void ResolveNameBoxSplitterAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, 
			  States states)
		{
			UltraSpreadsheet spreadsheet = this.Spreadsheet;
			StyleUtils.Role role = StyleUtils.Role.SpreadsheetFormulaBarNameBoxSplitter;

			Infragistics.Win.AppStyling.RoleState roleState = Infragistics.Win.AppStyling.RoleState.Normal;

			Infragistics.Win.AppStyling.UIRole uiRole = StyleUtils.GetRole(spreadsheet, role);

			Infragistics.Win.AppStyling.ResolutionOrderInfo resInfo = StyleUtils.GetResolutionOrder(spreadsheet);

			if (uiRole != null && resInfo.UseStyleBefore)
				uiRole.ResolveAppearance(ref appearance, ref requestedProps, roleState);

			if(resInfo.UseControlInfo)
			{
				if( this.HasNameBoxSplitterAppearance )
					this.NameBoxSplitterAppearance.MergeData( ref appearance, ref requestedProps );
			}

			if (uiRole != null && resInfo.UseStyleAfter)
				uiRole.ResolveAppearance(ref appearance, ref requestedProps, roleState);

			// The splitter defaults supply a centered image and a fore colour when they are still
			// requested.
			ResolveNameBoxSplitterDefaultAppearance(ref appearance, ref requestedProps, states);

		}

		private void ResolveNameBoxSplitterDefaultAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, States states)
		{
			// The cached splitter image is used only when no style or appearance provided an
			// image.
			if ( !appearance.HasPropertyBeenSet( AppearancePropFlags.Image ) && 0 != ( (long)requestedProps & (long)AppearancePropFlags.Image ) 
			)
			{
				appearance.Image = SpreadsheetUtilities.GetCachedImage(CachedImages.NameBoxSplitterImage);

				requestedProps &= ~AppearancePropFlags.Image;
			}

			if ( !appearance.HasPropertyBeenSet( AppearancePropFlags.ImageHAlign ) && 
				0 != ( (long)requestedProps & (long)AppearancePropFlags.ImageHAlign ) 
			)
			{
				appearance.ImageHAlign = HAlign.Center;

				requestedProps &= ~AppearancePropFlags.ImageHAlign;
			}

			if ( !appearance.HasPropertyBeenSet( AppearancePropFlags.ImageVAlign ) && 
				0 != ( (long)requestedProps & (long)AppearancePropFlags.ImageVAlign ) 
			)
			{
				appearance.ImageVAlign = VAlign.Middle;

				requestedProps &= ~AppearancePropFlags.ImageVAlign;
			}

			if ( !appearance.HasPropertyBeenSet( AppearancePropFlags.ForeColor ) && 
				0 != ( (long)requestedProps & (long)AppearancePropFlags.ForeColor ) 
			)
			{
				// This fore colour applies only when the chain above left it unset.
				appearance.ForeColor = Color.FromArgb(0xB3, 0xB3, 0xB3);
				requestedProps &= ~AppearancePropFlags.ForeColor;
			}

		}
		#endregion // ResolveNameBoxSplitterAppearance

		#region SafeDirtyFormulaBarUIElement

		internal void SafeDirtyFormulaBarUIElement(bool invalidate = true)
		{
			// The call does nothing when the formula bar element is missing. Otherwise it dirties
			// the element's children and, by default, invalidates them.
			UIElement formulaBarUIElement = this.GetUIElement();

			if (formulaBarUIElement != null)
				formulaBarUIElement.DirtyChildElements(invalidate);
		}
		#endregion // SafeDirtyFormulaBarUIElement

		#region SafeDirtyFormulaBarButtonsAreaUIElement

		private void SafeDirtyFormulaBarButtonsAreaUIElement(bool invalidate = true)
		{
			UIElement formulaBarUIElement = this.GetUIElement();

			if (formulaBarUIElement == null )
				return;

			// The variable is reused to hold the buttons area descendant. If that element is
			// absent, the call returns without dirtying anything.
			formulaBarUIElement = formulaBarUIElement.GetDescendant(typeof(FormulaButtonsAreaUIElement));

			if (formulaBarUIElement == null )
				return;

			formulaBarUIElement.DirtyChildElements(invalidate);
		}
		#endregion // SafeDirtyFormulaBarButtonsAreaUIElement

		#region SafeDirtyNameBoxUIElement

		internal void SafeDirtyNameBoxUIElement(bool invalidate = true)
		{
			UIElement formulaBarUIElement = this.GetUIElement();

			if (formulaBarUIElement == null )
				return;

			// Only the name box descendant is dirtied, not the whole formula bar.
			formulaBarUIElement = formulaBarUIElement.GetDescendant(typeof(NameBoxUIElement));

			if (formulaBarUIElement == null )
				return;

			formulaBarUIElement.DirtyChildElements(invalidate);
		}
		#endregion // SafeDirtyNameBoxUIElement

		#endregion
	}
	#endregion

}

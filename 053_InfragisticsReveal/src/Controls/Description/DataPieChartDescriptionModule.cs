/*
 * Extends the data pie chart description with transition, chart type, tooltip and sizing settings,
 * registers its metadata and a factory for it, and groups the registrations of related modules.
 * DataPieChartDescriptionMetadata.FillMetadata starts from the base chart's entries, adds its own,
 * and finishes with RegisterOtherMetadata; Register then records a constructor and the dictionary
 * under "DataPieChart". DataPieChartDescriptionModule calls the core module first, which registers
 * this chart's metadata and two axis modules, and then registers the series, layer, number
 * abbreviator, interactivity and annotation modules. DataPieChartToolbarDescriptionModule is kept
 * apart and registers only toolbar icons.
 */
namespace Infragistics.Reveal.Controls.Description
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Collections.Generic;
    using System.ComponentModel;
    
    
    /// <summary>
    /// Concrete, unlike its base, so a context can create it through the constructor registered
    /// below. Every property follows the base pattern: store the value, then call MarkDirty with
    /// the property name.
    /// </summary>
    [DontHideAttribute()]
    [DontObfuscateAttribute()]
    public class DataPieChartDescription : DataPieBaseChartDescription
    {
        
        /// <summary>
        /// Both durations are ints that start at 0. Nothing here limits them or fixes a unit.
        /// </summary>
        private int _transitionInDuration;
        
        private int _transitionOutDuration;
        
        /// <summary>
        /// The two easing fields hold reference text; their metadata entries are typed MethodRef,
        /// and TooltipTemplateRef's entry is typed DataRef.
        /// </summary>
        private string _transitionInEasingFunctionRef;
        
        private string _transitionOutEasingFunctionRef;
        
        /// <summary>
        /// The metadata lists only Auto and PieSingleRing for this field, but the setter stores any
        /// string.
        /// </summary>
        private string _chartType;
        
        private bool _isTransitionInEnabled;
        
        private string _transitionInMode;
        
        private string _transitionInSpeedType;
        
        private string _tooltipTemplateRef;
        
        /// <summary>
        /// _width, _height and _background back properties that carry no ClientNameAttribute,
        /// unlike the rest of this class. Their metadata entries are written in
        /// RegisterOtherMetadata.
        /// </summary>
        private string _width;
        
        private string _height;
        
        private string _background;
        
        public DataPieChartDescription()
        {
        }

        [ClientNameAttribute("transitionInDuration")]
        public int TransitionInDuration
        {
            get
            {
                return this._transitionInDuration;
            }
            set
            {
                this._transitionInDuration = value;
                this.MarkDirty("TransitionInDuration");
            }
        }
        
        [ClientNameAttribute("transitionOutDuration")]
        public int TransitionOutDuration
        {
            get
            {
                return this._transitionOutDuration;
            }
            set
            {
                this._transitionOutDuration = value;
                this.MarkDirty("TransitionOutDuration");
            }
        }
        
        [ClientNameAttribute("transitionInEasingFunctionRef")]
        public string TransitionInEasingFunctionRef
        {
            get
            {
                return this._transitionInEasingFunctionRef;
            }
            set
            {
                this._transitionInEasingFunctionRef = value;
                this.MarkDirty("TransitionInEasingFunctionRef");
            }
        }
        
        [ClientNameAttribute("transitionOutEasingFunctionRef")]
        public string TransitionOutEasingFunctionRef
        {
            get
            {
                return this._transitionOutEasingFunctionRef;
            }
            set
            {
                this._transitionOutEasingFunctionRef = value;
                this.MarkDirty("TransitionOutEasingFunctionRef");
            }
        }
        
        [ClientNameAttribute("chartType")]
        public string ChartType
        {
            get
            {
                return this._chartType;
            }
            set
            {
                this._chartType = value;
                this.MarkDirty("ChartType");
            }
        }
        
        [ClientNameAttribute("isTransitionInEnabled")]
        public bool IsTransitionInEnabled
        {
            get
            {
                return this._isTransitionInEnabled;
            }
            set
            {
                this._isTransitionInEnabled = value;
                this.MarkDirty("IsTransitionInEnabled");
            }
        }
        
        [ClientNameAttribute("transitionInMode")]
        public string TransitionInMode
        {
            get
            {
                return this._transitionInMode;
            }
            set
            {
                this._transitionInMode = value;
                this.MarkDirty("TransitionInMode");
            }
        }
        
        [ClientNameAttribute("transitionInSpeedType")]
        public string TransitionInSpeedType
        {
            get
            {
                return this._transitionInSpeedType;
            }
            set
            {
                this._transitionInSpeedType = value;
                this.MarkDirty("TransitionInSpeedType");
            }
        }

        [ClientNameAttribute("tooltipTemplateRef")]
        public string TooltipTemplateRef
        {
            get
            {
                return this._tooltipTemplateRef;
            }
            set
            {
                this._tooltipTemplateRef = value;
                this.MarkDirty("TooltipTemplateRef");
            }
        }
        
        public string Width
        {
            get
            {
                return this._width;
            }
            set
            {
                // Kept as unparsed text, so a value such as "300" is not converted or checked
                // here.
                this._width = value;
                this.MarkDirty("Width");
            }
        }
        
        public string Height
        {
            get
            {
                return this._height;
            }
            set
            {
                this._height = value;
                this.MarkDirty("Height");
            }
        }
        
        public string Background
        {
            get
            {
                return this._background;
            }
            set
            {
                this._background = value;
                this.MarkDirty("Background");
            }
        }

        /// <summary>
        /// Matches the key used by both RegisterDescriptionConstructor and Register, so the name a
        /// description reports is the name it is registered under.
        /// </summary>
        public override string Type
        {
            get
            {
                return "DataPieChart";
            }
        }
    }
    
    /// <summary>
    /// Its dictionary is separate from DataPieBaseChartDescriptionMetadata's. FillMetadata copies
    /// the base entries into it, so the two tables share keys but not instances.
    /// </summary>
    public class DataPieChartDescriptionMetadata
    {
        
        private static System.Collections.Generic.Dictionary<string, string> _metadata;
        
        /// <summary>
        /// Writes entries whose type strings carry a parenthesized prefix before the type name,
        /// plus "_qualifiedName". That key names no property of the description; it records a fully
        /// qualified chart type name. This runs last in FillMetadata, so these writes replace any
        /// same key set earlier.
        /// </summary>
        private static void RegisterOtherMetadata(System.Collections.Generic.Dictionary<string, string> metadata)
        {
            metadata["TooltipTemplateRef"] = "(w:ToolTip)DataRef:String";
            metadata["_qualifiedName"] = "String:Infragistics.Reveal.Controls.Charts.XamDataPieChart";
            metadata["Width"] = "(w:Width/DimensionTransform,xam:Width/DimensionTransform)String";
            metadata["Height"] = "(w:Height/DimensionTransform,xam:Height/DimensionTransform)String";
            metadata["Background"] = "(wf:BackColor/ColorTransform)Brush";
        }
        
        /// <summary>
        /// Uses the same lazy build-then-mark pattern as the base class. The first call fills
        /// _metadata; later calls only consult the context.
        /// </summary>
        private static void EnsureMetadata(TypeDescriptionContext context)
        {
			if (_metadata == null)
			{
				_metadata = new Dictionary<string,string>();
				DataPieChartDescriptionMetadata.FillMetadata(_metadata);
			}

			if ( context.HasMetadata( _metadata ) )
			{
				return;
			}
			context.MarkSeen(_metadata);
        }
		internal static void FillMetadata(System.Collections.Generic.Dictionary<string, string> metadata)
        {
			DataPieBaseChartDescriptionMetadata.FillMetadata(metadata);
            metadata["TransitionInDuration"] = "Number:int";
            metadata["TransitionOutDuration"] = "Number:int";
            // Unlike the base entries, these two type strings carry a parenthesized prefix before
            // the MethodRef type, like the entries in RegisterOtherMetadata.
            metadata["TransitionInEasingFunctionRef"] = "(w:TransitionInEasingFunction,wf:TransitionInEasingFunction)MethodRef";
            metadata["TransitionOutEasingFunctionRef"] = "(w:TransitionOutEasingFunction,wf:TransitionOutEasingFunction)MethodRef";
            metadata["ChartType"] = "ExportedType:string:DataPieChartType";
            metadata["ChartType@names"] = "Auto;PieSingleRing";
            metadata["IsTransitionInEnabled"] = "Boolean";
            metadata["TransitionInMode"] = "ExportedType:string:CategoryTransitionInMode";
            // The property itself accepts any string; this list of names appears only here in the
            // metadata.
            metadata["TransitionInMode@names"] = "Auto;FromZero;SweepFromLeft;SweepFromRight;SweepFromTop;SweepFromBottom;SweepFromCenter;AccordionFromLeft;AccordionFromRight;AccordionFromTop;AccordionFromBottom;Expand;SweepFromCategoryAxisMinimum;SweepFromCategoryAxisMaximum;SweepFromValueAxisMinimum;SweepFromValueAxisMaximum;AccordionFromCategoryAxisMinimum;AccordionFromCategoryAxisMaximum;AccordionFromValueAxisMinimum;AccordionFromValueAxisMaximum;FromParent";
            metadata["TransitionInSpeedType"] = "ExportedType:string:TransitionInSpeedType";
            metadata["TransitionInSpeedType@names"] = "Auto;Normal;ValueScaled;IndexScaled;Random";
            RegisterOtherMetadata(metadata);
        }
        public static void Register(TypeDescriptionContext context)
        {
			DataPieChartDescriptionMetadata.EnsureMetadata(context);
			// The factory lambda creates a new DataPieChartDescription on every call, so instances
			// built through the context are never shared.
			context.RegisterDescriptionConstructor("DataPieChart", new System.Func<object>(() => 
                    {
                        return new DataPieChartDescription();
                    }));
			// Runs after EnsureMetadata, so a non-null, filled dictionary is passed.
			context.Register("DataPieChart", _metadata);
        }
    }
    
    /// <summary>
    /// Registers the chart's metadata and constructor together with the
    /// ProportionalCategoryAngleAxis and NumericRadiusAxis modules. It registers no series or
    /// layers.
    /// </summary>
    [DontObfuscateAttribute()]
    public class DataPieChartCoreDescriptionModule
    {
        
        public static void Register(TypeDescriptionContext context)
        {
            DataPieChartDescriptionMetadata.Register(context);
            ProportionalCategoryAngleAxisDescriptionModule.Register(context);
            NumericRadiusAxisDescriptionModule.Register(context);
        }
    }
	
    [DontObfuscateAttribute()]
    public class DataPieChartDescriptionModule
    {
        
        public static void Register(TypeDescriptionContext context)
        {
			// The core module runs first, and the remaining modules follow in the order written.
			DataPieChartCoreDescriptionModule.Register(context);

            // add series description :
            RadialPieSeriesDescriptionModule.Register(context);

            // add layer descriptions : 
            CrosshairLayerDescriptionModule.Register(context);
            CalloutLayerDescriptionModule.Register(context);
            ItemToolTipLayerDescriptionModule.Register(context);
            CategoryToolTipLayerDescriptionModule.Register(context);
            CategoryHighlightLayerDescriptionModule.Register(context);
            CategoryItemHighlightLayerDescriptionModule.Register(context);
			DataToolTipLayerDescriptionModule.Register(context);
            // The number abbreviator module is registered alongside the layers, after the data
            // tooltip layer.
            NumberAbbreviatorDescriptionModule.Register(context);

			DataChartInteractivityDescriptionModule.Register(context);
			DataChartAnnotationDescriptionModule.Register(context);
		}
    }
    
    [DontObfuscateAttribute()]
    public class DataPieChartToolbarDescriptionModule
    {
        
        /// <summary>
        /// Registers only the toolbar icons module, and nothing from the chart itself.
        /// </summary>
        public static void Register(TypeDescriptionContext context)
        {
			DataChartToolbarIconsDescriptionModule.Register(context);
        }
    }
}

/*
 * Holds the settings of a data-bound pie chart as a flat set of properties, each kept in a private
 * field, and pairs them with a metadata table that gives every property a type string. Each setter
 * stores the new value and then calls MarkDirty with the property's own name, the same string used
 * as that property's key in FillMetadata, so a changed property can be matched to its metadata
 * entry. The metadata class builds its dictionary once, writes these entries over those of
 * RadialBaseChartDescriptionMetadata, and Register hands the dictionary to a
 * TypeDescriptionContext under "DataPieBaseChart". Because the description class is abstract,
 * Register records only metadata and no constructor.
 */
namespace Infragistics.Reveal.Controls.Description
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Collections.Generic;
    using System.ComponentModel;
    
    
    [DontHideAttribute()]
    [DontObfuscateAttribute()]
    public abstract class DataPieBaseChartDescription : RadialBaseChartDescription
    {
        
        /// <summary>
        /// Format string for slice labels. It is one of four format and specifier pairs (slice,
        /// legend slice, others slice and legend others slice). Each pair is stored and marked
        /// dirty on its own, so setting one never changes another.
        /// </summary>
        private string _sliceLabelFormat;
        
        /// <summary>
        /// The setter stores the caller's array reference, not a copy. Later edits to that array's
        /// elements therefore change this description without any MarkDirty call; only assigning a
        /// new array records a change.
        /// </summary>
        private FormatSpecifierDescription[] _sliceLabelFormatSpecifiers;
        
        private string _legendSliceLabelFormat;
        
        private FormatSpecifierDescription[] _legendSliceLabelFormatSpecifiers;
        
        private string _othersSliceLabelFormat;
        
        private FormatSpecifierDescription[] _othersSliceLabelFormatSpecifiers;
        
        private string _legendOthersSliceLabelFormat;
        
        private FormatSpecifierDescription[] _legendOthersSliceLabelFormatSpecifiers;
        
        /// <summary>
        /// Stored without a range check, so zero, negative or NaN values are kept as given;
        /// _radiusExtent below behaves the same way.
        /// </summary>
        private double _innerExtent;
        
        /// <summary>
        /// Kept as plain text rather than an enum. The exported type name and the listed names live
        /// only in the metadata table.
        /// </summary>
        private string _sweepDirection;
        
        private string _sliceLabelPositionMode;
        
        private string _lightSliceLabelColor;
        
        private string _darkSliceLabelColor;
        
        /// <summary>
        /// _valueMemberPath, _labelMemberPath and _legendLabelMemberPath hold path strings. The
        /// metadata types them as plain String, and nothing in this class checks them against any
        /// data.
        /// </summary>
        private string _valueMemberPath;
        
        private string _legendLabelMemberPath;
        
        /// <summary>
        /// _othersCategoryType, _othersCategoryThreshold and _othersCategoryText are independent
        /// fields. The metadata lists Number and Percent as the names for the type. The threshold
        /// is a double with no bounds check.
        /// </summary>
        private string _othersCategoryType;
        
        private double _othersCategoryThreshold;
        
        private string _othersCategoryText;
        
        private string _labelMemberPath;
        
        /// <summary>
        /// The value-axis settings start here and are grouped only by name. Each field is set and
        /// marked dirty separately, so a caller that changes several of them produces one MarkDirty
        /// call per property.
        /// </summary>
        private bool _valueAxisFavorLabellingScaleEnd;
        
        private string _valueAxisAutoRangeBufferMode;
        
        private double _angleAxisInterval;
        
        private double _angleAxisMinorInterval;
        
        private double _valueAxisInterval;
        
        private bool _valueAxisIsLogarithmic;
        
        /// <summary>
        /// The only int among this class's numeric fields. Any int is stored, including 0, 1 or a
        /// negative number, and it starts at 0 because the constructor leaves it unset.
        /// </summary>
        private int _valueAxisLogarithmBase;
        
        /// <summary>
        /// Minimum and maximum are stored independently, so nothing here stops a minimum above the
        /// maximum, for example 100 and 10.
        /// </summary>
        private double _valueAxisMinimumValue;
        
        private double _valueAxisMaximumValue;
        
        private double _valueAxisMinorInterval;
        
        private double _radiusExtent;
        
        private double _startAngle;
        
        /// <summary>
        /// Null and empty strings are both stored as given; no default separator is substituted
        /// here.
        /// </summary>
        private string _sliceLabelContentSeparator;
        
        private string _sliceLabelContentMode;
        
        private string _legendSliceLabelContentMode;
        
        private bool _angleAxisFavorLabellingScaleEnd;
        
        private bool _valueAxisAbbreviateLargeNumbers;
        
        /// <summary>
        /// Another enum-like string; the metadata lists None, Omit, Fade, OmitAndShift and
        /// FadeAndShift, but the setter accepts any text.
        /// </summary>
        private string _markerCollision;
        
        /// <summary>
        /// Assigns nothing, so every field keeps its default value: null strings and arrays, false
        /// flags and zero numbers, until a setter runs.
        /// </summary>
        public DataPieBaseChartDescription()
        {
        }

        [ClientNameAttribute("sliceLabelFormat")]
        public string SliceLabelFormat
        {
            get
            {
                return this._sliceLabelFormat;
            }
            set
            {
                this._sliceLabelFormat = value;
                // MarkDirty runs after the assignment, so the field already holds the new value
                // when the change is recorded. No comparison with the old value is made, so
                // assigning an equal value still calls MarkDirty.
                this.MarkDirty("SliceLabelFormat");
            }
        }
        
        [ClientNameAttribute("sliceLabelFormatSpecifiers")]
        public FormatSpecifierDescription[] SliceLabelFormatSpecifiers
        {
            get
            {
                return this._sliceLabelFormatSpecifiers;
            }
            set
            {
                this._sliceLabelFormatSpecifiers = value;
                this.MarkDirty("SliceLabelFormatSpecifiers");
            }
        }
        
        [ClientNameAttribute("legendSliceLabelFormat")]
        public string LegendSliceLabelFormat
        {
            get
            {
                return this._legendSliceLabelFormat;
            }
            set
            {
                this._legendSliceLabelFormat = value;
                this.MarkDirty("LegendSliceLabelFormat");
            }
        }
        
        [ClientNameAttribute("legendSliceLabelFormatSpecifiers")]
        public FormatSpecifierDescription[] LegendSliceLabelFormatSpecifiers
        {
            get
            {
                return this._legendSliceLabelFormatSpecifiers;
            }
            set
            {
                this._legendSliceLabelFormatSpecifiers = value;
                this.MarkDirty("LegendSliceLabelFormatSpecifiers");
            }
        }
        
        [ClientNameAttribute("othersSliceLabelFormat")]
        public string OthersSliceLabelFormat
        {
            get
            {
                return this._othersSliceLabelFormat;
            }
            set
            {
                this._othersSliceLabelFormat = value;
                this.MarkDirty("OthersSliceLabelFormat");
            }
        }
        
        [ClientNameAttribute("othersSliceLabelFormatSpecifiers")]
        public FormatSpecifierDescription[] OthersSliceLabelFormatSpecifiers
        {
            get
            {
                return this._othersSliceLabelFormatSpecifiers;
            }
            set
            {
                this._othersSliceLabelFormatSpecifiers = value;
                this.MarkDirty("OthersSliceLabelFormatSpecifiers");
            }
        }
        
        [ClientNameAttribute("legendOthersSliceLabelFormat")]
        public string LegendOthersSliceLabelFormat
        {
            get
            {
                return this._legendOthersSliceLabelFormat;
            }
            set
            {
                this._legendOthersSliceLabelFormat = value;
                this.MarkDirty("LegendOthersSliceLabelFormat");
            }
        }
        
        [ClientNameAttribute("legendOthersSliceLabelFormatSpecifiers")]
        public FormatSpecifierDescription[] LegendOthersSliceLabelFormatSpecifiers
        {
            get
            {
                return this._legendOthersSliceLabelFormatSpecifiers;
            }
            set
            {
                this._legendOthersSliceLabelFormatSpecifiers = value;
                this.MarkDirty("LegendOthersSliceLabelFormatSpecifiers");
            }
        }
        
        [ClientNameAttribute("innerExtent")]
        public double InnerExtent
        {
            get
            {
                return this._innerExtent;
            }
            set
            {
                this._innerExtent = value;
                // Example: setting InnerExtent to 0.5 stores 0.5 and passes "InnerExtent" to
                // MarkDirty. That is the key under which FillMetadata records "Number:double".
                this.MarkDirty("InnerExtent");
            }
        }
        
        [ClientNameAttribute("sweepDirection")]
        public string SweepDirection
        {
            get
            {
                return this._sweepDirection;
            }
            set
            {
                this._sweepDirection = value;
                // The value is not checked against the Auto, Clockwise and Counterclockwise names
                // listed in the metadata; a misspelled name is stored and marked dirty like a
                // valid one.
                this.MarkDirty("SweepDirection");
            }
        }
        
        [ClientNameAttribute("sliceLabelPositionMode")]
        public string SliceLabelPositionMode
        {
            get
            {
                return this._sliceLabelPositionMode;
            }
            set
            {
                this._sliceLabelPositionMode = value;
                this.MarkDirty("SliceLabelPositionMode");
            }
        }
        
        [ClientNameAttribute("lightSliceLabelColor")]
        public string LightSliceLabelColor
        {
            get
            {
                return this._lightSliceLabelColor;
            }
            set
            {
                this._lightSliceLabelColor = value;
                this.MarkDirty("LightSliceLabelColor");
            }
        }
        
        [ClientNameAttribute("darkSliceLabelColor")]
        public string DarkSliceLabelColor
        {
            get
            {
                return this._darkSliceLabelColor;
            }
            set
            {
                this._darkSliceLabelColor = value;
                this.MarkDirty("DarkSliceLabelColor");
            }
        }
        
        [ClientNameAttribute("valueMemberPath")]
        public string ValueMemberPath
        {
            get
            {
                return this._valueMemberPath;
            }
            set
            {
                this._valueMemberPath = value;
                this.MarkDirty("ValueMemberPath");
            }
        }
        
        [ClientNameAttribute("legendLabelMemberPath")]
        public string LegendLabelMemberPath
        {
            get
            {
                return this._legendLabelMemberPath;
            }
            set
            {
                this._legendLabelMemberPath = value;
                this.MarkDirty("LegendLabelMemberPath");
            }
        }
        
        [ClientNameAttribute("othersCategoryType")]
        public string OthersCategoryType
        {
            get
            {
                return this._othersCategoryType;
            }
            set
            {
                this._othersCategoryType = value;
                this.MarkDirty("OthersCategoryType");
            }
        }
        
        [ClientNameAttribute("othersCategoryThreshold")]
        public double OthersCategoryThreshold
        {
            get
            {
                return this._othersCategoryThreshold;
            }
            set
            {
                this._othersCategoryThreshold = value;
                // For example, a threshold of 5 is stored as 5.0 whether OthersCategoryType is
                // Number, Percent or unset, because the two properties are never read together
                // here.
                this.MarkDirty("OthersCategoryThreshold");
            }
        }
        
        [ClientNameAttribute("othersCategoryText")]
        public string OthersCategoryText
        {
            get
            {
                return this._othersCategoryText;
            }
            set
            {
                this._othersCategoryText = value;
                this.MarkDirty("OthersCategoryText");
            }
        }
        
        [ClientNameAttribute("labelMemberPath")]
        public string LabelMemberPath
        {
            get
            {
                return this._labelMemberPath;
            }
            set
            {
                this._labelMemberPath = value;
                this.MarkDirty("LabelMemberPath");
            }
        }
        
        [ClientNameAttribute("valueAxisFavorLabellingScaleEnd")]
        public bool ValueAxisFavorLabellingScaleEnd
        {
            get
            {
                return this._valueAxisFavorLabellingScaleEnd;
            }
            set
            {
                this._valueAxisFavorLabellingScaleEnd = value;
                this.MarkDirty("ValueAxisFavorLabellingScaleEnd");
            }
        }
        
        [ClientNameAttribute("valueAxisAutoRangeBufferMode")]
        public string ValueAxisAutoRangeBufferMode
        {
            get
            {
                return this._valueAxisAutoRangeBufferMode;
            }
            set
            {
                this._valueAxisAutoRangeBufferMode = value;
                this.MarkDirty("ValueAxisAutoRangeBufferMode");
            }
        }
        
        [ClientNameAttribute("angleAxisInterval")]
        public double AngleAxisInterval
        {
            get
            {
                return this._angleAxisInterval;
            }
            set
            {
                this._angleAxisInterval = value;
                this.MarkDirty("AngleAxisInterval");
            }
        }
        
        [ClientNameAttribute("angleAxisMinorInterval")]
        public double AngleAxisMinorInterval
        {
            get
            {
                return this._angleAxisMinorInterval;
            }
            set
            {
                this._angleAxisMinorInterval = value;
                this.MarkDirty("AngleAxisMinorInterval");
            }
        }
        
        [ClientNameAttribute("valueAxisInterval")]
        public double ValueAxisInterval
        {
            get
            {
                return this._valueAxisInterval;
            }
            set
            {
                this._valueAxisInterval = value;
                this.MarkDirty("ValueAxisInterval");
            }
        }
        
        [ClientNameAttribute("valueAxisIsLogarithmic")]
        public bool ValueAxisIsLogarithmic
        {
            get
            {
                return this._valueAxisIsLogarithmic;
            }
            set
            {
                this._valueAxisIsLogarithmic = value;
                // Setting this flag leaves ValueAxisLogarithmBase unchanged, so the base can still
                // be 0 while the flag is true.
                this.MarkDirty("ValueAxisIsLogarithmic");
            }
        }
        
        [ClientNameAttribute("valueAxisLogarithmBase")]
        public int ValueAxisLogarithmBase
        {
            get
            {
                return this._valueAxisLogarithmBase;
            }
            set
            {
                this._valueAxisLogarithmBase = value;
                this.MarkDirty("ValueAxisLogarithmBase");
            }
        }
        
        [ClientNameAttribute("valueAxisMinimumValue")]
        public double ValueAxisMinimumValue
        {
            get
            {
                return this._valueAxisMinimumValue;
            }
            set
            {
                this._valueAxisMinimumValue = value;
                this.MarkDirty("ValueAxisMinimumValue");
            }
        }
        
        [ClientNameAttribute("valueAxisMaximumValue")]
        public double ValueAxisMaximumValue
        {
            get
            {
                return this._valueAxisMaximumValue;
            }
            set
            {
                this._valueAxisMaximumValue = value;
                this.MarkDirty("ValueAxisMaximumValue");
            }
        }
        
        [ClientNameAttribute("valueAxisMinorInterval")]
        public double ValueAxisMinorInterval
        {
            get
            {
                return this._valueAxisMinorInterval;
            }
            set
            {
                this._valueAxisMinorInterval = value;
                this.MarkDirty("ValueAxisMinorInterval");
            }
        }
        
        [ClientNameAttribute("radiusExtent")]
        public double RadiusExtent
        {
            get
            {
                return this._radiusExtent;
            }
            set
            {
                this._radiusExtent = value;
                this.MarkDirty("RadiusExtent");
            }
        }
        
        [ClientNameAttribute("startAngle")]
        public double StartAngle
        {
            get
            {
                return this._startAngle;
            }
            set
            {
                this._startAngle = value;
                // Any double is accepted, with no wrapping into a range; for example, 450 stays
                // 450.
                this.MarkDirty("StartAngle");
            }
        }
        
        [ClientNameAttribute("sliceLabelContentSeparator")]
        public string SliceLabelContentSeparator
        {
            get
            {
                return this._sliceLabelContentSeparator;
            }
            set
            {
                this._sliceLabelContentSeparator = value;
                this.MarkDirty("SliceLabelContentSeparator");
            }
        }
        
        [ClientNameAttribute("sliceLabelContentMode")]
        public string SliceLabelContentMode
        {
            get
            {
                return this._sliceLabelContentMode;
            }
            set
            {
                this._sliceLabelContentMode = value;
                this.MarkDirty("SliceLabelContentMode");
            }
        }
        
        [ClientNameAttribute("legendSliceLabelContentMode")]
        public string LegendSliceLabelContentMode
        {
            get
            {
                return this._legendSliceLabelContentMode;
            }
            set
            {
                this._legendSliceLabelContentMode = value;
                this.MarkDirty("LegendSliceLabelContentMode");
            }
        }
        
        [ClientNameAttribute("angleAxisFavorLabellingScaleEnd")]
        public bool AngleAxisFavorLabellingScaleEnd
        {
            get
            {
                return this._angleAxisFavorLabellingScaleEnd;
            }
            set
            {
                this._angleAxisFavorLabellingScaleEnd = value;
                this.MarkDirty("AngleAxisFavorLabellingScaleEnd");
            }
        }
        
        [ClientNameAttribute("valueAxisAbbreviateLargeNumbers")]
        public bool ValueAxisAbbreviateLargeNumbers
        {
            get
            {
                return this._valueAxisAbbreviateLargeNumbers;
            }
            set
            {
                this._valueAxisAbbreviateLargeNumbers = value;
                this.MarkDirty("ValueAxisAbbreviateLargeNumbers");
            }
        }
        
        [ClientNameAttribute("markerCollision")]
        public string MarkerCollision
        {
            get
            {
                return this._markerCollision;
            }
            set
            {
                this._markerCollision = value;
                this.MarkDirty("MarkerCollision");
            }
        }

        /// <summary>
        /// Returns the same literal that DataPieBaseChartDescriptionMetadata.Register uses as its
        /// key. DataPieChartDescription overrides it with "DataPieChart", so an instance reports
        /// the name of its most derived described type.
        /// </summary>
        public override string Type
        {
            get
            {
                return "DataPieBaseChart";
            }
        }
    }
    
    /// <summary>
    /// Keeps one static dictionary that maps property names, and "Name@qualifier" keys, to type
    /// strings. The same instance is handed to every context that registers this type.
    /// </summary>
    public class DataPieBaseChartDescriptionMetadata
    {
        
        /// <summary>
        /// Null until the first EnsureMetadata call, which creates and fills it. After that the
        /// same instance is reused, and it is never refilled or cleared here.
        /// </summary>
        private static System.Collections.Generic.Dictionary<string, string> _metadata;

		/// <summary>
		/// Builds the dictionary on first use and then consults the context. If the context reports
		/// that it already has this dictionary, the method returns; otherwise the dictionary is
		/// marked seen on that context. Either way _metadata is non-null on return, which Register
		/// depends on.
		/// </summary>
		private static void EnsureMetadata(TypeDescriptionContext context)
		{
			if (_metadata == null)
			{
				_metadata = new Dictionary<string,string>();
				DataPieBaseChartDescriptionMetadata.FillMetadata(_metadata);
			}

			if ( context.HasMetadata( _metadata ) )
			{
				return;
			}
			context.MarkSeen(_metadata);
		}
        /// <summary>
        /// Writes the base radial entries first and this class's own entries after them. Dictionary
        /// indexer assignment replaces an existing value, so any key written by both ends with the
        /// value set here. DataPieChartDescriptionMetadata.FillMetadata calls this method with its
        /// own dictionary, so entries accumulate down the hierarchy.
        /// </summary>
        internal static void FillMetadata(System.Collections.Generic.Dictionary<string, string> metadata)
        {
			RadialBaseChartDescriptionMetadata.FillMetadata(metadata);
            metadata["SliceLabelFormat"] = "String";
            // Array properties are typed as "Collection:" followed by colon-separated type names.
            // The companion "@mustSetInCode" key holds a semicolon-separated list of platform
            // names: five here, the same five for each of the four specifier arrays.
            metadata["SliceLabelFormatSpecifiers"] = "Collection:FormatSpecifier:FormatSpecifierCollection:FormatSpecifier";
            metadata["SliceLabelFormatSpecifiers@mustSetInCode"] = "WebComponents;Blazor;React;WPF;Angular";
            metadata["LegendSliceLabelFormat"] = "String";
            metadata["LegendSliceLabelFormatSpecifiers"] = "Collection:FormatSpecifier:FormatSpecifierCollection:FormatSpecifier";
            metadata["LegendSliceLabelFormatSpecifiers@mustSetInCode"] = "WebComponents;Blazor;React;WPF;Angular";
            metadata["OthersSliceLabelFormat"] = "String";
            metadata["OthersSliceLabelFormatSpecifiers"] = "Collection:FormatSpecifier:FormatSpecifierCollection:FormatSpecifier";
            metadata["OthersSliceLabelFormatSpecifiers@mustSetInCode"] = "WebComponents;Blazor;React;WPF;Angular";
            metadata["LegendOthersSliceLabelFormat"] = "String";
            metadata["LegendOthersSliceLabelFormatSpecifiers"] = "Collection:FormatSpecifier:FormatSpecifierCollection:FormatSpecifier";
            metadata["LegendOthersSliceLabelFormatSpecifiers@mustSetInCode"] = "WebComponents;Blazor;React;WPF;Angular";
            metadata["InnerExtent"] = "Number:double";
            // Enum-like string settings use "ExportedType:string:<type>" together with a
            // "<Property>@names" key that lists the names, separated by semicolons. Example:
            // SweepDirection lists three names, Auto, Clockwise and Counterclockwise.
            metadata["SweepDirection"] = "ExportedType:string:PieChartSweepDirection";
            metadata["SweepDirection@names"] = "Auto;Clockwise;Counterclockwise";
            metadata["SliceLabelPositionMode"] = "ExportedType:string:CalloutCollisionMode";
            // Eight names are listed under the exported type CalloutCollisionMode.
            metadata["SliceLabelPositionMode@names"] = "Auto;SimulatedAnnealing;Greedy;GreedyCenterOfMass;RadialBestFit;RadialInsideEnd;RadialOutsideEnd;RadialCenter";
            // The two label colors are typed "Brush" here even though their properties are
            // declared as strings.
            metadata["LightSliceLabelColor"] = "Brush";
            metadata["DarkSliceLabelColor"] = "Brush";
            metadata["ValueMemberPath"] = "String";
            metadata["LegendLabelMemberPath"] = "String";
            metadata["OthersCategoryType"] = "ExportedType:string:OthersCategoryType";
            metadata["OthersCategoryType@names"] = "Number;Percent";
            metadata["OthersCategoryThreshold"] = "Number:double";
            metadata["OthersCategoryText"] = "String";
            metadata["LabelMemberPath"] = "String";
            metadata["ValueAxisFavorLabellingScaleEnd"] = "Boolean";
            metadata["ValueAxisAutoRangeBufferMode"] = "ExportedType:string:AxisRangeBufferMode";
            metadata["ValueAxisAutoRangeBufferMode@names"] = "Auto;Series;SeriesMinimum;SeriesMaximum;None";
            metadata["AngleAxisInterval"] = "Number:double";
            metadata["AngleAxisMinorInterval"] = "Number:double";
            metadata["ValueAxisInterval"] = "Number:double";
            metadata["ValueAxisIsLogarithmic"] = "Boolean";
            // The only "Number:int" entry added here, matching the int ValueAxisLogarithmBase;
            // every other numeric setting added in this method is "Number:double".
            metadata["ValueAxisLogarithmBase"] = "Number:int";
            metadata["ValueAxisMinimumValue"] = "Number:double";
            metadata["ValueAxisMaximumValue"] = "Number:double";
            metadata["ValueAxisMinorInterval"] = "Number:double";
            metadata["RadiusExtent"] = "Number:double";
            metadata["StartAngle"] = "Number:double";
            metadata["SliceLabelContentSeparator"] = "String";
            metadata["SliceLabelContentMode"] = "ExportedType:string:RadialLabelMode";
            // SliceLabelContentMode and LegendSliceLabelContentMode share the exported type
            // RadialLabelMode and the same nine names, but they are separate keys, so they are
            // stored and marked dirty independently.
            metadata["SliceLabelContentMode@names"] = "Auto;Normal;Value;Percentage;ValueAndPercentage;Label;LabelAndValue;LabelAndPercentage;LabelAndValueAndPercentage";
            metadata["LegendSliceLabelContentMode"] = "ExportedType:string:RadialLabelMode";
            metadata["LegendSliceLabelContentMode@names"] = "Auto;Normal;Value;Percentage;ValueAndPercentage;Label;LabelAndValue;LabelAndPercentage;LabelAndValueAndPercentage";
            metadata["AngleAxisFavorLabellingScaleEnd"] = "Boolean";
            metadata["ValueAxisAbbreviateLargeNumbers"] = "Boolean";
            metadata["MarkerCollision"] = "ExportedType:string:CollisionAvoidanceType";
            metadata["MarkerCollision@names"] = "None;Omit;Fade;OmitAndShift;FadeAndShift";
        }
        /// <summary>
        /// EnsureMetadata must run first: _metadata is null until then, and this method passes it
        /// straight to context.Register. No description constructor is registered, because
        /// DataPieBaseChartDescription is abstract and cannot be instantiated.
        /// </summary>
        public static void Register(TypeDescriptionContext context)
        {
			DataPieBaseChartDescriptionMetadata.EnsureMetadata(context);
			context.Register("DataPieBaseChart", _metadata);
        }
    }
}

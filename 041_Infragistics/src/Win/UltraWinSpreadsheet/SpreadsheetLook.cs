/*
 * Keeps the colours a spreadsheet control paints with: one primary colour for each
 * SpreadsheetResourceId, plus a secondary colour for the four header border ids. It also turns
 * those colours into brushes and appearance values. Each public colour property reads and writes
 * two instance dictionaries through GetColor and SetColor. Every SetColor call bumps the nested
 * provider's ResourceVersion and calls NotifyPropChange, so observers hear of each change.
 * Painting code goes through GetResolvedColor, which consults the style cache and the component
 * role, or through CreateBrush and the Resolve methods built on it. The ShouldSerialize and Reset
 * members compare against and restore the DefaultColors values.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.AppStyling;

using Infragistics.Controls.Grids.Core;


 namespace Infragistics.Win.UltraWinSpreadsheet
{


	/// <summary>
	/// ExpandableObjectConverter lets a property grid expand a look into its colour properties. The
	/// look has no public constructor, so an instance is tied to the UltraSpreadsheet handed to the
	/// internal constructor.
	/// </summary>
	[TypeConverter( typeof( ExpandableObjectConverter ) )]
	public class SpreadsheetLook : SubObjectBase
	{
		// Current
		private Dictionary<SpreadsheetResourceId, Color> currentColors;
		/// <summary>
		/// currentColors holds the primary colour for every enum id. currentColors2 holds secondary
		/// colours, and only ids for which HasTwoColors is true are ever written to it. Both fields
		/// stay null until the lazy properties below create them, and after construction both are
		/// filled.
		/// </summary>
		private Dictionary<SpreadsheetResourceId, Color> currentColors2;

		/// <summary>
		/// Owning control. GetResolvedColor passes it to StyleUtils as the cache owner and reads
		/// its ComponentRole. ResolveTabAreaSplitterAppearance reads its edit mode and keyboard
		/// focus, checking it for null first.
		/// </summary>
		private UltraSpreadsheet spreadsheet;

		/// <summary>
		/// Every SpreadsheetResourceId value, filled once by the static constructor and shared by
		/// all instances. InitializeDefaultColors, ShouldSerialize and Reset all loop over it, so a
		/// new enum member is picked up by them without further code.
		/// </summary>
		internal static SpreadsheetResourceId[] spreadsheetResourceIds;

		/// <summary>
		/// Created once per look in the constructor and never replaced. It is the object handed out
		/// through ResourceProvider, and SetColor bumps its version on each colour change.
		/// </summary>
		private readonly SpreadsheetResourceProvider resourceProvider;

		/// <summary>
		/// Runs before the first instance is built, so spreadsheetResourceIds is ready when the
		/// instance constructor calls InitializeDefaultColors.
		/// </summary>
		static SpreadsheetLook()
		{
			// Enum.GetValues returns each defined value once, ordered by the underlying numeric
			// value rather than by declaration order.
			spreadsheetResourceIds = (SpreadsheetResourceId[])Enum.GetValues(typeof(SpreadsheetResourceId));
		}

		/// <summary>
		/// The provider is created before the defaults are stored. InitializeDefaultColors writes
		/// straight into the dictionaries and does not go through SetColor, so building a look
		/// neither raises ResourceVersion nor calls NotifyPropChange.
		/// </summary>
		internal SpreadsheetLook( UltraSpreadsheet spreadsheet )
		{
			this.spreadsheet = spreadsheet;

			this.resourceProvider = new SpreadsheetResourceProvider(this);

			this.InitializeDefaultColors();
		}
		
		/// <summary>
		/// Lazily creates the primary dictionary. The constructor argument is only an initial
		/// capacity; InitializeDefaultColors then adds an entry for every id, and the dictionary
		/// grows as needed.
		/// </summary>
		private Dictionary<SpreadsheetResourceId, Color> CurrentColors
		{
			get
			{
				if ( null == this.currentColors )
					this.currentColors = new Dictionary<SpreadsheetResourceId, Color>( spreadsheetResourceIds.Length - 2 ); // Row and Column header have a secondary color, they are in that list too

				return this.currentColors;
			}
		}

		/// <summary>
		/// Lazily creates the secondary dictionary. Its capacity of 4 matches the four ids for
		/// which HasTwoColors returns true, and those are the only keys InitializeDefaultColors and
		/// the Color2 setters write.
		/// </summary>
		private Dictionary<SpreadsheetResourceId, Color> CurrentColors2
		{
			get
			{
				if ( null == this.currentColors2 )
					this.currentColors2 = new Dictionary<SpreadsheetResourceId, Color>( 4 ); // Row and Column header have 2 secondary colors

				return this.currentColors2;
			}
		}

		/// <summary>
		/// Exposes the nested provider through the shared grid interface. Callers can read brushes
		/// by resource id and watch ResourceVersion to learn that a colour was changed.
		/// </summary>
		internal Infragistics.Controls.Grids.ISpreadsheetResourceProvider ResourceProvider
		{
			get
			{
				return resourceProvider;
			}
		}

		#region SpreadsheetResourceProvider

		/// <summary>
		/// Adapter between this look and ISpreadsheetResourceProvider. It holds no colours of its
		/// own; each lookup is delegated back to the look's CreateBrush. The version counter gives
		/// listeners a single property to watch for colour changes.
		/// </summary>
		private class SpreadsheetResourceProvider : PropertyChangeNotifierExtended, Infragistics.Controls.Grids.ISpreadsheetResourceProvider
		{
			/// <summary>
			/// Change counter. It starts at 0 and is raised by one for each SetColor call on the
			/// owning look.
			/// </summary>
			private int _version;

			/// <summary>
			/// Back reference to the owning look; the indexer reads all of its colours through it.
			/// </summary>
			private readonly SpreadsheetLook _look;

			internal SpreadsheetResourceProvider(SpreadsheetLook look)
			{
				_look = look;
			}

			#region ISpreadsheetResourceProvider Members

			/// <summary>
			/// Explicit interface indexer, so it is reachable only through
			/// ISpreadsheetResourceProvider. Every read builds a new Brush from an empty rectangle.
			/// For the four two-colour ids, CreateBrush widens that rectangle to 1×1 before making
			/// the gradient.
			/// </summary>
			object Infragistics.Controls.Grids.ISpreadsheetResourceProvider.this[Infragistics.Controls.Grids.Core.SpreadsheetResourceId resourceId]
			{
				get { return _look.CreateBrush(default(Rectangle), resourceId); }
			}

			/// <summary>
			/// Version number read by listeners. The setter is internal so that only code in this
			/// assembly, which here is SetColor, can raise it.
			/// </summary>
			public int ResourceVersion
			{
				get
				{
					return _version;
				}
				internal set
				{
					// Assigning the current value again raises no notification. Increments made by
					// SetColor always change the value, because an int increment in an unchecked
					// context wraps around instead of repeating.
					if (_version != value)
					{
						_version = value;
						// The base class receives the property name "ResourceVersion", which is
						// what listeners compare against.
						OnPropertyChanged("ResourceVersion");
					}
				}
			}

			#endregion
		}

		#endregion //SpreadsheetResourceProvider

		/// <summary>
		/// Builds a new brush for one resource. For the four two-colour border ids it makes a
		/// LinearGradientBrush from the resolved primary and secondary colours over rect; for every
		/// other id it makes a SolidBrush and ignores rect. Each call returns a fresh brush that
		/// nothing else in this class keeps a reference to.
		/// </summary>
		internal Brush CreateBrush(Rectangle rect, SpreadsheetResourceId spreadsheetResourceId)
		{
			Color resolvedColor;
			if (HasTwoColors(spreadsheetResourceId))
			{
				Color resolvedColor1 = GetResolvedColor(spreadsheetResourceId, false);
				Color resolvedColor2 = GetResolvedColor(spreadsheetResourceId, true);

				// The angle is in degrees, measured clockwise from the x axis as GDI+ defines it.
				// 90 makes column header borders fade from the primary colour at the top to the
				// secondary colour at the bottom; 0 makes row header borders fade from left to
				// right.
				float angle = 0;
				// Only two-colour ids reach this switch, so the default branch is taken by no id
				// HasTwoColors currently accepts. It still keeps angle defined if that set grows.
				switch (spreadsheetResourceId)
				{
					// TFS61450 - switch the ColumnHeader gradient direction to match
					case SpreadsheetResourceId.ColumnHeaderBorder:
					case SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBorder:
						angle = 90;
						break;
					case SpreadsheetResourceId.RowHeaderBorder:
					case SpreadsheetResourceId.RowHeaderWithSelectedCellsBorder:
						angle = 0;
						break;
					default:
						angle = 0;
						break;
				}

				// TFS59361 - LinearGradientBrush cannot handle a Size of Empty or 0
				rect.Width = Math.Max(rect.Width, 1);
				rect.Height = Math.Max(rect.Height, 1);

				// rect is a Rectangle passed by value, so widening it does not touch the caller's
				// rectangle. For example, the provider's default(Rectangle) of 0,0,0,0 becomes
				// 0,0,1,1 before the gradient is built.
				return new LinearGradientBrush(rect, resolvedColor1, resolvedColor2, angle);
			}
			else
			{
				// Single-colour ids go through GetResolvedColor with color2 left false, so the
				// style cache and component role can override the colour stored on this look.
				resolvedColor = GetResolvedColor(spreadsheetResourceId);

				return new SolidBrush(resolvedColor);
			}
		}

		/// <summary>
		/// Reads the stored colour from the primary or secondary dictionary. A missing entry and a
		/// stored Color.Empty are treated alike. With resolved false, as every property getter
		/// calls it, the result is then Color.Empty; with resolved true it falls back to the
		/// DefaultColors value for that slot.
		/// </summary>
		private Color GetColor(SpreadsheetResourceId spreadsheetResourceId, bool color2 = false, bool resolved = false)
		{
			Dictionary<SpreadsheetResourceId, Color> dict = color2 ? this.CurrentColors2 : this.CurrentColors;

			Color color;
			bool colorSet = dict.TryGetValue(spreadsheetResourceId, out color);

			// The IsEmpty check lets a colour assigned as Color.Empty fall through, just as if no
			// colour had been stored.
			if (colorSet && !color.IsEmpty)
				return color;

			// No caller inside this class passes resolved = true, so within this class the
			// DefaultColors fallback below is reached only through callers elsewhere.
			if (resolved)
			{
				if (!color2)
					return DefaultColors.GetDefaultColor(spreadsheetResourceId);
				else
					return DefaultColors.GetDefaultColor2(spreadsheetResourceId);
			}
			else
				return Color.Empty;
		}

		/// <summary>
		/// Picks the primary or secondary DefaultColors entry without looking at stored colours.
		/// InitializeDefaultColors and GetResolvedColor rely on it.
		/// </summary>
		private Color GetDefaultColor(SpreadsheetResourceId spreadsheetResourceId, bool color2 = false)
		{
			if (!color2)
				return DefaultColors.GetDefaultColor(spreadsheetResourceId);
			else
				return DefaultColors.GetDefaultColor2(spreadsheetResourceId);
		}

		/// <summary>
		/// Resolves a spreadsheet resource to a color. Uses the cached style value if there is one, otherwise
		/// caches a value built from the color set on this look and the default color for the given resource.
		/// </summary>
		/// <param name="spreadsheetResourceId">Spreadsheet resource to resolve.</param>
		/// <param name="color2">True to resolve the secondary color of the resource.</param>
		/// <returns>The resolved color.</returns>
		internal Color GetResolvedColor(SpreadsheetResourceId spreadsheetResourceId, bool color2 = false)
		{
			object val;

			// The cache key is the enum member name plus "Color", for example
			// SpreadsheetResourceId.TabAreaBorder gives "TabAreaBorderColor". The same string is
			// used for the component role lookup below.
			string propertyName = string.Format("{0}Color", spreadsheetResourceId.ToString());

			// Secondary colours add a "2", so RowHeaderBorder with color2 set becomes
			// "RowHeaderBorderColor2", which matches the public property name
			// RowHeaderBorderColor2.
			if ( color2 )
				propertyName += "2";
			
			// Enum.Parse throws ArgumentException when no StyleUtils.CachedProperty member has
			// that exact name. Each SpreadsheetResourceId that is resolved therefore needs a
			// matching cached property, and each two-colour id needs a matching "...Color2" member
			// as well.
			StyleUtils.CachedProperty resourceId = (StyleUtils.CachedProperty)Enum.Parse(typeof(StyleUtils.CachedProperty), propertyName);

			// On a cache hit, the cached value is returned as is. Neither the stored colour nor
			// the role is read again on that path.
			if (!StyleUtils.GetCachedPropertyVal(this.spreadsheet, resourceId, out val))
			{
				Color defaultColor = GetDefaultColor(spreadsheetResourceId, color2);
				// Read without resolution, so a colour that was never set or was set to
				// Color.Empty reaches the cache as Color.Empty, not as the default.
				Color setColor = GetColor(spreadsheetResourceId, color2);
				ComponentRole role = this.spreadsheet.ComponentRole;
				// A colour supplied by the component role replaces the default colour as the
				// resolved default.
				object roleValue = role.GetProperty(propertyName);
				// Example: if the role returns null, a string or Color.Empty, resolvedDefault
				// equals defaultColor; if it returns a non-empty Color, that colour is used
				// instead.
				Color resolvedDefault = roleValue is Color && !((Color)roleValue).IsEmpty ? (Color)roleValue : defaultColor;

				// The colour set on this look, the default colour for the resource and the resolved
				// default are handed to the style cache, and the value it returns is the value used
				// from then on.
				val = StyleUtils.CachePropertyValue(this.spreadsheet, resourceId, setColor, defaultColor, resolvedDefault );
			}

			// The unboxing cast assumes the cache holds a Color for this key. Every value this
			// method itself stores is built from Color arguments.
			return (Color)val;
		}

		/// <summary>
		/// Names the four header border resources that take a gradient with a secondary colour.
		/// CreateBrush, InitializeDefaultColors, ShouldSerialize and Reset all depend on this list,
		/// and CurrentColors2 is sized for it.
		/// </summary>
		internal static bool HasTwoColors(SpreadsheetResourceId spreadsheetResourceId)
		{
			switch (spreadsheetResourceId)
			{
				case SpreadsheetResourceId.RowHeaderBorder:
				case SpreadsheetResourceId.RowHeaderWithSelectedCellsBorder:
				case SpreadsheetResourceId.ColumnHeaderBorder:
				case SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBorder:
					return true;
				default:
					return false;
			}
		}

		/// <summary>
		/// Copies every DefaultColors value into the dictionaries, so afterwards each id has a
		/// primary entry and each two-colour id has a secondary entry.
		/// ShouldSerializeSpreadsheetResource and ShouldSerializeSpreadsheetResource2 index the
		/// dictionaries directly and depend on these entries being present.
		/// </summary>
		private void InitializeDefaultColors()
		{
			foreach (SpreadsheetResourceId spreadsheetResourceId in spreadsheetResourceIds)
			{
				this.CurrentColors[spreadsheetResourceId] = this.GetDefaultColor(spreadsheetResourceId);

				// Only the four border ids get a secondary entry. Asking CurrentColors2 for any
				// other id with the indexer would throw KeyNotFoundException.
				if (HasTwoColors(spreadsheetResourceId))
					this.CurrentColors2[spreadsheetResourceId] = this.GetDefaultColor(spreadsheetResourceId, true);
			}
		}

		/// <summary>
		/// Restores one primary colour through SetColor, so even a reset that changes nothing still
		/// raises ResourceVersion and calls NotifyPropChange.
		/// </summary>
		private void ResetSpreadsheetResource(SpreadsheetResourceId spreadsheetResourceId)
		{
			this.SetColor(spreadsheetResourceId, DefaultColors.GetDefaultColor(spreadsheetResourceId));
		}

		/// <summary>
		/// Secondary counterpart of the method above. The public Color2 Reset methods call it, and
		/// Reset calls it for two-colour ids.
		/// </summary>
		private void ResetSpreadsheetResource2(SpreadsheetResourceId spreadsheetResourceId)
		{
            this.SetColor(spreadsheetResourceId, DefaultColors.GetDefaultColor2(spreadsheetResourceId), true);
		}
        
		#region Resolve Methods

		/// <summary>
		/// Follows the same pattern as the other Resolve methods. A property is filled only when
		/// the caller asked for it in requestedProps and the appearance has not already set it. It
		/// is then cleared from requestedProps, so later stages of the resolution chain skip it.
		/// </summary>
		internal void ResolveInputMessageAppearance(ref AppearanceData appearance,
			ref AppearancePropFlags requestedProps)
		{
			// set the requested property on the appearance...
			//
			// BackColor
			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.BackColor) &&
				(requestedProps & AppearancePropFlags.BackColor) != 0)
			{
					// Colours come from GetResolvedColor, so the style cache and component role
					// take part here, not just the value shown by InputMessageBackgroundColor.
					appearance.BackColor = this.spreadsheet.SpreadsheetLook.GetResolvedColor(SpreadsheetResourceId.InputMessageBackground);

				// remove this property from the requestedProps because we are done resolving it.
				requestedProps = requestedProps & ~AppearancePropFlags.BackColor;
			}

			// FontColor
			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.ForeColor) &&
				(requestedProps & AppearancePropFlags.ForeColor) != 0)
			{
				// InputMessageForeground supplies the text colour of the input message.
				appearance.ForeColor = this.spreadsheet.SpreadsheetLook.GetResolvedColor(SpreadsheetResourceId.InputMessageForeground);
				// remove this property from the requestedProps because we are done resolving it.
				requestedProps = requestedProps & ~AppearancePropFlags.ForeColor;
			}

			// BorderColor
			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.BorderColor) &&
				(requestedProps & AppearancePropFlags.BorderColor) != 0)
			{
				// The InputMessageBorder colour is written into BorderColor; the other input
				// message resources above fill BackColor and ForeColor.
				appearance.BorderColor = this.spreadsheet.SpreadsheetLook.GetResolvedColor(SpreadsheetResourceId.InputMessageBorder);
					
				// remove this property from the requestedProps because we are done resolving it.
				requestedProps = requestedProps & ~AppearancePropFlags.BorderColor;
			}
		}

		/// <summary>
		/// Only ForeColor is resolved here, which is the colour of the select-all triangle.
		/// BackColor and other flags stay in requestedProps for other resolvers to handle.
		/// </summary>
		internal void ResolveSelectAllButtonAppearance(
			ref AppearanceData appearance,
			ref AppearancePropFlags requestedProps,
			bool isHotTracked,
			bool hasSingleSelectionWithAllRowsAndColumns)
		{
			// FontColor
			if ( ! appearance.HasPropertyBeenSet( AppearancePropFlags.ForeColor )
				&& ( requestedProps & AppearancePropFlags.ForeColor ) != 0 )
			{
				// The checks run in order. A selection covering all rows and columns wins over hot
				// tracking, and hot tracking wins over the plain fill. For example, with both
				// flags true, SelectAllTriangleSelectedFill is used.
				if (hasSingleSelectionWithAllRowsAndColumns)
					appearance.ForeColor = this.spreadsheet.SpreadsheetLook.GetResolvedColor(SpreadsheetResourceId.SelectAllTriangleSelectedFill);
				else
					if (isHotTracked)
						appearance.ForeColor = this.spreadsheet.SpreadsheetLook.GetResolvedColor(SpreadsheetResourceId.SelectAllTriangleHotTrackFill);
					else
						appearance.ForeColor = this.spreadsheet.SpreadsheetLook.GetResolvedColor(SpreadsheetResourceId.SelectAllTriangleFill);

				// remove this property from the requestedProps because we are done resolving it.
				requestedProps = requestedProps & ~AppearancePropFlags.ForeColor;
			}

		}

		// The parameters tell us which kind of splitter we are resolving to help determine
		// whether a cursor should be used
		internal void ResolveSplitterAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, bool isRow, bool enabled)
		{
			// BackColor
			if ( ! appearance.HasPropertyBeenSet( AppearancePropFlags.BackColor )
				&& ( requestedProps & AppearancePropFlags.BackColor ) != 0 )
			{
				// The splitter's BackColor comes from SheetPaneSplitterBackground, the same
				// resource the splitter intersection uses.
				appearance.BackColor = this.spreadsheet.SpreadsheetLook.GetResolvedColor( SpreadsheetResourceId.SheetPaneSplitterBackground );

				// remove this property from the requestedProps because we are done resolving it.
				requestedProps = requestedProps & ~AppearancePropFlags.BackColor;
			}

			// When enabled is false, the Cursor flag stays in requestedProps and no cursor is set,
			// so a later resolver in the chain can still supply one.
			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.Cursor)
				&& (requestedProps & AppearancePropFlags.Cursor) != 0)
			{
				if (enabled)
				{
					// isRow true picks the UnhideRow cursor and false picks UnhideColumn.
					// GetCachedCursor returns a shared cursor, so callers do not create one per
					// request.
					appearance.Cursor = isRow ? SpreadsheetUtilities.GetCachedCursor(SpreadsheetCursor.UnhideRow) : SpreadsheetUtilities.GetCachedCursor(SpreadsheetCursor.UnhideColumn);

					requestedProps = requestedProps & ~AppearancePropFlags.Cursor;
				}
			}
		}

		/// <summary>
		/// Works like ResolveSplitterAppearance but has no row or column choice. The cursor for the
		/// crossing point of the two splitters is ResizePaneSplitIntersection.
		/// </summary>
		internal void ResolveSplitterIntersectionAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps, bool enabled)
		{
			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.BackColor)
				&& (requestedProps & AppearancePropFlags.BackColor) != 0)
			{
				appearance.BackColor = this.spreadsheet.SpreadsheetLook.GetResolvedColor(SpreadsheetResourceId.SheetPaneSplitterBackground);

				// remove this property from the requestedProps because we are done resolving it.
				requestedProps = requestedProps & ~AppearancePropFlags.BackColor;
			}

			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.Cursor)
				&& (requestedProps & AppearancePropFlags.Cursor) != 0)
			{
				// A disabled intersection leaves the Cursor flag requested, as
				// ResolveSplitterAppearance does.
				if (enabled)
				{
					appearance.Cursor = SpreadsheetUtilities.GetCachedCursor(SpreadsheetCursor.ResizePaneSplitIntersection);

					requestedProps = requestedProps & ~AppearancePropFlags.Cursor;
				}
			}
		}

		/// <summary>
		/// Resolves only BackColor, from SheetPaneSplitterPreview, which is distinct from the
		/// splitter's own background colour.
		/// </summary>
		internal void ResolveSplitterPreviewAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.BackColor)
				&& (requestedProps & AppearancePropFlags.BackColor) != 0)
			{
				appearance.BackColor = this.spreadsheet.SpreadsheetLook.GetResolvedColor(SpreadsheetResourceId.SheetPaneSplitterPreview);

				// remove this property from the requestedProps because we are done resolving it.
				requestedProps = requestedProps & ~AppearancePropFlags.BackColor;
			}
		}

		/// <summary>
		/// Fills the tab area BackColor from TabAreaBackground and leaves every other requested
		/// flag untouched.
		/// </summary>
		internal void ResolveTabAreaBackgroundAppearance( ref AppearanceData appearance, 
			ref AppearancePropFlags requestedProps )
		{
			// BackColor
			if ( ! appearance.HasPropertyBeenSet( AppearancePropFlags.BackColor )
				&& ( requestedProps & AppearancePropFlags.BackColor ) != 0 )
			{
				appearance.BackColor = this.spreadsheet.SpreadsheetLook.GetResolvedColor( SpreadsheetResourceId.TabAreaBackground );

				// remove this property from the requestedProps because we are done resolving it.
				requestedProps = requestedProps & ~AppearancePropFlags.BackColor;
			}
		} 
		
		/// <summary>
		/// The TabAreaBorder colour is written into BackColor here, so the element that draws the
		/// tab area border takes its colour from the appearance back colour.
		/// </summary>
		internal void ResolveTabAreaBorderAppearance( ref AppearanceData appearance, 
			ref AppearancePropFlags requestedProps )
		{
			// BackColor
			if ( ! appearance.HasPropertyBeenSet( AppearancePropFlags.BackColor )
				&& ( requestedProps & AppearancePropFlags.BackColor ) != 0 )
			{
				appearance.BackColor = this.spreadsheet.SpreadsheetLook.GetResolvedColor( SpreadsheetResourceId.TabAreaBorder );

				// remove this property from the requestedProps because we are done resolving it.
				requestedProps = requestedProps & ~AppearancePropFlags.BackColor;
			}
		}

		// The cursor is only set when the spreadsheet is not in edit mode and the
		// keyboard focus is not on a tab item.
		internal void ResolveTabAreaSplitterAppearance( ref AppearanceData appearance, 
			ref AppearancePropFlags requestedProps )
		{
			// FontColor
			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.ForeColor)
				&& (requestedProps & AppearancePropFlags.ForeColor) != 0)
			{
				// Calls this look's GetResolvedColor directly; the other Resolve methods reach it
				// through spreadsheet.SpreadsheetLook.
				appearance.ForeColor = this.GetResolvedColor(SpreadsheetResourceId.TabAreaSplitterForeground);

				// remove this property from the requestedProps because we are done resolving it.
				requestedProps = requestedProps & ~AppearancePropFlags.ForeColor;
			}

			// The null check comes before the member reads, so a look without a spreadsheet leaves
			// the Cursor flag requested instead of throwing.
			if ( !appearance.HasPropertyBeenSet( AppearancePropFlags.Cursor )
				&& ( requestedProps & AppearancePropFlags.Cursor ) != 0 
				&& this.spreadsheet != null 
				&& !this.spreadsheet.IsInEditMode
				&& this.spreadsheet.KeyboardFocusedObject != KeyboardFocusedObject.TabItem 
				)
			{
				appearance.Cursor = SpreadsheetUtilities.GetCachedCursor( SpreadsheetCursor.UnhideColumn );

				// remove this property from the requestedProps because we are done resolving it.
				requestedProps = requestedProps & ~AppearancePropFlags.Cursor;
			}
		}

		#endregion // Resolve Methods

		/// <summary>
		/// The single write path for both dictionaries. Every public setter, Reset method and reset
		/// helper ends here. It stores the value without comparing it to the old one, raises the
		/// provider version and then notifies, so setting the same colour twice still produces two
		/// notifications.
		/// </summary>
		private void SetColor(SpreadsheetResourceId spreadsheetResourceId, Color value, bool color2 = false)
		{
			Dictionary<SpreadsheetResourceId, Color> dict = color2 ? this.CurrentColors2 : this.CurrentColors;

			// The indexer adds or overwrites, so assigning a colour never throws for a missing
			// key, including a secondary colour for an id outside HasTwoColors.
			dict[spreadsheetResourceId] = value;

			// Raised before NotifyPropChange, so listeners on either path see the new version by
			// the time they are told.
			this.resourceProvider.ResourceVersion++;

			// The enum id itself is passed as the change argument rather than a property name
			// string.
			NotifyPropChange(spreadsheetResourceId);
		}

		/// <summary>
		/// Decides whether one primary colour differs from its DefaultColors value. It indexes
		/// CurrentColors directly, which relies on InitializeDefaultColors having stored every id.
		/// </summary>
		private bool ShouldSerializeSpreadsheetResource(SpreadsheetResourceId spreadsheetResourceId)
		{
			return !SpreadsheetUtilities.IsSameColor(CurrentColors[spreadsheetResourceId], DefaultColors.GetDefaultColor(spreadsheetResourceId));
		}

		/// <summary>
		/// Secondary version, called only for the four two-colour ids. Any other id would throw
		/// KeyNotFoundException, because CurrentColors2 holds no entry for it.
		/// </summary>
		private bool ShouldSerializeSpreadsheetResource2(SpreadsheetResourceId spreadsheetResourceId)
		{
			return !SpreadsheetUtilities.IsSameColor(CurrentColors2[spreadsheetResourceId], DefaultColors.GetDefaultColor2(spreadsheetResourceId));
		}
		

		#region Serialization

		
		// public, internal serialization methods suitable for custom implementation in a derived class
		//
        protected internal bool ShouldSerialize()
		{
			// Returns true as soon as any primary or secondary colour differs from its default. It
			// returns false for an empty id array.
			for ( int i = 0; i < spreadsheetResourceIds.Length; ++i )
			{
				// The primary colour is checked first for each id, so the secondary check runs
				// only when the primary colour still matches its default.
				if (ShouldSerializeSpreadsheetResource(spreadsheetResourceIds[i]))
					return true;

				// HasTwoColors guards the secondary lookup, keeping
				// ShouldSerializeSpreadsheetResource2 away from ids with no CurrentColors2 entry.
				if (HasTwoColors(spreadsheetResourceIds[i]) && ShouldSerializeSpreadsheetResource2(spreadsheetResourceIds[i]))
					return true;
			}

			// Reached only when every primary colour, and every secondary colour of the four
			// border ids, matches DefaultColors.
			return false;
		}



		/// <summary>
		/// Resets all the colors in the spreadsheet look to their default values.
		/// </summary>
		public void Reset()
		{
			// Each colour is reset through SetColor, so the resource version rises once per colour
			// and a notification is raised for each one.
			for ( int i = 0; i < spreadsheetResourceIds.Length; ++i )
			{
				// Resetting goes through SetColor rather than InitializeDefaultColors, so
				// resetting counts as a change for ResourceVersion listeners.
				ResetSpreadsheetResource(spreadsheetResourceIds[i]);

				if (HasTwoColors(spreadsheetResourceIds[i]))
					ResetSpreadsheetResource2(spreadsheetResourceIds[i]);
			}
		}


		#endregion //Serialization

		/// <summary>
		/// CellSelectionFillColor is the pattern every colour property in this class follows. The
		/// getter returns the stored colour, or Color.Empty when nothing or an empty colour is
		/// stored; it never consults the component role or style cache. The setter writes through
		/// SetColor.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_CellSelectionFillColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color CellSelectionFillColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.CellSelectionFill);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.CellSelectionFill, value);
			}
		}

		/// <summary>
		/// The designer finds ShouldSerialize and Reset methods by their names, so each pair must
		/// match its property name exactly, here CellSelectionFillColor.
		/// </summary>
		protected internal bool ShouldSerializeCellSelectionFillColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.CellSelectionFill);
		}

		/// <summary>
		/// Resets the cell selection fill color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetCellSelectionFillColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.CellSelectionFill);
		}

		/// <summary>
		/// Primary colour of the CellSelectionInnerBorder resource. Reads give the stored value
		/// without resolution; painting code gets the resolved value through GetResolvedColor or
		/// CreateBrush.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_CellSelectionInnerBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color CellSelectionInnerBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.CellSelectionInnerBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.CellSelectionInnerBorder, value);
			}
		}

		/// <summary>
		/// True when the stored inner border colour is not the same as the DefaultColors value, as
		/// judged by SpreadsheetUtilities.IsSameColor.
		/// </summary>
		protected internal bool ShouldSerializeCellSelectionInnerBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.CellSelectionInnerBorder);
		}

		/// <summary>
		/// Resets the cell selection inner border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetCellSelectionInnerBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.CellSelectionInnerBorder);
		}

		/// <summary>
		/// CellSelectionOuterBorder is a single-colour resource, so CreateBrush returns a
		/// SolidBrush for it and any rectangle it is given is ignored.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_CellSelectionOuterBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color CellSelectionOuterBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.CellSelectionOuterBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.CellSelectionOuterBorder, value);
			}
		}

		/// <summary>
		/// Follows the shared rule: only a colour differing from DefaultColors is written by the
		/// designer.
		/// </summary>
		protected internal bool ShouldSerializeCellSelectionOuterBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.CellSelectionOuterBorder);
		}

		/// <summary>
		/// Resets the cell selection outer border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetCellSelectionOuterBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.CellSelectionOuterBorder);
		}

		/// <summary>
		/// Colour for CellSelectionDragBorder. Assigning Color.Empty makes the getter return
		/// Color.Empty and makes GetResolvedColor hand Color.Empty to the style cache as the set
		/// colour.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_CellSelectionDragBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color CellSelectionDragBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.CellSelectionDragBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.CellSelectionDragBorder, value);
			}
		}

		/// <summary>
		/// A reset stores the default through SetColor, after which this check reports no
		/// difference.
		/// </summary>
		protected internal bool ShouldSerializeCellSelectionDragBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.CellSelectionDragBorder);
		}

		/// <summary>
		/// Resets the cell selection drag border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetCellSelectionDragBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.CellSelectionDragBorder);
		}

        /// <summary>
        /// CellSelectionDragBorderInHeader is separate from CellSelectionDragBorder, so the two can
        /// be set independently.
        /// </summary>
        [LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_CellSelectionDragBorderInHeaderColor")]
        [LocalSR.LocalizedCategory("LC_Appearance")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public Color CellSelectionDragBorderInHeaderColor
        {
            get
            {
                return this.GetColor(SpreadsheetResourceId.CellSelectionDragBorderInHeader);
            }
            set
            {
                this.SetColor(SpreadsheetResourceId.CellSelectionDragBorderInHeader, value);
            }
        }

        /// <summary>
        /// Compares only the primary dictionary entry, because this resource has no secondary
        /// colour.
        /// </summary>
        protected internal bool ShouldSerializeCellSelectionDragBorderInHeaderColor()
        {
            return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.CellSelectionDragBorderInHeader);
        }

        /// <summary>
        /// Resets the cell selection drag border color in the headers to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetCellSelectionDragBorderInHeaderColor()
        {
            this.ResetSpreadsheetResource(SpreadsheetResourceId.CellSelectionDragBorderInHeader);
        }

        /// <summary>
        /// Fill colour of the CellSelectionHandleFill resource. The setter raises ResourceVersion
        /// even when the value is unchanged.
        /// </summary>
        [LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_CellSelectionHandleFillColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color CellSelectionHandleFillColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.CellSelectionHandleFill);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.CellSelectionHandleFill, value);
			}
		}

		/// <summary>
		/// Drives designer serialization of CellSelectionHandleFillColor.
		/// </summary>
		protected internal bool ShouldSerializeCellSelectionHandleFillColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.CellSelectionHandleFill);
		}

		/// <summary>
		/// Resets the cell selection handle fill color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetCellSelectionHandleFillColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.CellSelectionHandleFill);
		}

		/// <summary>
		/// Border colour of the selection handle, kept separately from its fill in
		/// CellSelectionHandleBorder.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_CellSelectionHandleBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color CellSelectionHandleBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.CellSelectionHandleBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.CellSelectionHandleBorder, value);
			}
		}

		/// <summary>
		/// Reports a difference from DefaultColors for CellSelectionHandleBorder.
		/// </summary>
		protected internal bool ShouldSerializeCellSelectionHandleBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.CellSelectionHandleBorder);
		}

		/// <summary>
		/// Resets the cell selection handle border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetCellSelectionHandleBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.CellSelectionHandleBorder);
		}

		/// <summary>
		/// SelectAllBackground colour. Within this class it reaches painting through CreateBrush
		/// and the resource provider, as no Resolve method reads it.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_SelectAllBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color SelectAllBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.SelectAllBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.SelectAllBackground, value);
			}
		}

		/// <summary>
		/// Serialization check for the select-all background colour.
		/// </summary>
		protected internal bool ShouldSerializeSelectAllBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.SelectAllBackground);
		}

		/// <summary>
		/// Resets the select all background color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetSelectAllBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.SelectAllBackground);
		}

		/// <summary>
		/// Used by ResolveSelectAllButtonAppearance as the ForeColor when the button is neither
		/// fully selected nor hot tracked.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_SelectAllTriangleFillColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color SelectAllTriangleFillColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.SelectAllTriangleFill);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.SelectAllTriangleFill, value);
			}
		}

		/// <summary>
		/// Serialization check for the plain triangle fill colour.
		/// </summary>
		protected internal bool ShouldSerializeSelectAllTriangleFillColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.SelectAllTriangleFill);
		}

		/// <summary>
		/// Resets the select all triangle fill color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetSelectAllTriangleFillColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.SelectAllTriangleFill);
		}

		/// <summary>
		/// Used as the triangle ForeColor when the button is hot tracked and the selection does not
		/// cover every row and column.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_SelectAllTriangleHotTrackFillColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color SelectAllTriangleHotTrackFillColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.SelectAllTriangleHotTrackFill);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.SelectAllTriangleHotTrackFill, value);
			}
		}

		/// <summary>
		/// Serialization check for the hot-tracked triangle fill colour.
		/// </summary>
		protected internal bool ShouldSerializeSelectAllTriangleHotTrackFillColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.SelectAllTriangleHotTrackFill);
		}

		/// <summary>
		/// Resets the hot tracked select all triangle fill color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetSelectAllTriangleHotTrackFillColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.SelectAllTriangleHotTrackFill);
		}

		/// <summary>
		/// Takes priority over both other triangle colours in ResolveSelectAllButtonAppearance
		/// whenever all rows and columns are in one selection.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_SelectAllTriangleSelectedFillColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color SelectAllTriangleSelectedFillColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.SelectAllTriangleSelectedFill);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.SelectAllTriangleSelectedFill, value);
			}
		}

		/// <summary>
		/// Serialization check for the selected triangle fill colour.
		/// </summary>
		protected internal bool ShouldSerializeSelectAllTriangleSelectedFillColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.SelectAllTriangleSelectedFill);
		}

		/// <summary>
		/// Resets the selected select all triangle fill color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetSelectAllTriangleSelectedFillColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.SelectAllTriangleSelectedFill);
		}

		/// <summary>
		/// Background colour for row headers in their normal state, stored under
		/// RowHeaderBackground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_RowHeaderBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color RowHeaderBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.RowHeaderBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.RowHeaderBackground, value);
			}
		}

		/// <summary>
		/// Designer check for RowHeaderBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeRowHeaderBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.RowHeaderBackground);
		}

		/// <summary>
		/// Resets the row header background color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetRowHeaderBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.RowHeaderBackground);
		}

		/// <summary>
		/// Background colour stored under RowHeaderSelectedBackground, separate from the normal and
		/// hot-tracked backgrounds.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_RowHeaderSelectedBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color RowHeaderSelectedBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.RowHeaderSelectedBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.RowHeaderSelectedBackground, value);
			}
		}

		/// <summary>
		/// Designer check for RowHeaderSelectedBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeRowHeaderSelectedBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.RowHeaderSelectedBackground);
		}

		/// <summary>
		/// Resets the selected row header background color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetRowHeaderSelectedBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.RowHeaderSelectedBackground);
		}

		/// <summary>
		/// Colour for RowHeaderWithSelectedCellsBackground, kept apart from
		/// RowHeaderSelectedBackground so the two states can differ.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_RowHeaderWithSelectedCellsBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color RowHeaderWithSelectedCellsBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.RowHeaderWithSelectedCellsBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.RowHeaderWithSelectedCellsBackground, value);
			}
		}

		/// <summary>
		/// Designer check for RowHeaderWithSelectedCellsBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeRowHeaderWithSelectedCellsBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.RowHeaderWithSelectedCellsBackground);
		}

		/// <summary>
		/// Resets the background color of row headers with selected cells to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetRowHeaderWithSelectedCellsBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.RowHeaderWithSelectedCellsBackground);
		}

		/// <summary>
		/// Hot-track background for row headers, stored under RowHeaderHotTrackBackground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_RowHeaderHotTrackBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color RowHeaderHotTrackBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.RowHeaderHotTrackBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.RowHeaderHotTrackBackground, value);
			}
		}

		/// <summary>
		/// Designer check for RowHeaderHotTrackBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeRowHeaderHotTrackBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.RowHeaderHotTrackBackground);
		}

		/// <summary>
		/// Resets the hot tracked row header background color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetRowHeaderHotTrackBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.RowHeaderHotTrackBackground);
		}

		/// <summary>
		/// Text colour for row headers in their normal state, stored under RowHeaderForeground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_RowHeaderForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color RowHeaderForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.RowHeaderForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.RowHeaderForeground, value);
			}
		}

		/// <summary>
		/// Designer check for RowHeaderForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeRowHeaderForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.RowHeaderForeground);
		}

		/// <summary>
		/// Resets the row header foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetRowHeaderForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.RowHeaderForeground);
		}

		/// <summary>
		/// Text colour stored under RowHeaderSelectedForeground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_RowHeaderSelectedForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color RowHeaderSelectedForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.RowHeaderSelectedForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.RowHeaderSelectedForeground, value);
			}
		}

		/// <summary>
		/// Designer check for RowHeaderSelectedForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeRowHeaderSelectedForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.RowHeaderSelectedForeground);
		}

		/// <summary>
		/// Resets the selected row header foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetRowHeaderSelectedForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.RowHeaderSelectedForeground);
		}

		/// <summary>
		/// Text colour stored under RowHeaderWithSelectedCellsForeground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_RowHeaderWithSelectedCellsForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color RowHeaderWithSelectedCellsForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.RowHeaderWithSelectedCellsForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.RowHeaderWithSelectedCellsForeground, value);
			}
		}

		/// <summary>
		/// Designer check for RowHeaderWithSelectedCellsForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeRowHeaderWithSelectedCellsForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.RowHeaderWithSelectedCellsForeground);
		}

		/// <summary>
		/// Resets the foreground color of row headers with selected cells to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetRowHeaderWithSelectedCellsForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.RowHeaderWithSelectedCellsForeground);
		}

		/// <summary>
		/// Text colour stored under RowHeaderHotTrackForeground;
		/// RowHeaderHotTrackSelectedForeground is a separate resource.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_RowHeaderHotTrackForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color RowHeaderHotTrackForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.RowHeaderHotTrackForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.RowHeaderHotTrackForeground, value);
			}
		}

		/// <summary>
		/// Designer check for RowHeaderHotTrackForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeRowHeaderHotTrackForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.RowHeaderHotTrackForeground);
		}

		/// <summary>
		/// Resets the hot tracked row header foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetRowHeaderHotTrackForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.RowHeaderHotTrackForeground);
		}

		/// <summary>
		/// Primary colour of a two-colour resource. CreateBrush blends it with
		/// RowHeaderBorderColor2 in a left-to-right gradient at angle 0. Setting this property
		/// leaves the secondary colour alone.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_RowHeaderBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color RowHeaderBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.RowHeaderBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.RowHeaderBorder, value);
			}
		}

		/// <summary>
		/// Checks only the primary entry; the secondary colour has its own method,
		/// ShouldSerializeRowHeaderBorderColor2.
		/// </summary>
		protected internal bool ShouldSerializeRowHeaderBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.RowHeaderBorder);
		}

		/// <summary>
		/// Resets the row header border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetRowHeaderBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.RowHeaderBorder);
		}

		/// <summary>
		/// The secondary row header border colour, kept in CurrentColors2 because its calls pass
		/// color2 = true. In the gradient it is the end colour on the right. Its resolved value
		/// uses the cache key "RowHeaderBorderColor2".
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_RowHeaderBorderColor2")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color RowHeaderBorderColor2
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.RowHeaderBorder, true);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.RowHeaderBorder, value, true);
			}
		}

		/// <summary>
		/// Compares the secondary entry against DefaultColors.GetDefaultColor2, not against the
		/// primary default.
		/// </summary>
		protected internal bool ShouldSerializeRowHeaderBorderColor2()
		{
			return ShouldSerializeSpreadsheetResource2(SpreadsheetResourceId.RowHeaderBorder);
		}

		/// <summary>
		/// Resets the secondary row header border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetRowHeaderBorderColor2()
		{
			// Resets only the secondary colour. ResetRowHeaderBorderColor resets only the primary
			// one, and Reset restores both.
			this.ResetSpreadsheetResource2(SpreadsheetResourceId.RowHeaderBorder);
		}

		/// <summary>
		/// RowHeaderSelectedBorder is a single-colour resource despite its border role, because
		/// HasTwoColors does not list it, so CreateBrush returns a SolidBrush for it.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_RowHeaderSelectedBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color RowHeaderSelectedBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.RowHeaderSelectedBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.RowHeaderSelectedBorder, value);
			}
		}

		/// <summary>
		/// Designer check for RowHeaderSelectedBorderColor.
		/// </summary>
		protected internal bool ShouldSerializeRowHeaderSelectedBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.RowHeaderSelectedBorder);
		}

		/// <summary>
		/// Resets the selected row header border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetRowHeaderSelectedBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.RowHeaderSelectedBorder);
		}

		/// <summary>
		/// Primary colour of the second two-colour row header resource, which starts the angle 0
		/// gradient that CreateBrush builds with RowHeaderWithSelectedCellsBorderColor2.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_RowHeaderWithSelectedCellsBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color RowHeaderWithSelectedCellsBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.RowHeaderWithSelectedCellsBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.RowHeaderWithSelectedCellsBorder, value);
			}
		}

		/// <summary>
		/// Primary check only; the secondary colour is checked by its own method.
		/// </summary>
		protected internal bool ShouldSerializeRowHeaderWithSelectedCellsBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.RowHeaderWithSelectedCellsBorder);
		}

		/// <summary>
		/// Resets the border color of row headers with selected cells to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetRowHeaderWithSelectedCellsBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.RowHeaderWithSelectedCellsBorder);
		}

		/// <summary>
		/// Secondary colour for RowHeaderWithSelectedCellsBorder, stored in CurrentColors2. Reset
		/// restores it through ResetSpreadsheetResource2, because HasTwoColors lists this id.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_RowHeaderWithSelectedCellsBorderColor2")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color RowHeaderWithSelectedCellsBorderColor2
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.RowHeaderWithSelectedCellsBorder, true);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.RowHeaderWithSelectedCellsBorder, value, true);
			}
		}

		/// <summary>
		/// Uses the secondary default from DefaultColors.GetDefaultColor2 for the comparison.
		/// </summary>
		protected internal bool ShouldSerializeRowHeaderWithSelectedCellsBorderColor2()
		{
			return ShouldSerializeSpreadsheetResource2(SpreadsheetResourceId.RowHeaderWithSelectedCellsBorder);
		}

		/// <summary>
		/// Resets the secondary border color of row headers with selected cells to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetRowHeaderWithSelectedCellsBorderColor2()
		{
			// Restores only the secondary entry of this resource.
			this.ResetSpreadsheetResource2(SpreadsheetResourceId.RowHeaderWithSelectedCellsBorder);
		}

		/// <summary>
		/// RowHeaderHotTrackBorder is a single-colour resource, so it has no Color2 property.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_RowHeaderHotTrackBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color RowHeaderHotTrackBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.RowHeaderHotTrackBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.RowHeaderHotTrackBorder, value);
			}
		}

		/// <summary>
		/// Designer check for RowHeaderHotTrackBorderColor.
		/// </summary>
		protected internal bool ShouldSerializeRowHeaderHotTrackBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.RowHeaderHotTrackBorder);
		}

		/// <summary>
		/// Resets the hot tracked row header border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetRowHeaderHotTrackBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.RowHeaderHotTrackBorder);
		}

		/// <summary>
		/// Text colour for a row header that is both hot tracked and selected, stored under
		/// RowHeaderHotTrackSelectedForeground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_RowHeaderHotTrackSelectedForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color RowHeaderHotTrackSelectedForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.RowHeaderHotTrackSelectedForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.RowHeaderHotTrackSelectedForeground, value);
			}
		}

		/// <summary>
		/// Designer check for RowHeaderHotTrackSelectedForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeRowHeaderHotTrackSelectedForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.RowHeaderHotTrackSelectedForeground);
		}

		/// <summary>
		/// Resets the hot tracked selected row header foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetRowHeaderHotTrackSelectedForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.RowHeaderHotTrackSelectedForeground);
		}

		/// <summary>
		/// Column headers mirror the row header set; this is the normal background, stored under
		/// ColumnHeaderBackground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ColumnHeaderBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ColumnHeaderBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ColumnHeaderBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ColumnHeaderBackground, value);
			}
		}

		/// <summary>
		/// Designer check for ColumnHeaderBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeColumnHeaderBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderBackground);
		}

		/// <summary>
		/// Resets the column header background color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetColumnHeaderBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderBackground);
		}

		/// <summary>
		/// Selected column header background, stored under ColumnHeaderSelectedBackground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ColumnHeaderSelectedBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ColumnHeaderSelectedBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ColumnHeaderSelectedBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ColumnHeaderSelectedBackground, value);
			}
		}

		/// <summary>
		/// Designer check for ColumnHeaderSelectedBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeColumnHeaderSelectedBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderSelectedBackground);
		}

		/// <summary>
		/// Resets the selected column header background color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetColumnHeaderSelectedBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderSelectedBackground);
		}

		/// <summary>
		/// Background for column headers whose column holds selected cells, stored under
		/// ColumnHeaderWithSelectedCellsBackground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ColumnHeaderWithSelectedCellsBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ColumnHeaderWithSelectedCellsBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBackground, value);
			}
		}

		/// <summary>
		/// Designer check for ColumnHeaderWithSelectedCellsBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeColumnHeaderWithSelectedCellsBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBackground);
		}

		/// <summary>
		/// Resets the background color of column headers with selected cells to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetColumnHeaderWithSelectedCellsBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBackground);
		}

		/// <summary>
		/// Hot-track background for column headers, stored under ColumnHeaderHotTrackBackground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ColumnHeaderHotTrackBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ColumnHeaderHotTrackBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ColumnHeaderHotTrackBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ColumnHeaderHotTrackBackground, value);
			}
		}

		/// <summary>
		/// Designer check for ColumnHeaderHotTrackBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeColumnHeaderHotTrackBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderHotTrackBackground);
		}

		/// <summary>
		/// Resets the hot tracked column header background color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetColumnHeaderHotTrackBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderHotTrackBackground);
		}

		/// <summary>
		/// Normal text colour of column headers, stored under ColumnHeaderForeground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ColumnHeaderForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ColumnHeaderForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ColumnHeaderForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ColumnHeaderForeground, value);
			}
		}

		/// <summary>
		/// Designer check for ColumnHeaderForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeColumnHeaderForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderForeground);
		}

		/// <summary>
		/// Resets the column header foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetColumnHeaderForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderForeground);
		}

		/// <summary>
		/// Selected column header text colour, stored under ColumnHeaderSelectedForeground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ColumnHeaderSelectedForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ColumnHeaderSelectedForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ColumnHeaderSelectedForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ColumnHeaderSelectedForeground, value);
			}
		}

		/// <summary>
		/// Designer check for ColumnHeaderSelectedForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeColumnHeaderSelectedForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderSelectedForeground);
		}

		/// <summary>
		/// Resets the selected column header foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetColumnHeaderSelectedForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderSelectedForeground);
		}

		/// <summary>
		/// Text colour stored under ColumnHeaderWithSelectedCellsForeground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ColumnHeaderWithSelectedCellsForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ColumnHeaderWithSelectedCellsForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ColumnHeaderWithSelectedCellsForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ColumnHeaderWithSelectedCellsForeground, value);
			}
		}

		/// <summary>
		/// Designer check for ColumnHeaderWithSelectedCellsForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeColumnHeaderWithSelectedCellsForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderWithSelectedCellsForeground);
		}

		/// <summary>
		/// Resets the foreground color of column headers with selected cells to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetColumnHeaderWithSelectedCellsForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderWithSelectedCellsForeground);
		}

		/// <summary>
		/// Hot-track text colour for column headers, stored under ColumnHeaderHotTrackForeground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ColumnHeaderHotTrackForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ColumnHeaderHotTrackForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ColumnHeaderHotTrackForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ColumnHeaderHotTrackForeground, value);
			}
		}

		/// <summary>
		/// Designer check for ColumnHeaderHotTrackForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeColumnHeaderHotTrackForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderHotTrackForeground);
		}

		/// <summary>
		/// Resets the hot tracked column header foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetColumnHeaderHotTrackForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderHotTrackForeground);
		}

		/// <summary>
		/// Text colour for a column header that is both hot tracked and selected.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ColumnHeaderHotTrackSelectedForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ColumnHeaderHotTrackSelectedForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ColumnHeaderHotTrackSelectedForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ColumnHeaderHotTrackSelectedForeground, value);
			}
		}

		/// <summary>
		/// Designer check for ColumnHeaderHotTrackSelectedForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeColumnHeaderHotTrackSelectedForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderHotTrackSelectedForeground);
		}

		/// <summary>
		/// Resets the hot tracked selected column header foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetColumnHeaderHotTrackSelectedForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderHotTrackSelectedForeground);
		}

		/// <summary>
		/// Primary colour of the column header border gradient. CreateBrush uses angle 90 for this
		/// id, so this colour sits at the top and ColumnHeaderBorderColor2 at the bottom.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ColumnHeaderBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ColumnHeaderBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ColumnHeaderBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ColumnHeaderBorder, value);
			}
		}

		/// <summary>
		/// Checks only the primary entry of ColumnHeaderBorder.
		/// </summary>
		protected internal bool ShouldSerializeColumnHeaderBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderBorder);
		}

		/// <summary>
		/// Resets the column header border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetColumnHeaderBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderBorder);
		}

		/// <summary>
		/// Secondary column header border colour, stored in CurrentColors2. It is the bottom end of
		/// the vertical gradient, and its cache key is "ColumnHeaderBorderColor2".
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ColumnHeaderBorderColor2")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ColumnHeaderBorderColor2
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ColumnHeaderBorder, true);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ColumnHeaderBorder, value, true);
			}
		}

		/// <summary>
		/// Compares against the secondary default from DefaultColors.GetDefaultColor2.
		/// </summary>
		protected internal bool ShouldSerializeColumnHeaderBorderColor2()
		{
			return ShouldSerializeSpreadsheetResource2(SpreadsheetResourceId.ColumnHeaderBorder);
		}

		/// <summary>
		/// Resets the secondary column header border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetColumnHeaderBorderColor2()
		{
			// Restores only the secondary colour of ColumnHeaderBorder.
			this.ResetSpreadsheetResource2(SpreadsheetResourceId.ColumnHeaderBorder);
		}

		/// <summary>
		/// ColumnHeaderSelectedBorder is not in HasTwoColors, so it takes a single colour and a
		/// SolidBrush.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ColumnHeaderSelectedBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ColumnHeaderSelectedBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ColumnHeaderSelectedBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ColumnHeaderSelectedBorder, value);
			}
		}

		/// <summary>
		/// Designer check for ColumnHeaderSelectedBorderColor.
		/// </summary>
		protected internal bool ShouldSerializeColumnHeaderSelectedBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderSelectedBorder);
		}

		/// <summary>
		/// Resets the selected column header border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetColumnHeaderSelectedBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderSelectedBorder);
		}

		/// <summary>
		/// Primary colour of the second column header gradient, which CreateBrush also draws at
		/// angle 90, top to bottom.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ColumnHeaderWithSelectedCellsBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ColumnHeaderWithSelectedCellsBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBorder, value);
			}
		}

		/// <summary>
		/// Primary check only for ColumnHeaderWithSelectedCellsBorder.
		/// </summary>
		protected internal bool ShouldSerializeColumnHeaderWithSelectedCellsBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBorder);
		}

		/// <summary>
		/// Resets the border color of column headers with selected cells to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetColumnHeaderWithSelectedCellsBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBorder);
		}

		/// <summary>
		/// Secondary colour for ColumnHeaderWithSelectedCellsBorder, stored in CurrentColors2 at
		/// the bottom end of the gradient.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ColumnHeaderWithSelectedCellsBorderColor2")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ColumnHeaderWithSelectedCellsBorderColor2
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBorder, true);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBorder, value, true);
			}
		}

		/// <summary>
		/// Compares the secondary entry with its own default.
		/// </summary>
		protected internal bool ShouldSerializeColumnHeaderWithSelectedCellsBorderColor2()
		{
			return ShouldSerializeSpreadsheetResource2(SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBorder);
		}

		/// <summary>
		/// Resets the secondary border color of column headers with selected cells to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetColumnHeaderWithSelectedCellsBorderColor2()
		{
			// Restores only the secondary entry.
			this.ResetSpreadsheetResource2(SpreadsheetResourceId.ColumnHeaderWithSelectedCellsBorder);
		}

		/// <summary>
		/// Single-colour hot-track border for column headers; it has no Color2 property.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ColumnHeaderHotTrackBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ColumnHeaderHotTrackBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ColumnHeaderHotTrackBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ColumnHeaderHotTrackBorder, value);
			}
		}

		/// <summary>
		/// Designer check for ColumnHeaderHotTrackBorderColor.
		/// </summary>
		protected internal bool ShouldSerializeColumnHeaderHotTrackBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderHotTrackBorder);
		}

		/// <summary>
		/// Resets the hot tracked column header border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetColumnHeaderHotTrackBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.ColumnHeaderHotTrackBorder);
		}

		/// <summary>
		/// Border colour stored under MultiSelectActiveCellBorder. Within this class it is read
		/// only through its property, CreateBrush and the resource provider.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_MultiSelectActiveCellBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color MultiSelectActiveCellBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.MultiSelectActiveCellBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.MultiSelectActiveCellBorder, value);
			}
		}

		/// <summary>
		/// Designer check for MultiSelectActiveCellBorderColor.
		/// </summary>
		protected internal bool ShouldSerializeMultiSelectActiveCellBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.MultiSelectActiveCellBorder);
		}

		/// <summary>
		/// Resets the active cell border color used during multiple selection to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetMultiSelectActiveCellBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.MultiSelectActiveCellBorder);
		}

		/// <summary>
		/// Colour stored under AutomaticGridline, kept in the same primary dictionary as the other
		/// resources.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_AutomaticGridlineColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color AutomaticGridlineColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.AutomaticGridline);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.AutomaticGridline, value);
			}
		}

		/// <summary>
		/// Designer check for AutomaticGridlineColor.
		/// </summary>
		protected internal bool ShouldSerializeAutomaticGridlineColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.AutomaticGridline);
		}

		/// <summary>
		/// Resets the automatic gridline color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAutomaticGridlineColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.AutomaticGridline);
		}

		/// <summary>
		/// Colour of the line shown while resizing a column, stored under ResizeColumnLine.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ResizeColumnLineColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ResizeColumnLineColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ResizeColumnLine);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ResizeColumnLine, value);
			}
		}

		/// <summary>
		/// Designer check for ResizeColumnLineColor.
		/// </summary>
		protected internal bool ShouldSerializeResizeColumnLineColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.ResizeColumnLine);
		}

		/// <summary>
		/// Resets the column resize line color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetResizeColumnLineColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.ResizeColumnLine);
		}

		/// <summary>
		/// Row counterpart of ResizeColumnLineColor, stored under ResizeRowLine.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_ResizeRowLineColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color ResizeRowLineColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.ResizeRowLine);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.ResizeRowLine, value);
			}
		}

		/// <summary>
		/// Designer check for ResizeRowLineColor.
		/// </summary>
		protected internal bool ShouldSerializeResizeRowLineColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.ResizeRowLine);
		}

		/// <summary>
		/// Resets the row resize line color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetResizeRowLineColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.ResizeRowLine);
		}

		/// <summary>
		/// Text colour for the active sheet tab, stored under TabItemActiveForeground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_TabItemActiveForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color TabItemActiveForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.TabItemActiveForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.TabItemActiveForeground, value);
			}
		}

		/// <summary>
		/// Designer check for TabItemActiveForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeTabItemActiveForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.TabItemActiveForeground);
		}

		/// <summary>
		/// Resets the active tab item foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetTabItemActiveForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.TabItemActiveForeground);
		}

		/// <summary>
		/// Background colour for the active sheet tab, stored under TabItemActiveBackground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_TabItemActiveBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color TabItemActiveBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.TabItemActiveBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.TabItemActiveBackground, value);
			}
		}

		/// <summary>
		/// Designer check for TabItemActiveBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeTabItemActiveBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.TabItemActiveBackground);
		}

		/// <summary>
		/// Resets the active tab item background color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetTabItemActiveBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.TabItemActiveBackground);
		}

		/// <summary>
		/// Text colour for a selected tab, separate from the active tab's colour.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_TabItemSelectedForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color TabItemSelectedForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.TabItemSelectedForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.TabItemSelectedForeground, value);
			}
		}

		/// <summary>
		/// Designer check for TabItemSelectedForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeTabItemSelectedForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.TabItemSelectedForeground);
		}

		/// <summary>
		/// Resets the selected tab item foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetTabItemSelectedForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.TabItemSelectedForeground);
		}

		/// <summary>
		/// Background colour for a selected tab, stored under TabItemSelectedBackground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_TabItemSelectedBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color TabItemSelectedBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.TabItemSelectedBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.TabItemSelectedBackground, value);
			}
		}

		/// <summary>
		/// Designer check for TabItemSelectedBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeTabItemSelectedBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.TabItemSelectedBackground);
		}

		/// <summary>
		/// Resets the selected tab item background color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetTabItemSelectedBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.TabItemSelectedBackground);
		}

		/// <summary>
		/// Hot-track text colour for tabs, stored under TabItemHotTrackForeground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_TabItemHotTrackForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color TabItemHotTrackForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.TabItemHotTrackForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.TabItemHotTrackForeground, value);
			}
		}

		/// <summary>
		/// Designer check for TabItemHotTrackForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeTabItemHotTrackForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.TabItemHotTrackForeground);
		}

		/// <summary>
		/// Resets the hot tracked tab item foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetTabItemHotTrackForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.TabItemHotTrackForeground);
		}

		/// <summary>
		/// Hot-track background colour for tabs, stored under TabItemHotTrackBackground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_TabItemHotTrackBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color TabItemHotTrackBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.TabItemHotTrackBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.TabItemHotTrackBackground, value);
			}
		}

		/// <summary>
		/// Designer check for TabItemHotTrackBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeTabItemHotTrackBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.TabItemHotTrackBackground);
		}

		/// <summary>
		/// Resets the hot tracked tab item background color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetTabItemHotTrackBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.TabItemHotTrackBackground);
		}

		/// <summary>
		/// Plain tab background, stored under TabItemBackground, used when no other tab state
		/// applies.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_TabItemBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color TabItemBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.TabItemBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.TabItemBackground, value);
			}
		}

		/// <summary>
		/// Designer check for TabItemBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeTabItemBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.TabItemBackground);
		}

		/// <summary>
		/// Resets the tab item background color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetTabItemBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.TabItemBackground);
		}

		/// <summary>
		/// Plain tab text colour, stored under TabItemForeground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_TabItemForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color TabItemForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.TabItemForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.TabItemForeground, value);
			}
		}

		/// <summary>
		/// Designer check for TabItemForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeTabItemForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.TabItemForeground);
		}

		/// <summary>
		/// Resets the tab item foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetTabItemForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.TabItemForeground);
		}

		/// <summary>
		/// Colour stored under SelectedTabHighlight.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_SelectedTabHighlightColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color SelectedTabHighlightColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.SelectedTabHighlight);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.SelectedTabHighlight, value);
			}
		}

		/// <summary>
		/// Designer check for SelectedTabHighlightColor.
		/// </summary>
		protected internal bool ShouldSerializeSelectedTabHighlightColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.SelectedTabHighlight);
		}

		/// <summary>
		/// Resets the selected tab highlight color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetSelectedTabHighlightColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.SelectedTabHighlight);
		}

		/// <summary>
		/// Stored value for TabAreaBackground. ResolveTabAreaBackgroundAppearance reads the
		/// resolved value of the same resource, so a role or cached colour can win over what this
		/// getter returns.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_TabAreaBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color TabAreaBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.TabAreaBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.TabAreaBackground, value);
			}
		}

		/// <summary>
		/// Designer check for TabAreaBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeTabAreaBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.TabAreaBackground);
		}

		/// <summary>
		/// Resets the tab area background color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetTabAreaBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.TabAreaBackground);
		}

		/// <summary>
		/// Stored value for TabAreaBorder, which ResolveTabAreaBorderAppearance resolves into an
		/// appearance BackColor.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_TabAreaBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color TabAreaBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.TabAreaBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.TabAreaBorder, value);
			}
		}

		/// <summary>
		/// Designer check for TabAreaBorderColor.
		/// </summary>
		protected internal bool ShouldSerializeTabAreaBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.TabAreaBorder);
		}

		/// <summary>
		/// Resets the tab area border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetTabAreaBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.TabAreaBorder);
		}

		/// <summary>
		/// Normal text colour of the add-sheet button, stored under AddSheetButtonForeground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_AddSheetButtonForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color AddSheetButtonForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.AddSheetButtonForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.AddSheetButtonForeground, value);
			}
		}

		/// <summary>
		/// Designer check for AddSheetButtonForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeAddSheetButtonForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.AddSheetButtonForeground);
		}

		/// <summary>
		/// Resets the add sheet button foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAddSheetButtonForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.AddSheetButtonForeground);
		}

		/// <summary>
		/// Add-sheet button text colour when the button is disabled, stored under
		/// AddSheetButtonDisabledForeground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_AddSheetButtonDisabledForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color AddSheetButtonDisabledForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.AddSheetButtonDisabledForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.AddSheetButtonDisabledForeground, value);
			}
		}

		/// <summary>
		/// Designer check for AddSheetButtonDisabledForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeAddSheetButtonDisabledForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.AddSheetButtonDisabledForeground);
		}

		/// <summary>
		/// Resets the disabled add sheet button foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAddSheetButtonDisabledForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.AddSheetButtonDisabledForeground);
		}

		/// <summary>
		/// Add-sheet button text colour while it is hot tracked.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_AddSheetButtonHotTrackForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color AddSheetButtonHotTrackForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.AddSheetButtonHotTrackForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.AddSheetButtonHotTrackForeground, value);
			}
		}

		/// <summary>
		/// Designer check for AddSheetButtonHotTrackForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeAddSheetButtonHotTrackForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.AddSheetButtonHotTrackForeground);
		}

		/// <summary>
		/// Resets the hot tracked add sheet button foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAddSheetButtonHotTrackForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.AddSheetButtonHotTrackForeground);
		}

		/// <summary>
		/// Normal text colour of the tab scroll buttons, stored under TabScrollButtonForeground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_TabScrollButtonForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color TabScrollButtonForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.TabScrollButtonForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.TabScrollButtonForeground, value);
			}
		}

		/// <summary>
		/// Designer check for TabScrollButtonForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeTabScrollButtonForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.TabScrollButtonForeground);
		}

		/// <summary>
		/// Resets the tab scroll button foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetTabScrollButtonForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.TabScrollButtonForeground);
		}

		/// <summary>
		/// Tab scroll button text colour when the button is disabled.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_TabScrollButtonDisabledForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color TabScrollButtonDisabledForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.TabScrollButtonDisabledForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.TabScrollButtonDisabledForeground, value);
			}
		}

		/// <summary>
		/// Designer check for TabScrollButtonDisabledForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeTabScrollButtonDisabledForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.TabScrollButtonDisabledForeground);
		}

		/// <summary>
		/// Resets the disabled tab scroll button foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetTabScrollButtonDisabledForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.TabScrollButtonDisabledForeground);
		}

		/// <summary>
		/// Tab scroll button text colour while it is hot tracked.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_TabScrollButtonHotTrackForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color TabScrollButtonHotTrackForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.TabScrollButtonHotTrackForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.TabScrollButtonHotTrackForeground, value);
			}
		}

		/// <summary>
		/// Designer check for TabScrollButtonHotTrackForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeTabScrollButtonHotTrackForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.TabScrollButtonHotTrackForeground);
		}

		/// <summary>
		/// Resets the hot tracked tab scroll button foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetTabScrollButtonHotTrackForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.TabScrollButtonHotTrackForeground);
		}

		/// <summary>
		/// Stored value for TabAreaSplitterForeground, which ResolveTabAreaSplitterAppearance
		/// resolves into the splitter ForeColor.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_TabAreaSplitterForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color TabAreaSplitterForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.TabAreaSplitterForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.TabAreaSplitterForeground, value);
			}
		}

		/// <summary>
		/// Designer check for TabAreaSplitterForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeTabAreaSplitterForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.TabAreaSplitterForeground);
		}

		/// <summary>
		/// Resets the tab area splitter foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetTabAreaSplitterForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.TabAreaSplitterForeground);
		}

		/// <summary>
		/// Stored value for SheetPaneSplitterBackground. It is shared by ResolveSplitterAppearance
		/// and ResolveSplitterIntersectionAppearance, so changing it recolours both elements.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_SheetPaneSplitterBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color SheetPaneSplitterBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.SheetPaneSplitterBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.SheetPaneSplitterBackground, value);
			}
		}

		/// <summary>
		/// Designer check for SheetPaneSplitterBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeSheetPaneSplitterBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.SheetPaneSplitterBackground);
		}

		/// <summary>
		/// Resets the sheet pane splitter background color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetSheetPaneSplitterBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.SheetPaneSplitterBackground);
		}

		/// <summary>
		/// Stored value for SheetPaneSplitterPreview, the BackColor source in
		/// ResolveSplitterPreviewAppearance.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_SheetPaneSplitterPreviewColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color SheetPaneSplitterPreviewColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.SheetPaneSplitterPreview);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.SheetPaneSplitterPreview, value);
			}
		}

		/// <summary>
		/// Designer check for SheetPaneSplitterPreviewColor.
		/// </summary>
		protected internal bool ShouldSerializeSheetPaneSplitterPreviewColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.SheetPaneSplitterPreview);
		}

		/// <summary>
		/// Resets the sheet pane splitter preview color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetSheetPaneSplitterPreviewColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.SheetPaneSplitterPreview);
		}

		/// <summary>
		/// Stored value for InputMessageBorder, which ResolveInputMessageAppearance resolves into
		/// BorderColor.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_InputMessageBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color InputMessageBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.InputMessageBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.InputMessageBorder, value);
			}
		}

		/// <summary>
		/// Designer check for InputMessageBorderColor.
		/// </summary>
		protected internal bool ShouldSerializeInputMessageBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.InputMessageBorder);
		}

		/// <summary>
		/// Resets the input message border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetInputMessageBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.InputMessageBorder);
		}

		/// <summary>
		/// Stored value for InputMessageBackground, resolved into the input message BackColor.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_InputMessageBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color InputMessageBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.InputMessageBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.InputMessageBackground, value);
			}
		}

		/// <summary>
		/// Designer check for InputMessageBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeInputMessageBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.InputMessageBackground);
		}

		/// <summary>
		/// Resets the input message background color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetInputMessageBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.InputMessageBackground);
		}

		/// <summary>
		/// Stored value for InputMessageForeground, resolved into the input message ForeColor.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_InputMessageForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color InputMessageForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.InputMessageForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.InputMessageForeground, value);
			}
		}

		/// <summary>
		/// Designer check for InputMessageForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeInputMessageForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.InputMessageForeground);
		}

		/// <summary>
		/// Resets the input message foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetInputMessageForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.InputMessageForeground);
		}

		/// <summary>
		/// Colour stored under InvalidDataBorder.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_InvalidDataBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color InvalidDataBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.InvalidDataBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.InvalidDataBorder, value);
			}
		}

		/// <summary>
		/// Designer check for InvalidDataBorderColor.
		/// </summary>
		protected internal bool ShouldSerializeInvalidDataBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.InvalidDataBorder);
		}

		/// <summary>
		/// Resets the invalid data border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetInvalidDataBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.InvalidDataBorder);
		}

		/// <summary>
		/// Background of the drop-down button while it is closed, stored under
		/// DropDownButtonBackground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_DropDownButtonBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color DropDownButtonBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.DropDownButtonBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.DropDownButtonBackground, value);
			}
		}

		/// <summary>
		/// Designer check for DropDownButtonBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeDropDownButtonBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.DropDownButtonBackground);
		}

		/// <summary>
		/// Resets the drop down button background color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDropDownButtonBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.DropDownButtonBackground);
		}

		/// <summary>
		/// Border of the closed drop-down button, stored under DropDownButtonBorder.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_DropDownButtonBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color DropDownButtonBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.DropDownButtonBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.DropDownButtonBorder, value);
			}
		}

		/// <summary>
		/// Designer check for DropDownButtonBorderColor.
		/// </summary>
		protected internal bool ShouldSerializeDropDownButtonBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.DropDownButtonBorder);
		}

		/// <summary>
		/// Resets the drop down button border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDropDownButtonBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.DropDownButtonBorder);
		}

		/// <summary>
		/// Text or glyph colour of the closed drop-down button.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_DropDownButtonForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color DropDownButtonForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.DropDownButtonForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.DropDownButtonForeground, value);
			}
		}

		/// <summary>
		/// Designer check for DropDownButtonForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeDropDownButtonForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.DropDownButtonForeground);
		}

		/// <summary>
		/// Resets the drop down button foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDropDownButtonForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.DropDownButtonForeground);
		}

		/// <summary>
		/// Background of the drop-down button while it is open, stored under
		/// DropDownButtonOpenBackground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_DropDownButtonOpenBackgroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color DropDownButtonOpenBackgroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.DropDownButtonOpenBackground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.DropDownButtonOpenBackground, value);
			}
		}

		/// <summary>
		/// Designer check for DropDownButtonOpenBackgroundColor.
		/// </summary>
		protected internal bool ShouldSerializeDropDownButtonOpenBackgroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.DropDownButtonOpenBackground);
		}

		/// <summary>
		/// Resets the open drop down button background color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDropDownButtonOpenBackgroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.DropDownButtonOpenBackground);
		}

		/// <summary>
		/// Border of the open drop-down button, stored under DropDownButtonOpenBorder.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_DropDownButtonOpenBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color DropDownButtonOpenBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.DropDownButtonOpenBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.DropDownButtonOpenBorder, value);
			}
		}

		/// <summary>
		/// Designer check for DropDownButtonOpenBorderColor.
		/// </summary>
		protected internal bool ShouldSerializeDropDownButtonOpenBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.DropDownButtonOpenBorder);
		}

		/// <summary>
		/// Resets the open drop down button border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDropDownButtonOpenBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.DropDownButtonOpenBorder);
		}

		/// <summary>
		/// Foreground of the open drop-down button, stored under DropDownButtonOpenForeground.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_DropDownButtonOpenForegroundColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color DropDownButtonOpenForegroundColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.DropDownButtonOpenForeground);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.DropDownButtonOpenForeground, value);
			}
		}

		/// <summary>
		/// Designer check for DropDownButtonOpenForegroundColor.
		/// </summary>
		protected internal bool ShouldSerializeDropDownButtonOpenForegroundColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.DropDownButtonOpenForeground);
		}

		/// <summary>
		/// Resets the open drop down button foreground color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetDropDownButtonOpenForegroundColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.DropDownButtonOpenForeground);
		}

		/// <summary>
		/// Border colour stored under UnselectCellsBorder.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_UnselectCellsBorderColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color UnselectCellsBorderColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.UnselectCellsBorder);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.UnselectCellsBorder, value);
			}
		}

		/// <summary>
		/// Designer check for UnselectCellsBorderColor.
		/// </summary>
		protected internal bool ShouldSerializeUnselectCellsBorderColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.UnselectCellsBorder);
		}

		/// <summary>
		/// Resets the unselect cells border color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetUnselectCellsBorderColor()
		{
			this.ResetSpreadsheetResource(SpreadsheetResourceId.UnselectCellsBorder);
		}

		/// <summary>
		/// Fill colour stored under UnselectCellsFill, the last resource in this list. Like the
		/// others, its getter returns Color.Empty once Color.Empty has been assigned.
		/// </summary>
		[LocalSR.LocalizedDescription("LD_SpreadsheetLook_P_UnselectCellsFillColor")]
		[LocalSR.LocalizedCategory("LC_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public Color UnselectCellsFillColor
		{
			get
			{
				return this.GetColor(SpreadsheetResourceId.UnselectCellsFill);
			}
			set
			{
				this.SetColor(SpreadsheetResourceId.UnselectCellsFill, value);
			}
		}

		/// <summary>
		/// Designer check for UnselectCellsFillColor, using the same comparison with DefaultColors
		/// as every other primary colour.
		/// </summary>
		protected internal bool ShouldSerializeUnselectCellsFillColor()
		{
			return ShouldSerializeSpreadsheetResource(SpreadsheetResourceId.UnselectCellsFill);
		}

		/// <summary>
		/// Resets the unselect cells fill color to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetUnselectCellsFillColor()
		{
			// As with the other Reset methods, this stores the default through SetColor, so
			// ResourceVersion rises and NotifyPropChange runs for UnselectCellsFill.
			this.ResetSpreadsheetResource(SpreadsheetResourceId.UnselectCellsFill);
		}
	}
}

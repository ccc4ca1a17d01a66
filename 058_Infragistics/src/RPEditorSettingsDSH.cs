/*
 * Backs a one-column grid of editor settings rows, where each data object is an
 * RPEditorSettingsInfo whose DisplayType drives both the cell class and the row height.
 * ProcessSections rebuilds SectionData and SectionKeys from Data by GroupName, and rows with no
 * group share the EMPTYSECTION key, whose header stays hidden unless
 * ShouldDisplayHeaderForSectionName decides otherwise. Row heights come from the callback
 * registered in the constructor, which goes through HeightForRow and then HeightForType. Content
 * rows are measured against the width last passed to SetContainerWidth, so that call should come
 * before the grid measures rows. GetCell dequeues or builds a cell per type and binds either the
 * info itself or, for data source metadata rows, a wrapper object.
 */
using System;
using Infragistics.Reveal.Framework;

namespace Infragistics
{
	public class RPEditorSettingsDSH : CPGridViewDatasourceHelper
	{
		#region Constructors

		public RPEditorSettingsDSH(String contextId)
			: base(contextId)
		{
			// The grid asks for heights through this block, and the lambda forwards each (row,
			// section) pair to HeightForRow on this instance.
			this.RowHeightListener = new CPGridViewRowHeightBlock( ( r, s ) =>
			{
				return this.HeightForRow( r, s );
			});

		}

		#endregion Constructors

		#region Public Methods

		public void SetContainerWidth( double width )
		{
			// Only HeightForRow reads this width, and only for Content rows, so changing it
			// affects only those rows. Until it is set, content views are measured at width 0.
			_prevW = width;
		}


		#endregion Public Methods

		#region Private Methods

		double HeightForRow( int row, int section )
		{
			// The cast has no type check, so every object in Data must be an RPEditorSettingsInfo
			// or a subclass of it.
			RPEditorSettingsInfo info = (RPEditorSettingsInfo)this.ResolveDataObjectForRow(new CPCellPath(row, section));

			// Content rows take their height from the hosted view, measured to fit the current
			// width. A Content row with no view collapses to zero height.
			if (info.DisplayType == RPEditorSettingsDisplayValueType.Content)
			{
				if (info.ContentCellView != null)
				{
					info.ContentCellView.CalculateSizeToFit(_prevW);
					return info.ContentCellView.GetCalculatedHeight();
				}
				else
				{
					return 0;
				}
			}

			// Every other type, including Content when no view is involved, uses the fixed height
			// table.
			return HeightForType(info.DisplayType);
		}
		/// <summary>
		/// Returns density-scaled fixed heights: Spacer 15, SmallColor 68, MinMax 114,
		/// DataSourceMetaData, TitleInput and EmptyState 80, and Message 60, each passed through
		/// Densify. Linking rows use the height of the linking cell's theme guide. Any other type
		/// uses DefaultCellHeightBlock when it is set, and otherwise the theme's default item guide
		/// height.
		/// </summary>
		double HeightForType( RPEditorSettingsDisplayValueType type )
		{
			// spacer
			if (type == RPEditorSettingsDisplayValueType.Spacer)
			{
				return NativeUIUtility.Utility().Densify(15);
			}
			// smallColorPicker
			else if (type == RPEditorSettingsDisplayValueType.SmallColor)
			{
				return NativeUIUtility.Utility().Densify(68);
			}
			// minmax 
			if (type == RPEditorSettingsDisplayValueType.MinMax)
			{
				return NativeUIUtility.Utility().Densify(114);
			}
			// linking 
			else if (type == RPEditorSettingsDisplayValueType.Linking)
			{
				return CurrentTheme.ResolveItemGuide(RPEditorSettingsLinkingCell.SizingGuideName).Height;
			}
			// metadata
			else if (type == RPEditorSettingsDisplayValueType.DataSourceMetaData)
			{
				return NativeUIUtility.Utility().Densify(80);
			}
			else if (type == RPEditorSettingsDisplayValueType.TitleInput)
			{
				return NativeUIUtility.Utility().Densify(80);
			}
			else if (type == RPEditorSettingsDisplayValueType.Message )
			{
				return NativeUIUtility.Utility().Densify(60);
			}
			else if (type == RPEditorSettingsDisplayValueType.EmptyState )
			{
				return NativeUIUtility.Utility().Densify(80);
			}
			else if (this.DefaultCellHeightBlock != null)
			{
				return this.DefaultCellHeightBlock();
			}


			return this.CurrentTheme.ResolveItemGuide(RPEditorSettingsBaseCell.DefaultItemSizingGuide).Height;
		}
		#endregion Private Methods

		#region Properties

		/// <summary>
		/// This is an optional height provider for all types without a fixed height. When it is
		/// null, those rows fall back to the theme's default item guide.
		/// </summary>
		public SizeListenerBlock DefaultCellHeightBlock;
		/// <summary>
		/// Receives the section key, which is EMPTYSECTION for ungrouped rows. When it is set, its
		/// answer alone decides whether the header is shown, and the empty-section rule below is
		/// skipped.
		/// </summary>
		public CancellableObjectBlock ShouldDisplayHeaderForSectionName
		{
			get;
			set;
		}

		#endregion Properties

		#region Public Methods

        /// <summary>
        /// Sums HeightForType over all rows in Data order, without section headers. Because
        /// HeightForRow is not used, Content rows count with the default height and are not
        /// measured. For example, a Spacer row and a Message row give Densify(15) + Densify(60).
        /// </summary>
        public double GetContentHeight()
        {
            double total = 0;

            for ( int i = 0, ct = this.Data.Count; i < ct; i++ )
            {
                RPEditorSettingsInfo info = (RPEditorSettingsInfo)this.Data[i];
                total += this.HeightForType(info.DisplayType);
            }

            return total;
        }

		#endregion Public Methods

		#region CPGridViewDatasourceHelper

		/// <summary>
		/// Groups rows in Data order. Sections appear in the order their group is first seen, and
		/// rows keep their relative order inside a section. For example, groups "A", "", "A", "B"
		/// give keys [A, EMPTYSECTION, B], with two rows under A.
		/// </summary>
		protected override void ProcessSections()
		{
			this.SectionData.Clear();
			this.SectionKeys.Clear();

			if (this.Data != null)
			{

				for (int i = 0, ct = Data.Count; i < ct; i++)
				{
					RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data[i];

					String sectionKey = info.GroupName;

					// Null and empty group names map to the same sentinel, so they land in one
					// section. A group literally named "EMPTYSECTION" joins that section too.
					if (sectionKey == null || sectionKey.Length == 0)
					{
						sectionKey = RPEditorSettingsDSH_EMPTY;
					}

					// The first time a key is seen, its list is created and the key is recorded,
					// which fixes the section order.
					if (!NativeDictionaryUtility.ContainsKey(this.SectionData, sectionKey))
					{
						// SectionData maps each key to a CPList of that section's info objects,
						// and SectionKeys holds the keys in order.
						this.SectionData[sectionKey] = new CPList();
						this.SectionKeys.Add(sectionKey);
					}

					((CPList)this.SectionData[sectionKey]).Add(info);
				}
			}
		}

		/// <summary>
		/// The grid always has a single column, and GetWidthForColumn gives it a percent-based
		/// width.
		/// </summary>
		public override Int32 GetNumberOfColumnsInGrid()
		{
			return 1;
		}

		public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
		{
			// With no header generator configured, no header cell is produced, whatever
			// DisplayHeaderForSection returns.
			if (this.SectionHeaderCellGenerator == null)
				return null;

			return base.GetSectionHeaderCell(gridView, section);
		}

		public override Boolean DisplayHeaderForSection(CPGridView gridView, int section)
		{
			// Header visibility is decided in this order: the caller's callback, then the
			// empty-section rule, then the base class.
			if ( this.ShouldDisplayHeaderForSectionName != null )
            {
                return this.ShouldDisplayHeaderForSectionName( this.ResolveSectionKey(section) );
            }

            // The Count check avoids indexing an empty key list, and the section index is assumed
            // to be within SectionKeys.
            if (SectionKeys.Count > 0 && ((String)SectionKeys[section]).Equals(RPEditorSettingsDSH_EMPTY))
            {
                return false;
            }

            return base.DisplayHeaderForSection(gridView, section);
		}
		public override CPColumnWidth GetWidthForColumn(Int32 columnIndex)
		{
			return CPColumnWidth.CreateWithPercentWidth(1);
		}
		

		/// <summary>
		/// The reuse identifier must match the cell class that is built. Types with no identifier
		/// of their own share "icon", and for those a new cell is always an RPEditorSettingsIconCell.
		/// </summary>
		public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path)
		{
			RPEditorSettingsInfo item = (RPEditorSettingsInfo)this.ResolveDataObjectForRow(path);

			// "icon" is the fallback identifier, and the second chain below builds
			// RPEditorSettingsIconCell for it.
			String cellId = "icon";

			// Bool and Radial, and also Color and SmallColor, are built from one class each with
			// different flags. Giving them distinct identifiers keeps a cell configured one way
			// from being reused for the other.
			if (item.DisplayType == RPEditorSettingsDisplayValueType.String)
			{
				cellId = "string";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Bool)
			{
				cellId = "bool";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Radial)
			{
				cellId = "radial";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Color)
			{
				cellId = "color";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.SmallColor)
			{
				cellId = "smallColor";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.NativeColor)
			{
				cellId = "nativeColor";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.MinMax)
			{
				cellId = "minmax";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Numeric)
			{
				cellId = "numeric";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Band)
			{
				cellId = "band";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Shape)
			{
				cellId = "shape";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Switch)
			{
				cellId = "switch";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Linking)
			{
				cellId = "linking";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.DataSourceMetaData)
			{
				cellId = "dsMetaData";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Credential)
			{
				cellId = "credential";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Content)
			{
				cellId = "content";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.TextInput)
			{
				cellId = "textInput";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.RichTextInput)
			{
				cellId = "richTextInput";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.TitleInput)
			{
				cellId = "titleInput";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Label)
			{
				cellId = "label";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Select)
			{
				cellId = "select";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.KeyValue)
			{
				cellId = "keyValue";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.SelectKeyValue)
			{
				cellId = "selectKeyValue";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.IntSlider)
			{
				cellId = "intSlider";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Message)
			{
				cellId = "message";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.EmptyState)
			{
				cellId = "emptyState";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.ExtendedSwitch)
			{
				cellId = "extendedSwitch";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.StringWithShift)
			{
				cellId = "stringWithShift";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Action)
			{
				cellId = "action";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Button)
			{
				cellId = "button";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.TextInputPassword)
			{
				cellId = "textInputPassword";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.NumericWithSelection)
			{
				cellId = "numericWithSelection";
			}
			else if (item.DisplayType == RPEditorSettingsDisplayValueType.Spacer)
			{
				CPGridViewCellBase cell = (CPGridViewCellBase)gridView.DequeueReusableCellWithIdentifier("empty");

				if (cell == null)
				{
					cell = new CPGridViewCellBase(this.ContextId, "empty");
					cell.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor.Native);
					cell.IsFocusable = false;
				}

				return cell;
			}

			// A recycled cell was created for this same identifier, so the construction chain runs
			// only when the grid has no reusable cell. A new DisplayType needs a branch in both
			// chains, or it falls back to "icon".
			CPGridViewCellBase cell1 = (CPGridViewCellBase)gridView.DequeueReusableCellWithIdentifier(cellId);

			if (cell1 == null)
			{
				if (item.DisplayType == RPEditorSettingsDisplayValueType.String)
				{
					cell1 = new RPEditorSettingsStringCell( ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Bool)
				{
					// The third argument is true for Bool and false for Radial.
					cell1 = new RPEditorSettingsBoolCell(this.ContextId, cellId, true);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Radial)
				{
					cell1 = new RPEditorSettingsBoolCell(this.ContextId, cellId, false);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Color)
				{
					// The third argument is true for Color and false for SmallColor.
					cell1 = new RPEditorSettingsColorCell(this.ContextId, cellId, true);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.SmallColor)
				{
					cell1 = new RPEditorSettingsColorCell(this.ContextId, cellId, false);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.NativeColor)
				{
					cell1 = new RPEditorSettingsNativeColorCell(this.ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.MinMax)
				{
					cell1 = new RPEditorSettingsMinMaxCell(this.ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Numeric)
				{
					cell1 = new RPEditorSettingsNumericCell(this.ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Band)
				{
					cell1 = new RPEditorSettingsBandCell(this.ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Shape)
				{
					cell1 = new RPEditorSettingsShapeCell(this.ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Switch)
				{
					cell1 = new RPEditorSettingsSwitchCell(this.ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Linking)
				{
					cell1 = new RPEditorSettingsLinkingCell(this.ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.DataSourceMetaData)
				{
					cell1 = new RPEditorSettingsDataSourceMetadataCell(this.ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Credential)
				{
					cell1 = new RPEditorSettingsCredentialCell(this.ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Content)
				{
					cell1 = new RPEditorSettingsContentCell(this.ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.TextInput)
				{
					cell1 = new RPEditorSettingsTextInputCell(this.ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.TextInputPassword)
				{
					cell1 = new RPEditorSettingsTextInputPasswordCell(this.ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.TitleInput)
				{
					cell1 = new RPEditorSettingsTitleInputCell(this.ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.RichTextInput)
				{
					cell1 = new RPEditorSettingsRichTextInputCell(this.ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Label)
				{
					cell1 = new RPEditorSettingsLabelCell(this.ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Action)
				{
					cell1 = new RPEditorSettingsActionCell(this.ContextId, cellId);
				}
				else if (item.DisplayType == RPEditorSettingsDisplayValueType.Button)
				{
					cell1 = new RPEditorSettingsButtonCell(this.ContextId, cellId);
				}
				else if(item.DisplayType == RPEditorSettingsDisplayValueType.Select)
				{
					cell1 = new RPEditorSettingsSelectCell(this.ContextId, cellId);
                }
                else if (item.DisplayType == RPEditorSettingsDisplayValueType.NumericWithSelection)
                {
                    cell1 = new RPEditorSettingsNumericWithSelectionCell(this.ContextId, cellId);
                }
				else if( item.DisplayType == RPEditorSettingsDisplayValueType.KeyValue)
				{
					cell1 = new RPEditorSettingsKeyValueCell(this.ContextId, cellId);
				}
				else if( item.DisplayType == RPEditorSettingsDisplayValueType.SelectKeyValue)
				{
					cell1 = new RPEditorSettingsSelectKeyValueCell(this.ContextId, cellId);
				}
				else if( item.DisplayType == RPEditorSettingsDisplayValueType.IntSlider)
				{
					cell1 = new RPEditorSettingsSliderCell(this.ContextId, cellId);
				}
				else if( item.DisplayType == RPEditorSettingsDisplayValueType.Message)
				{
					cell1 = new RPEditorSettingsMessageCell(this.ContextId, cellId);
				}
				else if( item.DisplayType == RPEditorSettingsDisplayValueType.EmptyState)
				{
					cell1 = new RPEditorSettingsEmptyStateCell(this.ContextId, cellId);
				}
				else if( item.DisplayType == RPEditorSettingsDisplayValueType.ExtendedSwitch)
				{
					cell1 = new RPEditorSettingsExtendedSwitchCell(this.ContextId, cellId);
				}
				else if( item.DisplayType == RPEditorSettingsDisplayValueType.StringWithShift)
				{
					cell1 = new RPEditorSettingsStringShiftCell(this.ContextId, cellId);
				}
				else
				{
					cell1 = new RPEditorSettingsIconCell(this.ContextId, cellId);
				}
			}

			// Metadata rows backed by an RPEditorSettingsDataSourceInfo get a new
			// RPEditorDatasourceCellData on every bind. That wrapper becomes both the cell's Data
			// and the info's DisplayObject.
			if( item.DisplayType == RPEditorSettingsDisplayValueType.DataSourceMetaData && item is RPEditorSettingsDataSourceInfo )
			{
				RPEditorSettingsDataSourceInfo dsInfo = (RPEditorSettingsDataSourceInfo)item;
				RPEditorDatasourceCellData data = new RPEditorDatasourceCellData(this.ContextId, dsInfo.DataSourceItem, dsInfo.Dashboard, null, null );
				data.OverflowIcon = EMIcons.Icons().GetOverflowIcon();
				// The closure captures this cell and this info, so an overflow click hands the
				// bound cell to ItemClickedAction. Nothing happens when that action is null.
				data.OverflowClickedBlock = () =>
				{
				if (dsInfo.ItemClickedAction != null)
				{
					dsInfo.ItemClickedAction(cell1);
				}
				};

				dsInfo.DisplayObject = data;


				// SetupCellAction runs after DisplayObject holds the wrapper and before the cell
				// receives it. This lets the action adjust the wrapper first.
				if( item.SetupCellAction != null )
				{
					item.SetupCellAction(item);
				}
				cell1.Data = data;
			}
			else
			{
				// Every other row binds its info object directly.
				cell1.Data = item;
			}
			return cell1;
		}

		/// <summary>
		/// This is the section key for ungrouped rows, and both ProcessSections and
		/// DisplayHeaderForSection compare against it.
		/// </summary>
		public static string RPEditorSettingsDSH_EMPTY = "EMPTYSECTION";

		#endregion CPGridViewDatasourceHelper

		#region Private Data

		/// <summary>
		/// This is the width used to measure Content rows, set by SetContainerWidth.
		/// </summary>
		private Double _prevW;

		#endregion Private Data
	}
}

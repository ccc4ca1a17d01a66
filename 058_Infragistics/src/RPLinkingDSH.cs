/*
 * Feeds a single-column grid of linking-editor rows, each row an RPLinkingCellInfo held in Data.
 * ProcessSections groups the rows into sections by GroupName. Rows with no group go under a
 * placeholder key whose header is hidden. For each row, the display type picks both the reuse
 * identifier and the cell class to build. The schema and trigger given to the constructor are
 * handed on to the display-name, filter and URL cells. Row heights come from the same display
 * type, so GetContentHeight sums the heights the grid will use for its rows.
 */
using Infragistics.ReportPlus.DashboardModel;
using System.Collections.Generic;

namespace Infragistics
{
	public class RPLinkingDSH : CPGridViewDatasourceHelper
	{
		private CPList _schema;
		private DashboardActionTriggerType _trigger;

		/**
		 * Constructors
		 */
		public RPLinkingDSH(string contextId, CPList schema, DashboardActionTriggerType trigger) : base(contextId)
		{
			// The grid asks for row heights through this callback, which resolves the row's item,
			// so Data and sections must be ready before any height is requested.
			RowHeightListener = new CPGridViewRowHeightBlock((int r, int s) =>
			{
				return HeightForRow(r, s);
			});

			_schema = schema;
			_trigger = trigger;
		}

		/**
		 * Sizing and Layout
		 */

		public string SizingGuide
		{
			get
			{
				return CPTheme.ItemGuideStyleLarge;
			}
		}

		private double HeightForRow(int row, int section)
		{
			RPLinkingCellInfo item = (RPLinkingCellInfo)ResolveDataObjectForRow(new CPCellPath(row, section, 0));
			return HeightForType(item.DisplayType);
		}

		public override int GetNumberOfColumnsInGrid()
		{
			return 1;
		}

		/// <summary>
		/// Dashboard selector rows get a fixed 82 scaled by Densify; every other type uses the
		/// large item guide's height.
		/// </summary>
		private double HeightForType(RPLinkingCellType type)
		{
			if (type == RPLinkingCellType.DashboardSelector)
			{
				return NativeUIUtility.Utility().Densify(82);
			}
			else
			{
				return CurrentTheme.ResolveItemGuide(SizingGuide).Height;
			}
		}

		/// <summary>
		/// Sums per-row heights over Data in list order and leaves out section headers; unlike
		/// ProcessSections, it does not check Data for null.
		/// </summary>
		public double GetContentHeight()
		{
			double height = 0;

			int num = ((List<object>)Data).Count;

			for (int i = 0; i < num; i++)
			{
				RPLinkingCellInfo info = (RPLinkingCellInfo)(((List<object>)Data))[i];
				height += HeightForType(info.DisplayType);
			}

			return height;
		}

		/**
		 * Section Header
		 */
		private static string RPLINKINGDSH_EMPTY = "EMPTYSECTION";
		/// <summary>
		/// Hides the header only for the placeholder group; the count check avoids indexing an
		/// empty key list.
		/// </summary>
		public override bool DisplayHeaderForSection(CPGridView gridView, int section)
		{
			if (((List<object>)SectionKeys).Count > 0 && ((string)((List<object>)SectionKeys)[section]).Equals(RPLINKINGDSH_EMPTY))
			{
				return false;
			}
			return base.DisplayHeaderForSection(gridView, section);
		}

		/// <summary>
		/// Rebuilds SectionData and SectionKeys from scratch, keeping keys in first-appearance
		/// order: rows grouped A, B, A give sections A then B, with A holding two rows.
		/// </summary>
		protected override void ProcessSections()
		{
			((Dictionary<string, object>)SectionData).Clear();
			((List<object>)SectionKeys).Clear();

			if ((object)Data != null)
			{
				int num = ((List<object>)Data).Count;

				for (int i = 0; i < num; i++)
				{
					RPLinkingCellInfo info = (RPLinkingCellInfo)(((List<object>)Data))[i];

					string groupName = info.GroupName;

					// Null and empty group names share one placeholder section, whose header
					// DisplayHeaderForSection suppresses.
					if (groupName == null || groupName.Length == 0)
					{
						groupName = RPLINKINGDSH_EMPTY;
					}

					if (!NativeDictionaryUtility.ContainsKey(SectionData, groupName))
					{
						((Dictionary<string, object>)SectionData)[groupName] = new CPList();

						((List<object>)SectionKeys).Add(groupName);
					}

					((CPList)((Dictionary<string, object>)SectionData)[groupName]).Add(info);
				}
			}
		}

		/// <summary>
		/// Without a custom generator, reuses or builds a "section" header cell whose text is the
		/// raw group key.
		/// </summary>
		public override CPGridViewCellBase GetSectionHeaderCell(CPGridView gridView, int section)
		{
			if ((object)SectionHeaderCellGenerator != null)
			{
				return base.GetSectionHeaderCell(gridView, section);
			}
			else
			{
				CPGridViewItemSectionHeaderCell cell = (CPGridViewItemSectionHeaderCell)gridView.DequeueReusableCellWithIdentifier("section");

				if ((object)cell == null)
				{
					cell = new CPGridViewItemSectionHeaderCell(ContextId, SizingGuide, "section");
					cell.Font = CurrentTheme.MediumFont;
					cell.SetCornerRadius(0);
				}

				cell.TextLabel.SetText(((string)((List<object>)SectionKeys)[section]));
				cell.Data = null;

				return cell;
			}
		}

		/**
		 * Cells
		 */
		public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path)
		{
			RPLinkingCellInfo info = (RPLinkingCellInfo)ResolveDataObjectForRow(path);

			// The identifier depends only on display type, so a dequeued cell is of the class
			// GetCell(info, id) would build for that type.
			string id = GetKey(info);

			CPGridViewCellBase cell = gridView.DequeueReusableCellWithIdentifier(id);

			if ((object)cell == null)
			{
				cell = GetCell(info, id);
			}

			cell.Data = info;

			return cell;
		}

		/// <summary>
		/// Maps each display type to its cell class; the selector and target cells are the ones
		/// built without schema and trigger.
		/// </summary>
		private CPGridViewCellBase GetCell(RPLinkingCellInfo info, string key)
		{
			switch (info.DisplayType)
			{
				case RPLinkingCellType.DashboardSelector:
					return new RPSelectDashboardLinkCell(ContextId, SizingGuide, key);
				case RPLinkingCellType.DisplayName:
					return new RPDisplayLinkCell(ContextId, SizingGuide, key, _schema, _trigger);
				case RPLinkingCellType.Filter:
					return new RPLinkingFilterCell(ContextId, SizingGuide, key, _schema, _trigger);
				case RPLinkingCellType.URL:
					return new RPLinkURLCell(ContextId, SizingGuide, key, _schema, _trigger);
				case RPLinkingCellType.Target:
					return new RPLinkTargetCell(ContextId, key);
			}
			return null;
		}

		private static string GetKey(RPLinkingCellInfo info)
		{
			switch (info.DisplayType)
			{
				case RPLinkingCellType.DashboardSelector:
					return "dashboardSelector";
				case RPLinkingCellType.DisplayName:
					return "linkTitle";
				case RPLinkingCellType.Filter:
					return "filter";
				case RPLinkingCellType.URL:
					return "url";
				case RPLinkingCellType.Target:
					return "target";
			}
			// Any unlisted type falls back to the filter key.
			return "filter";
		}
	}
}

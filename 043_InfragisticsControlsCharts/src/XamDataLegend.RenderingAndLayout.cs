/*
 * Builds the data legend's rows from the series under the cursor, lays them out, and draws them.
 * GenerateContent runs only when a cursor position exists. It asks each series for its values at
 * that point, filters them by the include and exclude sets, and groups the kept values into
 * columns by their rank within each series. It then abbreviates and formats each column, adds the
 * header, series and summary rows, and calls CalculateLayout. CalculateLayout measures every row,
 * finds per-column maximum sizes, and gives each badge and text item its bounds. RenderContent
 * later walks the rows and places pooled View elements at those bounds.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Media;
using Infragistics.Controls.Charts.Util;
using Infragistics.Controls.Interactions;


namespace Infragistics.Controls.Charts
{
    public partial class XamDataLegend : Control, INotifyPropertyChanged, IDataLegend
    {
        /// <summary>
        /// Renders every row in order, then sets each View pool's Count to the number of elements
        /// handed out in this pass. skipFinish lets a caller leave out the final View.FinishRender
        /// call.
        /// </summary>
        private void RenderContent( DataLegendContent content, bool skipFinish )
        {
            // A new context per call makes the pool indices below restart for each render, so the
            // elements are reused from the front of each pool.
            var context = new DataLegendRenderContext();
            for ( var i = 0; i < content.Rows.Count; i++ )
            {
                DataLegendRowInfo originalRow = content.Rows[i];
                // The context is shared across rows, so each row draws the next free element of
                // each kind, continuing from where the previous row stopped.
                RenderRow(content, originalRow, context);
            }

            // The counts are applied only after all rows have run, because each row can add to any
            // of the five counters.
            View.LegendBadges.Count = context.LegendBadgeCount;
            View.TitleTextBlocks.Count = context.TitleTextCount;
            View.ValueTextBlocks.Count = context.ValueTextCount;
            View.UnitsTextBlocks.Count = context.UnitsTextCount;
            View.LabelTextBlocks.Count = context.LabelTextCount;

            if ( !skipFinish )
            {
                View.FinishRender(content);
            }
        }

        /// <summary>
        /// Draws one row: badge first, then the title, then the value, units and label of each
        /// cell. Each element is fetched from its View pool at the current counter, and the counter
        /// is then increased. Pool index order therefore follows this drawing order across all
        /// rows.
        /// </summary>
        private void RenderRow( DataLegendContent content, DataLegendRowInfo row, DataLegendRenderContext context )
        {
            if ( row.BadgeSize.Width > 0 )
            {
                // Badges are drawn only for rows that are neither header nor summary rows, have a
                // positive size, are marked visible, and only while the legend-wide
                // ActualBadgesVisible flag is set.
                if ( row.BadgeSize.Height > 0 && !row.IsHeaderRow && !row.IsSummaryRow && row.IsBadgeVisible && this.ActualBadgesVisible )
                {
                    ContentControl badge = View.LegendBadges[context.LegendBadgeCount];
                    context.LegendBadgeCount++;

                    RenderLegendBadge(badge, content, row, context);
                }
            }

            // The badge is handled before StartRenderRow, so it sits outside the
            // StartRenderRow/EndRenderRow bracket that encloses the row's text.
            View.StartRenderRow();

            // DetermineBounds always assigns TitleTextBounds, with width = text width + right
            // margin. A null title measured as 0×0 with a right margin of 4 gets width 4 but
            // height 0, so the height test below skips it.
            if ( !row.TitleTextBounds.IsEmpty )
            {
                if ( row.TitleTextBounds.Width > 0 )
                {
                    if ( row.TitleTextBounds.Height > 0 )
                    {
                        TextBlock txtBlock = View.TitleTextBlocks[context.TitleTextCount];
                        context.TitleTextCount++;
                        RenderText(txtBlock, row.TitleText, row.TitleTextColor,
                                   row.TitleTextStyle, row.TitleTextBounds);
                    }
                }
            }

            foreach ( DataLegendRowCell column in row.Columns )
            {
                if ( !column.ValueTextBounds.IsEmpty )
                {
                    // Values need only to be plotable. Units and labels below must also carry
                    // their Allowed flag, which matches the tests DetermineBounds used when it
                    // positioned them.
                    if ( column.ValueTextPlotable( ) )
                    {
                        {
                            TextBlock txtBlock = View.ValueTextBlocks[context.ValueTextCount];
                            context.ValueTextCount++;
                            RenderText(txtBlock, column.ValueText, column.ValueTextColor, 
                                       column.ValueTextStyle, column.ValueTextBounds);
                        }
                    }
                }

                if ( !column.UnitsTextBounds.IsEmpty )
                {
                    if ( column.UnitsTextPlotable( ) && column.UnitsTextAllowed )
                    {
                        {
                            TextBlock txtBlock = View.UnitsTextBlocks[context.UnitsTextCount];
                            context.UnitsTextCount++;
                            RenderText(txtBlock, column.UnitsText, column.UnitsTextColor, 
                                       column.UnitsTextStyle, column.UnitsTextBounds);
                        }
                    }
                }

                if ( !column.LabelTextBounds.IsEmpty )
                {
                    if ( column.LabelTextPlotable( ) && column.LabelTextAllowed )
                    {
                        {
                            TextBlock txtBlock = View.LabelTextBlocks[context.LabelTextCount];
                            context.LabelTextCount++;
                            RenderText(txtBlock, column.LabelText, column.LabelTextColor, 
                                       column.LabelTextStyle, column.LabelTextBounds );
                        }
                    }
                }
            }

            View.EndRenderRow();
        }

        /// <summary>
        /// Sets the text and moves the block to the top-left of the bounds computed by
        /// DetermineBounds. Only the position is taken from txtBounds; its size is not applied to
        /// the block.
        /// </summary>
        private void RenderText( TextBlock txtBlock, string text, Brush txtColor, FontInfo txtFont, Rect txtBounds )
        {
            txtBlock.Text = text;
            View.SetPosition( txtBlock, txtBounds.Left, txtBounds.Top );

			// ensure that the text block has the given font
			View.EnsureFont( txtBlock, txtFont );

			// ensure the fonts are measured
			View.EnsureMetrics( txtBlock, txtFont );

			// Foreground is set last, after the font and metrics have been applied.
			txtBlock.Foreground = txtColor;
		}


        /// <summary>
        /// Applies the row's badge template and data context, sizes the badge to BadgeSize, and
        /// places it at the top-left of the BadgeBounds that DetermineBounds centred vertically in
        /// the row.
        /// </summary>
        private void RenderLegendBadge( ContentControl badge, DataLegendContent context1, DataLegendRowInfo row,
                                        DataLegendRenderContext context2 )
        {
            badge.ContentTemplate = row.BadgeTemplate;
            badge.Content = row.BadgeContext;
            badge.Width = row.BadgeSize.Width;
            badge.Height = row.BadgeSize.Height;
            View.SetPosition( badge, row.BadgeBounds.Left, row.BadgeBounds.Top );
        }


		/// <summary>
		/// Guards the null case, because Dictionary.ContainsKey throws on a null key. A member
		/// without a path, label or symbol then simply fails to match instead of throwing.
		/// </summary>
		private bool ContainsNonNull<T>( Dictionary<string, T> dictionary, string key )
		{
			if (key == null)
			{
				return false;
			}
			return dictionary.ContainsKey( key );
		}

		/// <summary>
		/// Rebuilds _content and the per-column state from newSeries. Each kept value is filed
		/// under the index of the column it lands in and under the index of its series.
		/// Abbreviations and value texts are then computed per column, and the rows and the layout
		/// are built from that state.
		/// </summary>
		private void GenerateContent(List<IDataLegendSeries> newSeries)
        {
			// With no cursor position, the method returns before anything is cleared, so the
			// previous _content and column state stay in place.
			if (HasCursorPosition())
			{
				_content.Clear();
				_currentSeries = newSeries;
				_currentSeriesDetails.Clear();
				_currentSeriesMaxValueColumns = 0;
				_currentColumns.Clear();
			}
			else
			{
				return;
			}

			for (int i = 0; i < newSeries.Count; i++)
			{
				IDataLegendSeries dataLegendSeries = newSeries[i];
				// use the cursor position to get the series context with
				// the series information in it
				int seriesIndex = i;
				// The control-level cursor position is translated by each series into its own
				// world coordinates before that series is queried.
				double _actualCursorPositionX = dataLegendSeries.GetDataLegendResolvedWorldPositionX(this.ActualCursorPositionX);
				double _actualCursorPositionY = dataLegendSeries.GetDataLegendResolvedWorldPositionY(this.ActualCursorPositionY);

				DataLegendSeriesContext dataLegendSeriesContext = 
					dataLegendSeries.GetDataLegendSeriesContextAt(_actualCursorPositionX, _actualCursorPositionY) 
					as DataLegendSeriesContext;
				// A series that returns nothing, or an object that is not a
				// DataLegendSeriesContext, adds no details and no column entries. Its index then
				// simply never appears in any column's SeriesIndexes.
				if (dataLegendSeriesContext != null)
				{
					// create a new list of series to keep the good ones in
					List<DataLegendSeriesValueInfo> trimmedInfos = new List<DataLegendSeriesValueInfo>();

					// loop over the returned series that you need to include and 
					// see where the column belongs
					for (int k = 0; k < dataLegendSeriesContext.InternalSeriesDetails.Count; k++)
					{
						DataLegendSeriesValueInfo info = dataLegendSeriesContext.InternalSeriesDetails[k];
						// A member is kept if no include set exists, or if its path, label or
						// symbol, or the key "ALL", is in the include set. It is dropped if the
						// exclude set holds any of those keys. IsExcludeByDefault drops it only
						// when neither set exists. For example, an include set {"High"} with no
						// exclude set keeps path "High" and drops "Low". An explicit include set
						// also brings back members that are excluded by default.
						bool shouldInclude = this._seriesColumnsToInclude == null ||
                              this.ContainsNonNull( this._seriesColumnsToInclude, info.MemberPath ) ||
                              this.ContainsNonNull( this._seriesColumnsToInclude, info.MemberLabel ) ||
                              this.ContainsNonNull( this._seriesColumnsToInclude, info.MemberSymbol ) ||
                              this.ContainsNonNull( this._seriesColumnsToInclude, "ALL" );

						bool shouldBeExcludedBasedOnIncludes = this._seriesColumnsToExclude != null && (
							this.ContainsNonNull(this._seriesColumnsToExclude, info.MemberPath) ||
							this.ContainsNonNull(this._seriesColumnsToExclude, info.MemberLabel) ||
							this.ContainsNonNull(this._seriesColumnsToExclude, info.MemberSymbol) ||
							this.ContainsNonNull(this._seriesColumnsToExclude, "ALL"));

						bool shouldExcludeBasedOnIncludesOrExcludes = this._seriesColumnsToInclude == null && this._seriesColumnsToExclude == null && info.IsExcludeByDefault;

						if (shouldInclude && !shouldBeExcludedBasedOnIncludes && !shouldExcludeBasedOnIncludesOrExcludes)
						{
							// should be included, add it to the temp collection, and set the
							// index within that collection
							info.Index = trimmedInfos.Count;		// do before the next line
							trimmedInfos.Add(info);

							// and add the other relevant bits of information to the current column
							if (!this._currentColumns.ContainsKey(info.Index))
							{
								// A column is created the first time any series reaches that rank.
								// Because _currentColumns is cleared above, every pass starts with
								// new column objects.
								this._currentColumns.Add(info.Index, new DataLegendColumn());
							}

							this._currentColumns[info.Index].Index = info.Index;
							// Units, labels, values and details are stored per series index, so
							// one column holds one entry for each series that has a member at this
							// rank.
							this._currentColumns[info.Index].Units.Populate(seriesIndex, info.MemberUnit);
							this._currentColumns[info.Index].Labels.Populate(seriesIndex, info.MemberSymbol);
							this._currentColumns[info.Index].Values.Populate(seriesIndex, info.Value);
							this._currentColumns[info.Index].Series.Populate(seriesIndex, info);
							// SeriesIndexes records the order in which series contributed. The
							// abbreviation loop below uses that order to map its results back to
							// series.
							this._currentColumns[info.Index].SeriesIndexes.Add(seriesIndex);
						}
					}

					// take that collection and replace the old list with it
					dataLegendSeriesContext.InternalSeriesDetails = trimmedInfos;

					// add the series detail, which will either be some, or a blank
					// object, to the collection
					this._currentSeriesDetails.Add(dataLegendSeriesContext);
					// check the max number of values columns
					this._currentSeriesMaxValueColumns = Math.Max(
						this._currentSeriesMaxValueColumns, dataLegendSeriesContext.InternalSeriesDetails.Count);					
				}
			}

			// for each column, we need to calculate the abbreviations, which must be calculated for every
			// row, so that we can get a calculated metric on the size of all the cells. Therefore loop twice,
			// first to generate the abbreviations, then to populate the strings for the tooltips and text
			foreach (DataLegendColumn column in this._currentColumns.Values)
			{
				// ABBREVIATIONS
				column.ValueTexts.Clear();
				// Both per-series stores are cleared before they are refilled for this pass.
				column.Abbreviations.Clear();

				// run the abbreviations algorithm
				double[] values = column.Values.ToArray(column.SeriesIndexes);
				// The whole column is abbreviated in one call, using the legend-wide format
				// settings in Abbreviate.
				List<DataAbbreviation> abbreviations = this.Abbreviate(values);

				// save the abbreviations at the right place
				for (int i = 0; i < abbreviations.Count; i++)
				{
					DataAbbreviation abbrev = abbreviations[i];
					// Result i is stored under SeriesIndexes[i], so the abbreviation list is taken
					// to follow the same order as the array built from SeriesIndexes.
					int seriesIndex = column.SeriesIndexes[i];
					column.Abbreviations.Populate(seriesIndex, abbrev);

					DataLegendSeriesValueInfo info = column.Series[seriesIndex];
					// The formatted text is built from the abbreviation and the series' value
					// info, which carries the member's format settings.
					string finalString = ResolveValueFormat(abbrev, info);
					column.ValueTexts.Populate(seriesIndex, finalString);

					// now sort out the column abbreviation flag
					if (!string.IsNullOrEmpty(abbrev.Symbol))
					{
						// One series with a non-empty symbol is enough to mark the whole column.
						// ResolveUnit later uses this flag to give unit-less cells a placeholder.
						column.HasAbbreviation = true;
					}
				}
			}

			// Rows are added in a fixed order: the header, then one row per series in newSeries
			// order, then the summary row.
			this.AddHeaderContent(this._content, newSeries);

			for (int i = 0; i < newSeries.Count; i++)
			{
				    // The badge shape is synced before the series row is built, so the row sees
				    // the legend's current BadgeShape.
				    this.SyncLegendBadgeShape(newSeries[i], this.BadgeShape);
				    AddSeriesContent(this._content, newSeries[i], i);
			}
			AddSummaryContent(this._content, newSeries);
			// This must run after all rows exist and before CalculateLayout, because
			// DetermineBounds reads ActualBadgesVisible to reserve badge space.
			this.ActualBadgesVisible = this.ShouldRenderAllBadges( );
			this.CalculateLayout(this._content);
        }

        /// <summary>
        /// Returns true as soon as one series row has a visible badge whose shape is not Auto. If
        /// every series row uses Auto, the result is false, and no badge space is reserved or drawn
        /// in any row.
        /// </summary>
        private bool ShouldRenderAllBadges( )
        {
            bool result = false;
            for ( int i = 0; i < _content.Rows.Count; i++ )
            {
                DataLegendRowInfo row = _content.Rows[i];
                if ( row.IsSeriesRow
                     && row.IsBadgeVisible
                     && row.BadgeShape != Infragistics.Controls.Charts.LegendItemBadgeShape.Auto )
                {
                    result = true;
                    break;
                }
            }
            return result;
        }

        /// <summary>
        /// Lays out in three passes. First every row is measured. Then the widest and tallest size
        /// of each column index is found across all rows. Finally each row is positioned top to
        /// bottom. The content's size is the widest row's right edge and the last row's bottom
        /// edge.
        /// </summary>
        private void CalculateLayout(DataLegendContent content)
        {
            double calcWidth = 0;
            double calcHeight = 0;
            for (int j = 0; j < content.Rows.Count; j++)
            {
                DataLegendRowInfo row = content.Rows[j];
                // Measuring comes first because the per-column maxima below need the sizes of
                // every row.
                MeasureContent(row);
            }

            //  aggregate and find the max widths
            double maxTitleSpanRight = 0;
            Size maxTitleTextSize = new Size( 0, 0 );
            Size maxLegendBadgeSize = new Size( 0, 0 );
            // These are keyed by column index. A row with fewer columns adds nothing to the higher
            // indexes.
            var maxValueTextSizes = new Dictionary<int, Size>( );
            var maxUnitsTextSize = new Dictionary<int, Size>( );
            var maxLabelTextSize = new Dictionary<int, Size>( );

            foreach ( var row in content.Rows )
            {
                for ( int i = 0; i < row.Columns.Count; i++ )
                {
                    DataLegendRowCell column = row.Columns[i];

                    if ( !maxValueTextSizes.ContainsKey( i ) )
                    {
                        maxValueTextSizes.Add( i, new Size( 0, 0 ) );
                    }

                    // Each maximum includes the cell's own margins. A 30-wide value with margins 3
                    // and 3 counts as 36.
                    maxValueTextSizes[i] = MaxTextSize( maxValueTextSizes[i], column.ValueTextSize, column.ValueTextMargin );

                    if ( !maxUnitsTextSize.ContainsKey( i ) )
                    {
                        maxUnitsTextSize.Add( i, new Size( 0, 0 ) );
                    }

                    maxUnitsTextSize[i] = MaxTextSize( maxUnitsTextSize[i], column.UnitsTextSize, column.UnitsTextMargin );

                    if ( !maxLabelTextSize.ContainsKey( i ) )
                    {
                        maxLabelTextSize.Add( i, new Size( 0, 0 ) );
                    }

                    maxLabelTextSize[i] = MaxTextSize( maxLabelTextSize[i], column.LabelTextSize, column.LabelTextMargin );
                }
            }

            for ( int j = 0; j < content.Rows.Count; j++ )
            {
                DataLegendRowInfo row = content.Rows[j];
                maxLegendBadgeSize = MaxBadgeSize( maxLegendBadgeSize, row.BadgeSize, row.BadgeMargin );
                maxTitleTextSize = MaxTextSize( maxTitleTextSize, row.TitleTextSize, row.TitleTextMargin );

                for ( int i = 0; i < row.Columns.Count; i++ )
                {
                    // Every cell gets the column-wide maximum, which lets DetermineBounds align a
                    // given column across all rows.
                    row.Columns[i].ValueMaxSize = maxValueTextSizes[i];
                    row.Columns[i].UnitsMaxSize = maxUnitsTextSize[i];
                    row.Columns[i].LabelMaxSize = maxLabelTextSize[i];
                }

                // maxTitleSpanRight is the x position where the columns start in every row. A
                // series row with left margin 4, a badge 10 wide with margins 2 and 2, and a title
                // 50 wide with margins 3 and 3 gives 4 + 14 + 56 = 74. The badge span counts here
                // whatever ActualBadgesVisible is. Header rows do not affect this value.
                if ( row.IsSummaryRow )
                {
                    double titleSpan = row.TitleTextSize.Width
                                       + row.TitleTextMargin.Left
                                       + row.TitleTextMargin.Right;
                    maxTitleSpanRight = Math.Max( maxTitleSpanRight, titleSpan + row.RowMargin.Left );
                }
                else if ( row.IsSeriesRow )
                {
                    double titleSpan = row.TitleTextSize.Width
                                       + row.TitleTextMargin.Left
                                       + row.TitleTextMargin.Right;
                    double badgeSpan = row.BadgeSize.Width
                                       + row.BadgeMargin.Left
                                       + row.BadgeMargin.Right;
                    maxTitleSpanRight = Math.Max( maxTitleSpanRight,
                                  titleSpan + row.RowMargin.Left + badgeSpan );
                }
                // else (header) leave as is
            }

            double maxWidth = 0, overallHeight = 0;
            for ( int i = 0; i < content.Rows.Count; i++ )
            {
                DataLegendRowInfo row = content.Rows[i];
                // overallHeight is passed by ref as the row's top and comes back as that row's
                // bottom, so the rows stack downward. The returned Height holds the same value.
                Size bounds = this.DetermineBounds(ref overallHeight, row,
                                                   maxTitleSpanRight, maxTitleTextSize, maxLegendBadgeSize);
                overallHeight = bounds.Height;
                maxWidth = Math.Max( maxWidth, bounds.Width );
            }

            calcHeight = overallHeight;
            calcWidth = maxWidth;



            content.Width = calcWidth;
            content.Height = calcHeight;


        }


        /// <summary>
        /// Grows the running maximum separately on each axis by the badge size plus its margins.
        /// </summary>
        private Size MaxBadgeSize(Size maxSize, Size badgeSize, Thickness badgeMargin)
        {
            return new Size( Math.Max( maxSize.Width, badgeSize.Width + badgeMargin.Left + badgeMargin.Right ),
                            Math.Max( maxSize.Height, badgeSize.Height + badgeMargin.Top + badgeMargin.Bottom ) );
        }

        /// <summary>
        /// Grows the running maximum on each axis by the text size plus margins. Running (30,12),
        /// text (25,14) and margins of 2 and 1 on each side give (max(30,29), max(12,16)) =
        /// (30,16).
        /// </summary>
        private Size MaxTextSize(Size maxSize, Size txtSize, Thickness txtMargin)
        {
            return new Size( Math.Max( maxSize.Width, txtSize.Width + txtMargin.Left + txtMargin.Right ),
                             Math.Max( maxSize.Height, txtSize.Height + txtMargin.Top + txtMargin.Bottom ) );
        }

        /// <summary>
        /// Positions one row from left = 0 and the incoming top. Each item is centred vertically on
        /// the tallest item. Returns the row's right edge including its right margin and its bottom
        /// including its bottom margin. The bottom is also written back through top.
        /// </summary>
        private Size DetermineBounds( [SwiftMutableParameter] ref double top, DataLegendRowInfo row, 
                                      double maxTitleSpanRight, Size maxTitleTextSize, Size maxLegendBadgeSize )
        {
            // The tallest item counts badge, title and value heights, and units and label heights
            // only when allowed. Margins are not included, and value height counts even when the
            // value is not plotable.
            double maxHeightCell = 0;


            maxHeightCell = Math.Max(maxHeightCell, row.BadgeSize.Height);

            maxHeightCell = Math.Max(maxHeightCell, row.TitleTextSize.Height);
            foreach (DataLegendRowCell column in row.Columns)
            {
                maxHeightCell = Math.Max(maxHeightCell, column.ValueTextSize.Height);

                if (column.UnitsTextAllowed)
                {
                    maxHeightCell = Math.Max(maxHeightCell, column.UnitsTextSize.Height);
                }

                if (column.LabelTextAllowed)
                {
                    maxHeightCell = Math.Max(maxHeightCell, column.LabelTextSize.Height);
                }
            }
            // start
            double left = 0;
            left += row.RowMargin.Left;
            top += row.RowMargin.Top;

            // badge
            if ( !row.IsHeaderRow && !row.IsSummaryRow && this.ActualBadgesVisible )
            {
                left += row.BadgeMargin.Left;
                double titleTextVerticalDifference = 0;
                if ( maxHeightCell > row.BadgeSize.Height )
                {
                    // Centring example: with a tallest item of 20 and a badge 12 high, the badge
                    // is moved down by 4.
                    titleTextVerticalDifference = ( maxHeightCell - row.BadgeSize.Height ) / 2.0;
                }


                row.BadgeBounds = new Rect( left, top + titleTextVerticalDifference, row.BadgeSize.Width, row.BadgeSize.Height );
                left += row.BadgeBounds.Width + row.BadgeMargin.Right;
            }
            else
            {
                row.BadgeBounds = new Rect(0,0,0,0 );
            }

            // title
            left += row.TitleTextMargin.Left;
            double titleTextVerticalAlignDif = 0;
            if ( maxHeightCell > row.TitleTextSize.Height )
            {
                titleTextVerticalAlignDif = ( maxHeightCell - row.TitleTextSize.Height ) / 2.0;
            }
            row.TitleTextBounds = new Rect( left, top + titleTextVerticalAlignDif, row.TitleTextSize.Width + row.TitleTextMargin.Right, row.TitleTextSize.Height );
            // Columns start at the shared maxTitleSpanRight unless this row's title reaches
            // further right, so columns stay aligned except where a title overhangs.
            left = Math.Max( maxTitleSpanRight, row.TitleTextBounds.Right );

            // columns
            String log;
            foreach ( var column in row.Columns )
            {
                // The log string only collects positions for the Log call below. It does not
                // affect layout.
                log = " C=" + column.Index + " SR=" + left.ToString( "000" );

                // Within a cell the order is label, value, units. The label sits at its own left
                // margin, but left advances by the column's maximum label width, so the values
                // that follow stay aligned.
                if ( column.LabelTextPlotable( ) && column.LabelTextAllowed )
                {
                    if ( column.LabelMaxSize.Width > 0 )
                    {
                        double labelTextVerticalAlignDif = 0;
                        if ( maxHeightCell > column.LabelTextSize.Height )
                        {
                            labelTextVerticalAlignDif = ( maxHeightCell - column.LabelTextSize.Height ) / 2.0;
                        }

                        column.LabelTextBounds = new Rect( left + column.LabelTextMargin.Left, top + labelTextVerticalAlignDif,
                                                           column.LabelTextSize.Width, column.LabelTextSize.Height );

                        left += column.LabelMaxSize.Width;
                        log = log + " label L=" + column.LabelTextBounds.Left.ToString( "000" ) 
                                  + " R=" + column.LabelTextBounds.Right.ToString( "000" );
                    }
                }



                if ( column.ValueTextPlotable( ) )
                {
                    log = log + " v MW=" + column.ValueMaxSize.Width.ToString( "000" );
                    left += column.ValueTextMargin.Left;
                    // Right-aligns the value in its column. With a column maximum of 40, a value
                    // 20 wide and margins of 3 and 3: left rises by 3, then by 40 − 23 = 17, so
                    // the text spans +20 to +40. The widest value, 34 wide, also ends at +40.
                    // Adding width and right margin brings the net advance to 43.
                    left += column.ValueMaxSize.Width - ( column.ValueTextSize.Width + column.ValueTextMargin.Right );

                    double valueTextVerticalAlignDif = 0;
                    if ( maxHeightCell > column.ValueTextSize.Height )
                    {
                        valueTextVerticalAlignDif = ( maxHeightCell - column.ValueTextSize.Height ) / 2.0;
                    }
                    column.ValueTextBounds = new Rect( left, top + valueTextVerticalAlignDif,
                                                       column.ValueTextSize.Width, column.ValueTextSize.Height );

                    log = log + " v ML=" + column.ValueTextMargin.Left.ToString( "00" )
                             + " MR=" + column.ValueTextMargin.Right.ToString( "00" );
                    log = log + " v BL=" + column.ValueTextBounds.Left.ToString( "000" )
                             + " BR=" + column.ValueTextBounds.Right.ToString( "000" );
                    left += column.ValueTextBounds.Width;
                    left += column.ValueTextMargin.Right;
                }

                if ( column.UnitsTextPlotable( ) && column.UnitsTextAllowed )
                {
                    // Units are left-aligned at their own left margin, and left advances by the
                    // column's maximum units width whatever this cell's own width is.
                    if ( column.UnitsMaxSize.Width > 0 )
                    {
                        double unitsTextVerticalAlignDif = 0;
                        if ( maxHeightCell > column.UnitsTextSize.Height )
                        {
                            unitsTextVerticalAlignDif = ( maxHeightCell - column.UnitsTextSize.Height ) / 2.0;
                        }

                        column.UnitsTextBounds = new Rect( left + column.UnitsTextMargin.Left, top + unitsTextVerticalAlignDif,
                                                           column.UnitsTextSize.Width, column.UnitsTextSize.Height );

                        left += column.UnitsMaxSize.Width;
                        log = log + " unit L=" + column.UnitsTextBounds.Left.ToString( "000" ) 
                                  + " R=" + column.UnitsTextBounds.Right.ToString( "000" );
                    }
                }
                Log( "maxRight " + maxTitleSpanRight.ToString( "0" ) + log );

            }

            left += row.RowMargin.Right;

            // Row height is the tallest item plus the top and bottom row margins, with the top
            // margin added before placement.
            top += maxHeightCell;

            top += row.RowMargin.Bottom;

            return new Size(left, top);
        }

        /// <summary>
        /// Measures the content inside a row, setting the text size properties
        /// </summary>
        /// <param name="row">The row to measure</param>
        private void MeasureContent(DataLegendRowInfo row)
        {

            // Null text is treated as zero size without asking the View. Any other string,
            // including an empty one, is measured with its own style.
            row.TitleTextSize = row.TitleText == null ? new Size(0, 0)
                                                      :View.MeasureText(row.TitleText, row.TitleTextStyle);
            foreach (var column in row.Columns)
            {
                column.ValueTextSize = column.ValueText == null ? new Size( 0, 0 )
                                                                : View.MeasureText( column.ValueText,
                                                                                    column.ValueTextStyle );
                column.UnitsTextSize = column.UnitsText == null ? new Size( 0, 0 )
                                                                : View.MeasureText( column.UnitsText,
                                                                                    column.UnitsTextStyle );
                column.LabelTextSize = column.LabelText == null ? new Size( 0, 0 )
                                                                : View.MeasureText( column.LabelText,
                                                                                    column.LabelTextStyle );
            }
        }

        /// <summary>
        /// Returns null when units are turned off. Otherwise the unit is UnitsText when it is set,
        /// or else the given unit. When abbreviation is allowed, the abbreviation symbol is put in
        /// front, so symbol "K" and unit "m" give "Km". An empty result becomes " " when the column
        /// is abbreviated or has unit entries. It becomes null when abbreviation is not allowed.
        /// Otherwise it is returned as it is.
        /// </summary>
        private string ResolveUnit( int columnIndex, string unit, String abbreviationSymbol, bool formatAllowAbbreviation )
        {
            if ( this.UnitsDisplayMode == DataLegendUnitsMode.None )
            {
                return null;
            }


            string dataUnit = "";

            if (string.IsNullOrEmpty(this.UnitsText))
            {
                dataUnit = unit;
            }
            else
            {
                dataUnit = this.UnitsText;
            }
             if ( formatAllowAbbreviation )
            {
                if (string.IsNullOrEmpty(dataUnit))
                {
                    dataUnit = abbreviationSymbol;
                }
                else
                {
                    dataUnit = abbreviationSymbol + dataUnit;
                }
            }


            // columnIndex must already be a key of _currentColumns, since it is read without a
            // check.
            DataLegendIndexDictionary<string> checkUnits = this._currentColumns[columnIndex].Units;
            if (this._currentColumns[columnIndex].HasAbbreviation && String.IsNullOrEmpty(dataUnit))
			{
				// A single space keeps a units cell present, so this cell still lines up with the
				// others in its column.
				dataUnit = " ";
			}
            else if ( checkUnits.Count > 0 && String.IsNullOrEmpty( dataUnit ) )
			{
				dataUnit = " ";
			}
			else if ( !formatAllowAbbreviation && String.IsNullOrEmpty( dataUnit ) )
			{
				return null;
			}


			return dataUnit;
        }

        /// <summary>
        /// Returns null when labels are turned off. A label is shown only if the column has label
        /// entries and either some series has more than one value column or the mode is Always. In
        /// that case an empty label becomes the placeholder " ", and a non-empty label is returned
        /// only when allowedBySeries is true. A legend with only single-value series and a mode
        /// other than Always gets no labels.
        /// </summary>
        private string ResolveLabel( int columnIndex, string label, bool allowedBySeries )
        {

            if ( this.LabelDisplayMode == DataLegendLabelMode.None )
            {
                return null;
            }

            bool show = this._currentSeriesMaxValueColumns > 1;
            bool showOnOption = this.LabelDisplayMode == DataLegendLabelMode.Always;

            if ( this._currentColumns[columnIndex].Labels.Count > 0 && ( show || showOnOption ) )
            {
                if ( String.IsNullOrEmpty( label ) )
                {
                    return " ";
                }
                else if ( allowedBySeries )
                {
                    return label;
                }
            }

            return null;
        }



		/// <summary>
		/// Adds a summary row when summaries are enabled and at least two series are targeted. Each
		/// series' kept values are collected by rank into summary columns. For each rank a strategy
		/// computes a result, and that result is formatted with the same abbreviation, label and
		/// unit rules as the series rows.
		/// </summary>
		private void AddSummaryContent(DataLegendContent content, List<IDataLegendSeries> targetSeries )
        {
			if (this.SummaryType == DataLegendSummaryType.None )
			{
				return;
			}

			if (targetSeries == null || targetSeries.Count <= 1)
			{
				return;
			}

			// loop over all the series to find all the groups, results
			// get written into these buckets
			var summaryColumns = new Dictionary<int, DataLegendSummaryColumn>();
			int maxColumns = 0;

			// also find all the series groups
			var traversedGroups = new List<DataLegendSeriesGroup>();

			// start by traversing the components we'll need to summarize over
			foreach (var details in this._currentSeriesDetails)
			{
				// set this to be the max if it is indeed more than the current
				maxColumns = Math.Max(maxColumns, details.InternalSeriesDetails.Count);
				// The series groups are collected for the Auto check further down.
				if (!traversedGroups.Contains( details.SeriesGroup ) )
				{
					traversedGroups.Add( details.SeriesGroup );
				}

				// assume that InternalSeriesDetails is cleared out and now 
				// contains only columns that should be included 
				for (int j = 0; j < details.InternalSeriesDetails.Count; j++)
				{
					DataLegendSeriesValueInfo row = details.InternalSeriesDetails[j];
					if (!summaryColumns.ContainsKey(j))
					{
						summaryColumns.Add(j, new DataLegendSummaryColumn());
					}
					DataLegendSummaryColumn summaryColumn = summaryColumns[j];

					// The format flags are overwritten by each later series, so the last series at
					// a rank decides them.
					summaryColumn.FormatMinFractions = row.FormatMinFractions;
					summaryColumn.FormatMaxFractions = row.FormatMaxFractions;
					summaryColumn.FormatAllowCurrency = row.FormatAllowCurrency;
					summaryColumn.FormatAllowPercent = row.FormatAllowPercent;
					summaryColumn.FormatAllowDecimal = row.FormatAllowDecimal;
					summaryColumn.FormatAllowInteger = row.FormatAllowInteger;
					summaryColumn.FormatAllowAbbreviation = row.FormatAllowAbbreviation;
					summaryColumn.FormatWithSeriesColor = row.FormatWithSeriesColor;
					
					// using the data store, store the strings
					summaryColumn.AddValue(row.Value);
					// Values, labels and units are appended in series order, giving the arrays
					// that the calculation and the unit lookup read later.
					summaryColumn.AddLabel(row.MemberSymbol);
					summaryColumn.AddUnits(row.MemberUnit);

					// Unlike the format flags, prefixes, suffixes, member path and member label
					// keep the first non-empty value found.
					if (String.IsNullOrEmpty(summaryColumn.ValueNegativePrefix))
					{
						summaryColumn.ValueNegativePrefix = row.ValueNegativePrefix;
					}
					if (String.IsNullOrEmpty(summaryColumn.ValueNegativeSuffix))
					{
						summaryColumn.ValueNegativeSuffix = row.ValueNegativeSuffix;
					}
					if (String.IsNullOrEmpty(summaryColumn.ValuePositivePrefix))
					{
						summaryColumn.ValuePositivePrefix = row.ValuePositivePrefix;
					}
					if (String.IsNullOrEmpty(summaryColumn.ValuePositiveSuffix))
					{
						summaryColumn.ValuePositiveSuffix = row.ValuePositiveSuffix;
					}
					if (String.IsNullOrEmpty(summaryColumn.MemberPath))
					{
						summaryColumn.MemberPath = row.MemberPath;
					}
					if (String.IsNullOrEmpty(summaryColumn.MemberLabel))
					{
						summaryColumn.MemberLabel = row.MemberLabel;
					}
				}
			}
				
			// can this series be allowed to create a summary row?
			if (this.SummaryType == DataLegendSummaryType.Auto )
			{
				// if any are NOT marked as allowed then return
				for (int i = 0; i < targetSeries.Count; i++)
				{
					// In Auto mode, one series that does not support summarization stops the
					// summary row. Any other SummaryType skips these checks.
					if (!targetSeries[i].IsSummarizationSupported)
					{
						return;
					}
				}
				// Auto also requires that all details belong to the Primary group alone. A Primary
				// and a Secondary series give two groups and no summary, and no details at all
				// gives an empty list and no summary.
				if ( traversedGroups.Count > 1 || !traversedGroups.Contains(DataLegendSeriesGroup.Primary) )
				{
					return;
				}
			}

		    // The strategy supplies the calculation and a default title, which SummaryTitleText
		    // overrides.
		    IDataLegendSummaryCalculation calculationStrategy = this.ResolveSummaryCalculationStrategy( );

			// the data structures have been gathered, so let's do the calculations and populate the
			// "normal" data structures
			DataLegendRowInfo summaryRow = new DataLegendRowInfo(this.View, true, false, -1);
            summaryRow.TitleText = this.SummaryTitleText != null ? this.SummaryTitleText : calculationStrategy.Title;
			summaryRow.TitleTextColor = this.SummaryTitleTextColor != null ? this.SummaryTitleTextColor : summaryRow.TitleTextColor;
			summaryRow.TitleTextStyle = this.SummaryTitleTextStyle != null ? this.SummaryTitleTextStyle : summaryRow.TitleTextStyle;


			for (int i = 0; i < maxColumns; i++)
			{
			    // Each details entry adds keys 0 to Count−1, and maxColumns is the largest Count,
			    // so every index in this loop exists in summaryColumns.
			    DataLegendSummaryColumn sum = summaryColumns[i];

			    // get the result from the component
				DataLegendSummaryResult result = calculationStrategy.Calculate(sum.SeriesValues, sum.MemberPath);

				// tweak the result using the user delegate
				result = this.OnCalculateColumnSummary(result);

				// if the abbreviation mode is auto, we need to determine the correct abbreviation mode
				// for the whole of the summary
				DataAbbreviationMode abbrevMode = this.ValueFormatAbbreviation;
				// In the Auto, Autodetect and Array modes the summary takes its mode from the
				// column's valid abbreviations, with the last valid one enumerated winning. The
				// precision is the highest PrecisionMax among them, or −1 if none is valid.
				bool autoAbbreviationForSummary = abbrevMode == DataAbbreviationMode.Auto 
                                                  || abbrevMode == DataAbbreviationMode.Autodetect
                                                  || abbrevMode == DataAbbreviationMode.Array;
				int precisionMaxForSummary = -1;
				foreach (DataAbbreviation abbreviation in this._currentColumns[i].Abbreviations.Values)
				{
					if (abbreviation.IsValid() )
					{
						precisionMaxForSummary = Math.Max( precisionMaxForSummary, abbreviation.PrecisionMax );
                        if (autoAbbreviationForSummary)
						{
							abbrevMode = abbreviation.Mode;
						}
					}
				}

				// this now accounts for min/max settings
				int fmin = ( this.ValueFormatMinFractions >= 0 ) ? this.ValueFormatMinFractions : precisionMaxForSummary;
                int fmax = ( this.ValueFormatMaxFractions >= 0 ) ? this.ValueFormatMaxFractions : precisionMaxForSummary;
                
				// The summary's own PrecisionMin and PrecisionMax are then replaced by fmin and
				// fmax, even when these are −1.
				DataAbbreviation dataValue = this.GetAbbreviatedData( result.Value, abbrevMode, fmin, fmax );
				dataValue.PrecisionMin = fmin;
				dataValue.PrecisionMax = fmax;
				string labelText = this.ResolveValueFormat(dataValue, sum);
                

				// now create the cell info
				DataLegendRowCell cell = new DataLegendRowCell(this.View, true, false, -1);
				cell.Index = summaryRow.Columns.Count;

				//more complicated than the Value/Unit. Both this and column banks can have a label
				cell.LabelText = this.ResolveLabel(cell.Index, " ", sum.AllowLabels);
				if (!String.IsNullOrEmpty(this.SummaryLabelText))
				{
					cell.LabelText = this.SummaryLabelText;
				}
				if (result.Label != null)
				{
					cell.LabelText = result.Label;
				}


				cell.LabelTextAllowed = !String.IsNullOrEmpty(cell.LabelText);
				cell.LabelTextColor = this.SummaryLabelTextColor != null ? this.SummaryLabelTextColor
																		 : cell.LabelTextColor;
				cell.LabelTextStyle = this.SummaryLabelTextStyle != null ? this.SummaryLabelTextStyle
																		 : cell.LabelTextStyle;
                // value
				cell.ValueText = labelText;
				cell.ValueTextStyle = this.SummaryValueTextStyle != null ? this.SummaryValueTextStyle : cell.ValueTextStyle;
                cell.ValueTextColor = this.ResolveColor( this.SummaryValueTextColor, cell.ValueTextColor, null );
				cell.ValueOriginal = result.Value;
                cell.ValueAbbreviation = dataValue.Mode;
				cell.ValueMemberPath = sum.MemberPath;
				cell.ValueMemberLabel = sum.MemberLabel;

				// unit
				string unit = sum.SeriesUnits.Length >= 1 ? sum.SeriesUnits[0] : " ";
				
				// now use the same logic as with the normal data structures
				cell.UnitsText = this.ResolveUnit(cell.Index, unit, dataValue.Symbol, sum.FormatAllowAbbreviation );
				if (result.Units != null)
				{
					cell.UnitsText = result.Units;
				}

				cell.UnitsTextAllowed = !String.IsNullOrEmpty(cell.UnitsText);
				cell.UnitsTextColor = this.SummaryUnitsTextColor != null ? this.SummaryUnitsTextColor : cell.UnitsTextColor;
				cell.UnitsTextStyle = this.SummaryUnitsTextStyle != null ? this.SummaryUnitsTextStyle : cell.UnitsTextStyle;

				// skip the bucket management that normal content uses, just add it here
				summaryRow.Columns.Add(cell);
			}

			// Styling is applied before the visibility check. Highlight and margins are set only
			// on a row that will actually be added.
			this.StyleSummaryRowFrom( summaryRow );
			// add the data, as if we were a normal row
			if (summaryRow.IsRowVisible )
			{
				this.ApplyRowHighlight(summaryRow );
				this.PopulateRowMargins( summaryRow );
				content.AddRow(summaryRow);
			}
		}

		/// <summary>
		/// Gets an object representing an abbreviated version of the given data.
		/// </summary>
		/// <param name="number">The number to abbreviate.</param>
		/// <param name="mode">The abbreviating formatter</param>
		/// <param name="minDigits">The minimum amount of digits to use when abbreviation.</param>
		/// <param name="maxDigits">The maximum amount of digits to use when abbreviation.</param>
		/// <returns>Returns an object containing abbreviated data</returns>
        private DataAbbreviation GetAbbreviatedData([SwiftMutableParameter] double number, [SwiftMutableParameter] DataAbbreviationMode mode, [SwiftMutableParameter] int minDigits, [SwiftMutableParameter] int maxDigits)
        {
            // Auto and Array are replaced by ValueFormatAbbreviation, while other modes, including
            // Autodetect, pass through. Negative digit counts fall back to the legend's fraction
            // settings.
            if ( mode == DataAbbreviationMode.Auto || mode == DataAbbreviationMode.Array )
            {
                mode = this.ValueFormatAbbreviation;
            }
			if ( maxDigits < 0 )
			{
				maxDigits = this.ValueFormatMaxFractions;
			}
			if (minDigits < 0)
			{
				minDigits = this.ValueFormatMinFractions;
			}
			return DataAbbreviator.Abbreviate( number, mode, minDigits, maxDigits );
		}

		/// <summary>
		/// Gets an abbreviation for the given parameters
		/// </summary>
		/// <param name="number"></param>
		/// <param name="mode"></param>
		/// <param name="minDigits"></param>
		/// <param name="maxDigits"></param>
		[SwiftSuppressWidgetMember]
		public double GetAbbreviatedNumber( double number, DataAbbreviationMode mode, int minDigits, int maxDigits )
		{
			// Returns only the numeric part of the abbreviation.
			DataAbbreviation data = this.GetAbbreviatedData(number, mode, minDigits, maxDigits);
			return data.Number;
		}
		/// <summary>
		/// Gets an abbreviation string for the given parameters
		/// </summary>
		/// <param name="number"></param>
		/// <param name="mode"></param>
		/// <param name="minDigits"></param>
		/// <param name="maxDigits"></param>
		[SwiftSuppressWidgetMember]
		public string GetAbbreviatedSymbol( double number, DataAbbreviationMode mode, int minDigits, int maxDigits )
		{
			// Returns only the symbol of the abbreviation.
			DataAbbreviation abbr = this.GetAbbreviatedData( number, mode, minDigits, maxDigits );
			return abbr.Symbol;
		}

		/// <summary>
		/// Returns an abbreviation string for the given parameters, useful for printing text
		/// </summary>
		/// <param name="number"></param>
		/// <param name="mode"></param>
		/// <param name="minDigits"></param>
		/// <param name="maxDigits"></param>
		[SwiftSuppressWidgetMember]
		public string GetAbbreviatedString( double number, DataAbbreviationMode mode, int minDigits, int maxDigits )
		{
			DataAbbreviation abbr = this.GetAbbreviatedData( number, mode, minDigits, maxDigits );
			
			
			// Joins the formatted number and its symbol with no separator.
			return abbr.Text + abbr.Symbol;
		}

		/// <summary>
		/// Abbreviates a whole column at once with the legend's fraction and abbreviation settings.
		/// GenerateContent maps each result back to a series through SeriesIndexes.
		/// </summary>
		private List<DataAbbreviation> Abbreviate( double[] columnValues )
        {
	       
			int minDigits = this.ValueFormatMinFractions;
			int maxDigits = this.ValueFormatMaxFractions;
			DataAbbreviationMode type = this.ValueFormatAbbreviation;
			return DataAbbreviator.AbbreviateMultiple( columnValues, type, minDigits, maxDigits );
		}
    }
}

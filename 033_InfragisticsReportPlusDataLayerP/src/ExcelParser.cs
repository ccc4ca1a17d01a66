/*
 * Reads Excel workbooks for the data layer, either handing each request to XlsxExcelParser or
 * doing the work itself with a workbook loaded through InMemoryCache. Requests go to
 * XlsxExcelParser when its feature setting is enabled, which it is by default, and the resource is
 * not an xls file. LoadData runs on the context's task executor. It picks a worksheet and a cell
 * range, infers column types, and writes converted cell values row by row into the loader. The
 * sheet-name, range and named-range queries run on the calling thread and pass their lists to the
 * handler. Code that reads a worksheet's cells locks on that worksheet.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine;

namespace Infragistics.ReportPlus.DataLayer.Providers.Excel {
	/// <summary>
	/// Routes each request either to the XlsxExcelParser instance or to the fallback logic in this
	/// class.
	/// </summary>
	internal class ExcelParser {
		/// <summary>
		/// Static cache that ClearCache empties; workbooks themselves are loaded through
		/// InMemoryCache.GetOrCreate, not through this field.
		/// </summary>
		internal static readonly InMemoryCacheStorage cache = 
			new InMemoryCacheStorage("Excel Parser");
		internal static readonly ILogger logger = LoggerFactory.Instance.GetLogger( "ExcelParser" );
		
		/// <summary>
		/// Created once per ExcelParser instance and used for every request that
		/// ShouldUseXlsxExcelParser routes to it.
		/// </summary>
		private readonly XlsxExcelParser xlsxExcelParser;
		
		public ExcelParser()
		{
			xlsxExcelParser = new XlsxExcelParser();
		}

		/// <summary>
		/// Returns true only when the feature flag is on (it defaults to true if absent) and
		/// ExcelMetadataProvider does not report the resource as xls.
		/// </summary>
		private bool ShouldUseXlsxExcelParser( IDataLayerContext context, ResourceInfo resourceInfo )
		{
			return context.Settings.GetFeatureSettings( XlsxExcelParser.FeatureSettingsKey )
							.GetBoolProperty( XlsxExcelParser.EnabledPropertyKey, true ) && 
							!ExcelMetadataProvider.IsXls( resourceInfo );
		}

		#region Public methods
		/// <summary>
		/// Returns at once with a TaskHandle; the parsing, row loading and the final handler or
		/// errorHandler call all happen inside the block passed to the task executor.
		/// </summary>
		internal TaskHandle LoadData( IDataLayerContext context, ProviderDataRequest request, string resourceCacheKey, ResourceInfo resourceInfo, NativeStreamableResource streamableResource, IDataLoader loader, DataLayerSuccessBlock handler, DataLayerErrorBlock errorHandler )
		{
			if( ShouldUseXlsxExcelParser( context, resourceInfo ) )
			{
				return xlsxExcelParser.LoadData( context, request, resourceCacheKey, resourceInfo, streamableResource, loader, handler, errorHandler );
			}

			// Captured by both the background block and the returned TaskHandle, so cancelling the
			// handle stops the row loop before its next row.
			var cancelled = false;

			context.TaskExecutor.ExecuteAsync( new DataLayerAsyncBlock( () =>
			{
				try
				{
                    var worksheet = GetWorkSheet( request, resourceCacheKey, request.CacheSettings.NotOlderThan, streamableResource.Stream, errorHandler );
					// GetWorkSheet has already reported the error through errorHandler, so this
					// path only returns; the finally block still releases the stream.
					if( worksheet == null )
					{
						return;
					}

					var start = NativeDataLayerUtility.GetCurrentTime();

					var sourceData = GetSourceData( request, worksheet );
					// Type inference runs over the same source data the loop reads, so columns[i]
					// lines up with column i of sourceData.
					var columns = new RawDataAnalyzer().InferTypes( sourceData, 50, null );

					var row = loader.Prepare( columns, context, errorHandler );
					// A null row means the loader refused to prepare, so the block stops without
					// calling Finished or the success handler.
					if( row == null )
					{
						cancelled = true;
						return;
					}

					var fieldCount = columns.Count;

					// Types and date formats are copied into arrays once so the per-cell loop does
					// not go back to the column list.
					var columnTypes = new DashboardDataType[ fieldCount ];
					var dateFormats = new string[ fieldCount ];

					for( var i = 0; i < fieldCount; ++i )
					{
						columnTypes[ i ] = columns[ i ].Type;
						dateFormats[ i ] = columns[ i ].DateFormat;
					}

					// A null MaxRows reads every row, otherwise the smaller value wins; for
					// example MaxRows 10 on a 250-row source gives 10.
					var numberOfRows = NativeDataLayerUtility.IsNullInt( request.MaxRows )
											? sourceData.GetRowCount()
											: Math.Min( NativeDataLayerUtility.UnwrapInt( request.MaxRows ), sourceData.GetRowCount() );

					for( var r = 0; r < numberOfRows && !cancelled; r++ )
					{
						for( var i = 0; i < fieldCount; ++i )
						{
							var val = sourceData.GetDataAt( r, i );
							// An empty cell becomes null whatever the column type, before any
							// conversion is tried.
							if( val == null )
							{
								row.SetNullValue( i );
								continue;
							}

							switch( columnTypes[ i ] )
							{
								case DashboardDataType.Number:
							
									var number = TypeHelperObject.ConvertTo( val, DashboardDataType.Number );
									// A value that cannot be converted to a number is stored as
									// null instead of failing the whole load.
									if( number == null )
									{
										row.SetNullValue( i );
										continue;
									}

									row.SetNumericValue( i, (double) number );
									continue;

								case DashboardDataType.Date:
								case DashboardDataType.DateTime:
								case DashboardDataType.Time:

									var dateFormat = dateFormats[ i ];
									
									// String cells in a column with an inferred date format are
									// parsed exactly with that format under the invariant culture
									// and treated as UTC; anything that does not match falls
									// through to the general conversion below.
									if( dateFormat != null && val is string && DateTime.TryParseExact( (string) val, dateFormat, 
																	CultureInfo.InvariantCulture, 
																	DateTimeStyles.AdjustToUniversal | DateTimeStyles.AssumeUniversal, out var date ) )
									{
										row.SetDateValue( i, (DateTime) TypeHelperObject.ConvertTo( date, columnTypes[ i ] ) );
										continue;
									}

									var dateTime = TypeHelperObject.ConvertTo( val, columnTypes[ i ] );
									if( dateTime == null )
									{
										row.SetNullValue( i );
										continue;
									}

									row.SetDateValue( i, (DateTime) dateTime );
									continue;

								default:

									// All other column types are written as their string
									// conversion, or null when conversion yields nothing.
									var result = TypeHelperObject.ConvertTo( val, DashboardDataType.String );
									if( result == null )
									{
										row.SetNullValue( i );
									}
									else
									{
										row.SetStringValue( i, result.ToString() );
									}

									continue;
							}
						}

						// When the loader rejects a row the block returns without calling Finished
						// or the success handler.
						if( !loader.AppendRow( errorHandler ) )
						{
							return;
						}
					}

					// The success handler runs only if the loader reports it finished and no
					// cancellation was requested during the loop.
					var finished = loader.Finished( false, errorHandler );
				
					if( !cancelled && finished )
					{
						logger.Debug( "Parsed Excel {} in {} ms.", resourceCacheKey, NativeDataLayerUtility.GetElapsedMilliseconds( start ) );
						handler();
					}
				}
				catch( Exception e )
				{
					// Any exception from loading or converting is turned into a ReportPlusError
					// for the caller's error handler.
					errorHandler( ReportPlusError.CreateError( e ) );
				}
				finally
                {
                    // Runs on every path, including the early returns above, so the streamable
                    // resource is always finished once the block ends.
                    streamableResource.Finish();
                }
			} ), errorHandler );

			// The handle's block only sets the captured flag; the background work checks it
			// between rows.
			return new TaskHandle( new DataLayerAsyncBlock( () => { cancelled = true; } ) );
		}

		/// <summary>
		/// In the fallback path the work runs on the calling thread and the returned handle has no
		/// cancel action.
		/// </summary>
		internal TaskHandle GetRangesInSheet( IDataLayerContext context, ResourceInfo resourceInfo, string resourceCacheKey, DateTime? createdAfter, Stream stream, string sheetName, DataLayerListSuccessBlock handler, DataLayerErrorBlock errorHandler )
		{
			if( ShouldUseXlsxExcelParser( context, resourceInfo ) )
			{
				return xlsxExcelParser.GetRangesInSheet( context, resourceInfo, resourceCacheKey, createdAfter, stream, sheetName, handler, errorHandler );
			}

			try
			{
				var ranges = GetRangesInSheet( resourceCacheKey, createdAfter, stream, sheetName );
				handler( new CPList( ranges ) );
			}
			catch( Exception e )
			{
				// Any failure, including workbook loading, reaches the caller as a generic parsing
				// error that carries the exception message.
				errorHandler( new ReportPlusError( "Excel file parsing failed.", e.Message ) );
			}

			return new TaskHandle();
		}

		internal TaskHandle GetSheetNames( IDataLayerContext context, ResourceInfo resourceInfo, string resourceCacheKey, DateTime? createdAfter, Stream stream, DataLayerListSuccessBlock handler, DataLayerErrorBlock errorHandler )
		{
			if( ShouldUseXlsxExcelParser( context, resourceInfo ) )
			{
				return xlsxExcelParser.GetSheetNames( context, resourceInfo, resourceCacheKey, createdAfter, stream, handler, errorHandler );
			}

			try
			{
				var sheetNames = GetSheetNames( resourceCacheKey, createdAfter, stream );
				handler( new CPList( sheetNames ) );
			}
			catch( Exception e )
			{
				// Chooses between a fixed message and one that includes the exception text,
				// depending on whether the exception carries any text.
				var msg = string.IsNullOrEmpty( e.Message )
										? "Unable to load Excel file, no more information available."
										: "Unable to load Excel file, internal error message: " + e.Message;
				errorHandler( new ReportPlusError( msg ) );
			}

			return new TaskHandle();
		}

		/// <summary>
		/// In the fallback path there is no try/catch, so exceptions from loading the workbook
		/// reach the caller directly.
		/// </summary>
		internal TaskHandle GetNamedRanges( IDataLayerContext context, ResourceInfo resourceInfo, string resourceCacheKey, DateTime? createdAfter, Stream stream, string sheetName, DataLayerListSuccessBlock handler, DataLayerErrorBlock errorHandler )
		{
			if( ShouldUseXlsxExcelParser( context, resourceInfo ) )
			{
				return xlsxExcelParser.GetNamedRanges( context, resourceInfo, resourceCacheKey, createdAfter, stream, sheetName, handler, errorHandler);
			}

			var namedRanges = GetNamedRanges( resourceCacheKey, createdAfter, stream );

			// filter out the named ranges only on this sheet
			var namedRangesOfSheet = new List<ExcelRangeWithName>();
			
			foreach( var namedRange in namedRanges )
			{
				// The sheet name is resolved separately for each named reference, and each lookup
				// goes through LoadWorkbook with the same key and stream.
				var namedRangeSheetName = GetSheetNameForNamedRange( resourceCacheKey, createdAfter, stream, namedRange.Name );

				// A name that resolves to no worksheet yields null and is therefore left out.
				if( namedRangeSheetName == sheetName )
				{
					namedRangesOfSheet.Add( namedRange );
				}
			}

			handler( new CPList( namedRangesOfSheet ) );

			return new TaskHandle();
		}
		#endregion

		#region Cache
		/// <summary>
		/// Clears both this class's static cache and the XlsxExcelParser cache, passing empty
		/// callbacks for success and error.
		/// </summary>
		internal static void ClearCache()
		{
			cache.ClearCache( ()=>{}, e=>{} );
			XlsxExcelParser.ClearCache();
		}
		#endregion Cache

		private Workbook LoadWorkbook( Stream stream, string resourceCacheKey, DateTime? createdAfter )
		{
			// The factory reads the stream only when InMemoryCache has no usable entry for
			// resourceCacheKey under the createdAfter limit.
			Func<Workbook> createFunc = () =>
			{
				var start = NativeDataLayerUtility.GetCurrentTime();

				// AutoResumeCalculations is turned off in the load options.
				var workbook = Workbook.Load( stream,
					new WorkbookLoadOptions
					{
						AutoResumeCalculations = false
					} );

				logger.Debug( "Loaded Excel Workbook in {} ms, key: {}", NativeDataLayerUtility.GetElapsedMilliseconds( start ), resourceCacheKey );

				return workbook;
			};

			var workbook = InMemoryCache.GetOrCreate<Workbook>( resourceCacheKey, createdAfter, createFunc );
			return workbook;
		}

		/// <summary>
		/// Looks first at the single ReferencedRegion and otherwise at the first of
		/// ReferencedRegions; returns null when the name is not found or neither resolves to a
		/// worksheet.
		/// </summary>
		private string GetSheetNameForNamedRange( string resourceCacheKey, DateTime? createdAfter, Stream stream, string namedRange )
		{
			var workbook = LoadWorkbook( stream, resourceCacheKey, createdAfter );
			var range = workbook?.NamedReferences?.FirstOrDefault( r => r.Name == namedRange );
			if( range?.ReferencedRegion?.Worksheet != null )
				{
				return range.ReferencedRegion.Worksheet.Name;
				}

			var worksheet = range?.ReferencedRegions?.FirstOrDefault()?.Worksheet;
			if( worksheet != null )
			{
				return range.ReferencedRegions.First().Worksheet.Name;
			}

			return null;
		}

		private Worksheet GetWorkSheet( ProviderDataRequest request, string resourceCacheKey, DateTime? createdAfter, Stream stream, DataLayerErrorBlock errorHandler )
		{
			var workbook = LoadWorkbook( stream, resourceCacheKey, createdAfter );

			// The sheet comes from the SheetName parameter, which falls back to the Sheet
			// property.
			var sheet = request.DataSourceItem.GetParameter( ExcelDataSourceItemParameters.SheetName, request.DataSourceItem.GetProperty( ExcelDataSourceItemProperties.Sheet, string.Empty ) );
            var namedRange = request.DataSourceItem.GetProperty( ExcelDataSourceItemProperties.NamedRange, string.Empty );

			{
				// A matching named reference takes precedence over the sheet name, using the same
				// single-region-then-first-region order as GetSheetNameForNamedRange.
				var range = workbook?.NamedReferences?.FirstOrDefault( r => r.Name == namedRange );
				if( range?.ReferencedRegion?.Worksheet != null )
				{
					return range.ReferencedRegion.Worksheet;
				}

				var worksheet = range?.ReferencedRegions?.FirstOrDefault()?.Worksheet;
				if( worksheet != null )
				{
					return range.ReferencedRegions.First().Worksheet;
				}
			}

			// With no sheet name the first worksheet is used; if there is none, the error is
			// reported and null is returned to the caller.
			if( string.IsNullOrEmpty( sheet ) )
			{
				var singleSheet = workbook?.Worksheets.FirstOrDefault();
				if( singleSheet == null )
				{
					errorHandler( new ReportPlusError( "Empty workbook" ) );
				}

				return singleSheet;
			}

			var result = workbook?.Worksheets.FirstOrDefault( ws => ws.Name == sheet );

			// An unknown sheet name is reported through errorHandler and null is returned, which
			// ends LoadData without output.
			if( result == null )
			{
				errorHandler( new ReportPlusError( "Worksheet not found: " + sheet ) );
			}

			return result;
		}

		private ExcelSourceData GetSourceData( ProviderDataRequest request, Worksheet worksheet )
		{
			var headerInFirstRow = request.DataSourceItem.GetParameter( ExcelDataSourceItemParameters.TitlesInFirstRow, true );
			var biRange = request.DataSourceItem.GetParameter( ExcelDataSourceItemParameters.BiRange, string.Empty );
			var namedRange = request.DataSourceItem.GetProperty( ExcelDataSourceItemProperties.NamedRange, string.Empty );

			ExcelRange workingRange = null;
			// A typed Range property is preferred; if the property is present in another form, it
			// is rebuilt from a dictionary below.
			var range = request.DataSourceItem.GetProperty<ExcelRange>( ExcelDataSourceItemProperties.Range, null );
			if( range != null )
			{
				workingRange = range.Swap();
			}
			else if( request.DataSourceItem.Properties.ContainsKey( ExcelDataSourceItemProperties.Range ) )
			{
				// the range may have been stored as a plain dictionary, so restore it here
				var value = request.DataSourceItem.Properties.GetObjectValue( ExcelDataSourceItemProperties.Range );
				if( value is Dictionary<string, object> dict )
				{
					// The dictionary is converted only if it has a LocationX key; otherwise
					// workingRange stays null and later fallbacks decide.
					if( dict.ContainsKey( "LocationX" ) )
					{
						workingRange = new ExcelRange( dict ).Swap();
					}
				}
			}

			// Locks on the same worksheet object that GetRangesInSheet locks on, so the two never
			// read one worksheet's cells at once.
			lock( worksheet )
			{
				return new ExcelSourceData( worksheet, headerInFirstRow,
					GetBiRange( worksheet, biRange )				// get the range from BI section (when applicable)
						?? GetNamedRange( worksheet, namedRange )   // get the range from a named range (when applicable)
						?? workingRange                             // otherwise, use the user-selected range (when user selects a range from the editor)
						?? GetSuggestedRange( worksheet ) );        // otherwise, use suggested range (2nd request)
			}
		}

		/// <summary>
		/// Returns null only when no name is given; an unresolved name gives a zero-size range at
		/// the origin, which stops the fallback chain in GetSourceData.
		/// </summary>
		private ExcelRange GetNamedRange( Worksheet worksheet, string namedRange )
		{
			if( string.IsNullOrEmpty( namedRange ) )
			{
				return null;
			}

			var region = worksheet.GetRegion( namedRange );
			if( region != null )
			{
				return CreateExcelRange( region );
			}

			return CreateExcelRange( 0, 0, 0, 0 );
		}

		/// <summary>
		/// Like GetNamedRange, any non-empty biRange gives a non-null result, so it always takes
		/// precedence over the later fallbacks.
		/// </summary>
		private ExcelRange GetBiRange( Worksheet worksheet, string biRange )
		{
			if( string.IsNullOrEmpty( biRange ) )
			{
				return null;
			}

			var rowIndex = 0;
			var colIndex = 0;
			var rowCount = 0;
			var colCount = 0;
			var region = worksheet.GetRegion( biRange );

			if( region != null )
			{
				// Shrinks the region to the bounding box of its non-empty cells; for example,
				// non-empty cells in rows 2 to 5 and columns 1 to 3 give row 2, column 1, 4 rows
				// and 3 columns.
				var nonEmptyCells = region.Where( c => !ExcelSourceData.IsEmptyCell( c ) );
                if( nonEmptyCells.Any() )
				{
                    rowIndex = nonEmptyCells.Min(c => c.RowIndex);
                    colIndex = nonEmptyCells.Min(c => c.ColumnIndex);
                    rowCount = nonEmptyCells.Max(c => c.RowIndex) - rowIndex + 1;
                    colCount = nonEmptyCells.Max(c => c.ColumnIndex) - colIndex + 1;
                }
			}

			return CreateExcelRange( rowIndex, colIndex, rowCount, colCount );
		}

		private ExcelRange GetSuggestedRange( Worksheet worksheet )
		{
			// Passes 100 to the analyzer along with a fresh ExcelSourceData over the whole
			// worksheet.
			return CreateExcelRange( new RawDataAnalyzer().GetSuggestedRange( new ExcelSourceData( worksheet ), 100 ) );
		}

		/// <summary>
		/// Note that the parameters are ordered row first (Y) and column second (X).
		/// </summary>
		internal ExcelRange CreateExcelRange( int locationY, int locationX, int lengthY, int lengthX )
		{
			return new ExcelRange
			{
				LocationY = locationY,
				LocationX = locationX,
				LengthY = lengthY,
				LengthX = lengthX,
			};
		}

		public ExcelRange CreateExcelRange( CellsRange cellsRange )
		{
			return new ExcelRange
			{
				LocationY = cellsRange.GetTopLeft().GetY(),
				LocationX = cellsRange.GetTopLeft().GetX(),
				LengthY = cellsRange.GetHeight(),
				LengthX = cellsRange.GetWidth()
			};
		}

		/// <summary>
		/// Region bounds are inclusive, so FirstRow 3 and LastRow 7 give LengthY 5.
		/// </summary>
		internal ExcelRange CreateExcelRange( WorksheetRegion region )
		{
			return new ExcelRange
			{
				LocationY = region.FirstRow,
				LocationX = region.FirstColumn,
                LengthY = region.LastRow - region.FirstRow + 1,
                LengthX = region.LastColumn - region.FirstColumn + 1,
			};
		}

		private IList<ExcelRange> GetRangesInSheet( string resourceCacheKey, DateTime? createdAfter, Stream stream, string sheetName )
		{
			var workbook = LoadWorkbook( stream, resourceCacheKey, createdAfter );

			// Filter out worksheets that do not have a matching name
			var worksheet = workbook?.Worksheets
										?.FirstOrDefault( s => s.Name == sheetName );

			// A missing sheet yields an empty list instead of an error.
			if( worksheet == null )
			{
				return new List<ExcelRange>();
			}

			lock( worksheet )
			{
				var sourceData = new ExcelSourceData( worksheet );
				var ranges = new RawDataAnalyzer().GetDataRanges( sourceData )
						?.Cast<CellsRange>()
						.Select( r => CreateExcelRange( r ).Swap() )
						.ToList();

				// A null result from the analyzer is also turned into an empty list.
				return ranges ?? new List<ExcelRange>();
			}
		}

		private IList<string> GetSheetNames( string resourceCacheKey, DateTime? createdAfter, Stream stream )
		{
			var workbook = LoadWorkbook( stream, resourceCacheKey, createdAfter );

			if( workbook == null )
			{
				return new List<string>();
			}

			return workbook.Worksheets.Select( w => w.Name ).ToList();
		}

		private IList<ExcelRangeWithName> GetNamedRanges( string resourceCacheKey, DateTime? createdAfter, Stream stream )
		{
			var workbook = LoadWorkbook( stream, resourceCacheKey, createdAfter );

			if( workbook == null )
			{
				return new List<ExcelRangeWithName>();
			}

			// Each name uses its single ReferencedRegion when present and otherwise the first of
			// ReferencedRegions.
			return workbook.NamedReferences.Select( w => new ExcelRangeWithName()
																		{
																			Name = w.Name,
																			ExcelRange = w.ReferencedRegion != null ? CreateExcelRange( w.ReferencedRegion ).Swap() : CreateExcelRange( w.ReferencedRegions.First() ).Swap()
																		} ).ToList();
		}
	}
}

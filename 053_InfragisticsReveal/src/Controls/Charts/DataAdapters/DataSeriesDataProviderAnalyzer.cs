using System;
using System.Runtime.CompilerServices;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Controls.DataSource;
using System.Text.RegularExpressions;

namespace Infragistics.Reveal.Controls.Charts.DataAdapters
{
	/// <summary>
	/// Provides the ability to analyze schema information for input data supplied to a DataSeriesAdapter
	/// </summary>
	/// <remarks>
	/// This can be used to make decisions about adapter settings based on the given run context
	/// </remarks>
	[DontHideAttribute]
	[DontObfuscateAttribute]
	public class DataSeriesDataProviderAnalyzer
	{
		/// <summary>
		/// Set together with the include list: true whenever a list was assigned, even an empty
		/// one, so an empty non-null include list rejects every property.
		/// </summary>
		private bool _hasInclusions;
		private bool _hasExclusions;
		/// <summary>
		/// Plain names and paths are kept in a set for exact, case-sensitive lookup; anything
		/// Matcher treats as a pattern goes to the matcher list instead.
		/// </summary>
		private HashSet<string> _includedPropertiesSet = new HashSet<string>();
		private List<Matcher> _includedPropertiesMatchers = new List<Matcher>();
		private HashSet<string> _excludedPropertiesSet = new HashSet<string>();
		private List<Matcher> _excludedPropertiesMatchers = new List<Matcher>();

		/// <summary>
		/// Constructs a new instance
		/// </summary>
		/// <param name="owner"></param>
		internal DataSeriesDataProviderAnalyzer(DataSeriesAdapterRunContext owner)
		{
			this.Owner = owner;
		}

		[Weak]
		internal DataSeriesAdapterRunContext Owner { get; set; }

		string[] _includedProperties;
		/// <summary>
		/// Gets or sets a list of included properties.
		/// </summary>
		/// <remarks>
		/// Included property strings can either be <c>Number</c>, <c>Item.Number</c>, <c>Item.SubData.Number</c> etc. Using this type of string allows
		/// specific paths into the data to be mapped. It is also possible to use simple <c>Property Name</c> style
		/// references which will cause any matching path to be used. The full lit of of modes is as follows:
		/// <list type="number">
		/// <item>
		/// <description>Simple name mapping: <c>Column 1</c> etc.</description>
		/// </item>
		/// <item>
		/// <description>Full path mapping: <c>Item.Column 1</c> etc.</description>
		/// </item>
		/// <item>
		/// <description>Full wildcard: <c>*</c> etc.</description>
		/// </item>
		/// <item>
		/// <description>Single digit wild card: <c>#</c> etc.</description>
		/// </item>
		/// <item>
		/// <description>Regular Expressions wild card: <c>/.*/</c> or <c>Regex(.*)</c> or <c>RegExp(.*)</c> etc.</description>
		/// </item>
		/// </list>
		/// </remarks>
		public string[] IncludedProperties
		{
			get
			{
				return this._includedProperties;
			}
			internal set
			{
				// Assigning again replaces the whole rule set, so both collections are cleared
				// before the new entries are sorted into them.
				this._includedProperties = value;
				this._includedPropertiesSet.Clear();
				this._includedPropertiesMatchers.Clear();
				// Null turns inclusion filtering off entirely, which differs from an empty array.
				if ( this._includedProperties == null )
				{
					this._hasInclusions = false;
					return;
				}
				this._hasInclusions = true;
				foreach ( var item in this._includedProperties )
				{
					if ( Matcher.IsPattern( item ) )
						this._includedPropertiesMatchers.Add( new Matcher( item ) );
					else
						this._includedPropertiesSet.Add( item );
				}
			}
		}

		string[] _excludedProperties;
		/// <summary>
		/// Gets or sets a list of excluded properties.
		/// </summary>
		/// <remarks>
		/// Excluded property strings can either be <c>Number</c>, <c>Item.Number</c>, <c>Item.SubData.Number</c> etc. Using this type of string allows
		/// specific paths into the data to be mapped. It is also possible to use simple <c>Property Name</c> style
		/// references which will cause any matching path to be used. The full lit of of modes is as follows:
		/// <list type="number">
		/// <item>
		/// <description>Simple name mapping: <c>Column 1</c> etc.</description>
		/// </item>
		/// <item>
		/// <description>Full path mapping: <c>Item.Column 1</c> etc.</description>
		/// </item>
		/// <item>
		/// <description>Full wildcard: <c>*</c> etc.</description>
		/// </item>
		/// <item>
		/// <description>Single digit wild card: <c>#</c> etc.</description>
		/// </item>
		/// <item>
		/// <description>Regular Expressions wild card: <c>/.*/</c> or <c>Regex(.*)</c> or <c>RegExp(.*)</c> etc.</description>
		/// </item>
		/// </list>
		/// </remarks>
		public string[] ExcludedProperties
		{
			get
			{
				return this._excludedProperties;
			}
			internal set
			{
				// Works the same way as the include setter; null turns exclusion off and an empty
				// array excludes nothing.
				this._excludedProperties = value;
				this._excludedPropertiesSet.Clear();
				this._excludedPropertiesMatchers.Clear();
				if ( this._excludedProperties == null )
				{
					this._hasExclusions = false;
					return;
				}
				this._hasExclusions = true;
				foreach ( var item in this._excludedProperties )
				{
					if ( Matcher.IsPattern( item ) )
						this._excludedPropertiesMatchers.Add( new Matcher( item ) );
					else
						this._excludedPropertiesSet.Add( item );
				}
			}
		}

		/// <summary>
		/// Gets the parent title - if present.
		/// </summary>
		/// <returns></returns>
		public string GetParentTitle()
		{
			return this.Owner.GetParentTitle();
		}

		/// <summary>
		/// Determines if the specified property should be included based on the included/excluded property settings for the series settings.
		/// </summary>
		/// <param name="property"></param>
		/// <param name="path"></param>
		/// <returns></returns>
		public bool ShouldIncludeProperty( string property, string path )
		{
			// Rules are tested against the full dotted path, so "Item" plus "Number" is checked as
			// "Item.Number". A bare name entry only matches when there is no current path, or
			// through a wildcard such as "*.Number".
			if ( !String.IsNullOrEmpty( path ) ) property = path + "." + property;
			// Inclusion is checked first, and exclusion still wins for a property that passed it,
			// so a name in both lists is dropped.
			if ( this._hasInclusions
				&& !this._includedPropertiesSet.Contains( property ) && !InclusionMatches( property ) )
				return false;
			if ( this._hasExclusions )
			{
				if ( this._excludedPropertiesSet.Contains( property ) || ExclusionMatches( property ) )
					return false;
			}
			return true;
		}

		private bool ExclusionMatches( string property )
		{
			for ( int i = 0; i < this._excludedPropertiesMatchers.Count; i++ )
				if ( this._excludedPropertiesMatchers[i].Match( property ) )
					return true;

			return false;
		}

		private bool InclusionMatches( string property )
		{
			for ( int i = 0; i < this._includedPropertiesMatchers.Count; i++ )
				if ( this._includedPropertiesMatchers[i].Match( property ) )
					return true;

			return false;
		}

		/// <summary>
		/// Expands camel cased words to have spaces in them.
		/// Other capitalization styles will pass through unmolested.
		/// </summary>
		/// <param name="value"></param>
		/// <returns></returns>
		public string ExpandCamelCasedWords(string value)
		{
			if (value == null)
				return null;

			// Square brackets are stripped before spacing, so "[TotalSales]" becomes "Total
			// Sales".
			value = value.Replace("[", "").Replace("]", "");

			List<char> buffer = new List<char>();
			int capCount = 0;
			for(int i = 0; i < value.Length; i++)
			{
				char thisChar = value[i];
				char capLetter = char.ToUpper(thisChar);
				char lowLetter = char.ToLower(thisChar);

				// Only the first character is forced to upper case; the rest keep their case apart
				// from the added spaces.
				if (i == 0) //Always capitalize the first letter
					thisChar = capLetter;

				// capCount counts consecutive capitals seen so far. A space goes before a capital
				// only when it follows non-capital text, so "totalSales" becomes "Total Sales".
				bool needChar = capCount == 0 && buffer.Count > 0;
				// After a run of two or more capitals, the last capital starts a new word.
				// "XMLFile" becomes "XML File" because the space is inserted before the 'F' once
				// 'i' arrives.
				bool needSpace = capCount > 1;

				// Digits and symbols equal both their upper and lower form, so they take this
				// branch and are counted as capitals.
				if (capLetter == thisChar)
				{
					if(needChar)
						buffer.Add(' ');
					++capCount;
				}
				else if (lowLetter == thisChar)
				{
					if (needSpace)
						buffer.Insert(buffer.Count - 1, ' ');
					capCount = 0;
				}
				else
				{ 
					capCount = 0;
					//Don't modify the letter. Underscores and other styles are passed through unmodified
				}

				buffer.Add(thisChar);
			}

			string retVal = string.Empty;
			for(int i = 0; i < buffer.Count; i++)
				retVal += buffer[i].ToString();

			return retVal;

		}

		/// <summary>
		/// Determines if the current source has string properties
		/// </summary>
		/// <returns></returns>
		public bool HasStringProperties()
		{
			return this.GetAllStringProperties().Length != 0;
		}

		/// <summary>
		/// Gets all string properties for the current data source
		/// </summary>
		/// <returns></returns>
		public string[] GetAllStringProperties()
		{
			return this.GetMatchingProperties(p => p == DataSourceSchemaPropertyType.StringValue, null);
		}

		/// <summary>
		/// Gets all excluded string  properties for the current data source
		/// </summary>
		/// <returns></returns>
		public string[] GetAllExcludedStringProperties()
		{
			return this.GetMatchingExcludedProperties(p => p == DataSourceSchemaPropertyType.StringValue, null);
		}

		/// <summary>
		/// Determines if the given item is a collection or an array object
		/// </summary>
		/// <param name="item"></param>
		/// <returns></returns>
		public bool IsCollection(object item)
		{
			if(item is System.Collections.IEnumerable || item is Array)
				return true;
			return false;
		}

		/// <summary>
		/// Returns all properties with specified name.
		/// </summary>
		public string[] GetAllPropertiesWithName(string name)
		{
			return this.GetMatchingProperties(null,
				n => n == name);
		}

		/// <summary>
		/// Gets all numeric properties for the current data source
		/// </summary>
		/// <returns></returns>
		public string[] GetAllNumericProperties()
		{
			return this.GetMatchingProperties(this.IsNumericType, null);
		}

		/// <summary>
		/// Gets all Custom properties for the current data source
		/// </summary>
		/// <returns></returns>
		public string[] GetAllObjectProperties()
		{
			return this.GetMatchingProperties(this.IsObjectType, null);
		}

		/// <summary>
		/// Gets all collection properties for the current data source
		/// </summary>
		/// <returns></returns>
		public string[] GetAllCollectionProperties()
		{
			if ( this.GetAllObjectProperties().Length == 0 )
				return new string[0];

			IDataSourceLocalDataProvider ds = this.Owner.GetCurrentDataSource();
			
			List<string> ret = new List<string>();
			// Each object property is judged by its first non-null value across the items.
			for ( int i = 0; i < ds.ActualSchema.PropertyNames.Length; i++ )
				if ( IsObjectType( ds.ActualSchema.PropertyTypes[i] ) && IsCollection( this.GetNonNullPropertyValue( ds.ActualSchema.PropertyNames[i] ) ) )
					ret.Add( ds.ActualSchema.PropertyNames[i] );

			return ret.ToArray();
		}

		/// <summary>
		/// Gets The first numeric property for the current data source
		/// </summary>
		/// <returns></returns>
		public string GetFirstNumericProperty()
		{
			string[] allNumericProperties = this.GetAllNumericProperties();
			if ( allNumericProperties.Length == 0 ) return null;
			return allNumericProperties[0];
		}

		/// <summary>
		/// Determines if the current data source has numeric properties
		/// </summary>
		/// <returns></returns>
		public bool HasNumericProperties()
		{
			return this.GetAllNumericProperties().Length != 0;
		}

		[Unowned]
		private bool IsDateTimeType(DataSourceSchemaPropertyType type)
		{
			if (type == DataSourceSchemaPropertyType.DateTimeValue ||
				 type == DataSourceSchemaPropertyType.DateTimeOffsetValue)
				return true;
			return false;
		}

		private DataSourceSchemaPropertyType GetPropertyType(string name)
		{
			IDataSourceLocalDataProvider ds = this.Owner.GetCurrentDataSource();
			if ( ds == null ) return DataSourceSchemaPropertyType.ObjectValue;
			IDataSourceSchema schema = ds.ActualSchema;
			if ( schema == null ) return DataSourceSchemaPropertyType.ObjectValue;

			int index = -1;
			for(int i = 0; i < schema.PropertyNames.Length; i++)
				if(schema.PropertyNames[i].Equals(name))
				{
					index = i;
					break;
				}

			if (index == -1)
				return DataSourceSchemaPropertyType.ObjectValue;

			return schema.PropertyTypes[index];
		}

		private string[] GetMatchingProperties(Func<DataSourceSchemaPropertyType, bool> match, Func<string, bool> nameMatch)
		{
			// Assumes the owner always has a current data source; only a missing schema yields an
			// empty result.
			IDataSourceSchema schema = this.Owner.GetCurrentDataSource().ActualSchema;
			if ( schema == null ) return new string[0];

			string currentPath = this.Owner.GetCurrentPath();

			// Two passes over the same filters, one to size the array and one to fill it. Both
			// passes must use identical conditions or the array is left with nulls or overruns.
			int count = 0;
			for (int i = 0; i < schema.PropertyTypes.Length; i++)
				if (match == null || match(schema.PropertyTypes[i]))
					if (nameMatch == null || nameMatch(schema.PropertyNames[i]))
						if ( this.ShouldPlot( schema.PropertyDataIntents, i ) && this.ShouldIncludeProperty( schema.PropertyNames[i], currentPath ) )
							++count;

			string[] ret = new string[count];

			count = 0;
			for (int i = 0; i < schema.PropertyTypes.Length; i++)
				if (match == null || match(schema.PropertyTypes[i]))
					if (nameMatch == null || nameMatch(schema.PropertyNames[i]))
						if ( this.ShouldPlot( schema.PropertyDataIntents, i ) && this.ShouldIncludeProperty( schema.PropertyNames[i], currentPath ) )
						{
							ret[count] = schema.PropertyNames[i];
							++count;
						}

			return ret;
		}

		private string[] GetMatchingExcludedProperties( Func<DataSourceSchemaPropertyType, bool> match, Func<string, bool> nameMatch )
		{
			IDataSourceSchema schema = this.Owner.GetCurrentDataSource().ActualSchema;
			if ( schema == null ) return new string[0];

			string currentPath = this.Owner.GetCurrentPath();

			int count = 0;
			for ( int i = 0; i < schema.PropertyTypes.Length; i++ )
				if ( match == null || match( schema.PropertyTypes[i] ) )
					if ( nameMatch == null || nameMatch( schema.PropertyNames[i] ) )
						if ( this.ShouldPlot( schema.PropertyDataIntents, i ) && !this.ShouldIncludeProperty( schema.PropertyNames[i], currentPath ) )
							++count;

			string[] ret = new string[count];

			count = 0;
			for ( int i = 0; i < schema.PropertyTypes.Length; i++ )
				if ( match == null || match( schema.PropertyTypes[i] ) )
					if ( nameMatch == null || nameMatch( schema.PropertyNames[i] ) )
						if ( this.ShouldPlot( schema.PropertyDataIntents, i ) && !this.ShouldIncludeProperty( schema.PropertyNames[i], currentPath ) )
						{
							ret[count] = schema.PropertyNames[i];
							++count;
						}

			return ret;
		}

		bool ShouldPlot( string[][] propertyDataIntents, int index )
		{
			if ( propertyDataIntents == null ) return true;
			return !this.ContainsIntent( propertyDataIntents, index, "DontPlot" );
		}

		bool ContainsIntent( string[][] propertyDataIntents, int index, string intentName )
		{
			if ( propertyDataIntents == null ) return false;
			// Intents are indexed in parallel with the schema properties, and each intent is
			// compared without regard to case.
			string[] p = propertyDataIntents[index];
			for ( int i = 0; i < p.Length; i++ )
				if ( String.Equals( p[i].ToLower(), intentName.ToLower() ) ) return true;
			return false;
		}

		/// <summary>
		/// Returns all properties with given intent.
		/// </summary>
		/// <param name="intent"></param>
		/// <returns></returns>
		public string[] GetAllPropertiesWithIntent( string intent )
		{
			return this.GetAllPropertiesWithIntentHelper( intent, false, false );
		}

		/// <summary>
		/// Returns all properties with given intent which do not have any specific values associated with them.
		/// </summary>
		/// <param name="intent"></param>
		/// <returns></returns>
		public string[] GetAllPropertiesWithValuelessIntent( string intent )
		{
			return this.GetAllPropertiesWithIntentHelper( intent, true, false );
		}

		/// <summary>
		/// Returns the intent value for the provided intent and property.
		/// </summary>
		/// <param name="intent"></param>
		/// <param name="property"></param>
		/// <returns></returns>
		public string GetPropertyIntentValue( string intent, string property )
		{
			IDataSourceLocalDataProvider ds = this.Owner.GetCurrentDataSource();
			if ( ds == null ) return null;
			IDataSourceSchema schema = ds.ActualSchema;
			if ( schema == null ) return null;

			string[][] intents = schema.PropertyDataIntents;
			if ( intents == null || schema.PropertyNames == null ) return null;

			for ( int i = 0; i < schema.PropertyNames.Length; i++ )
			{
				if ( schema.PropertyNames[i] != null && schema.PropertyNames[i].Equals( property ) )
				{
					// Valued intents take the form "name/value". Only an entry with exactly one
					// slash is used, and the intent name is compared here with case.
					for ( int j = 0; j < intents[i].Length; j++ )
					{
						string[] parts = intents[i][j].Split( '/' );
						if ( parts.Length == 2 && parts[0] != null && parts[0].Equals( intent ) )
							return parts[1];
					}
				}
			}
			return null;
		}

		/// <summary>
		/// Returns all properties with given intent that have valued intents.
		/// </summary>
		/// <param name="intent"></param>
		/// <returns></returns>
		public string[] GetAllPropertiesWithValuedIntent( string intent )
		{
			return this.GetAllPropertiesWithIntentHelper( intent, false, true );
		}

		/// <summary>
		/// excludeValued keeps only bare intents such as "SeriesTitle". excludeValueless keeps only
		/// "SeriesTitle/x" forms. Passing neither keeps both, and a property is listed once for
		/// each intent entry that matches.
		/// </summary>
		private string[] GetAllPropertiesWithIntentHelper( string intent, bool excludeValued, bool excludeValueless )
		{
			IDataSourceLocalDataProvider ds = this.Owner.GetCurrentDataSource();
			if ( ds == null ) return new string[0];
			IDataSourceSchema schema = ds.ActualSchema;
			if ( schema == null ) return new string[0];

			string[][] intents = schema.PropertyDataIntents;
			if ( intents == null || schema.PropertyNames == null ) return new string[0];

			int count = 0;
			for ( int i = 0; i < schema.PropertyNames.Length; i++ )
			{
				for ( int j = 0; j < intents[i].Length; j++ )
				{
					var parts = intents[i][j].Split( '/' );
					if ( excludeValued && parts.Length > 1 ) continue;
					if ( excludeValueless && parts.Length < 2 ) continue;
					// Comparison here ignores case, unlike GetPropertyIntentValue.
					if ( String.Equals( intent.ToLower(), parts[0].ToLower() ) ) ++count;
				}
			}

			string[] ret = new string[count];

			count = 0;
			for ( int i = 0; i < schema.PropertyNames.Length; i++ )
			{
				for ( int j = 0; j < intents[i].Length; j++ )
				{
					string s = intents[i][j];
					var parts = s.Split( '/' );
					if ( excludeValued && parts.Length > 1 ) continue;
					if ( excludeValueless && parts.Length < 2 ) continue;
					if ( String.Equals( intent.ToLower(), parts[0].ToLower() ) )
					{
						ret[count] = schema.PropertyNames[i];
						++count;
					}
				}
			}
			return ret;
		}

		/// <summary>
		/// Gets all date time properties for the current data source
		/// </summary>
		/// <returns></returns>
		public string[] GetAllDateTimeProperties()
		{
			return this.GetMatchingProperties(this.IsDateTimeType, null);
		}

		/// <summary>
		/// Gets all excluded date time properties for the current data source
		/// </summary>
		/// <returns></returns>
		public string[] GetAllExcludedDateTimeProperties()
		{
			return this.GetMatchingExcludedProperties(this.IsDateTimeType, null);
		}

		/// <summary>
		/// Gets The first date time property for the current data source
		/// </summary>
		/// <returns></returns>
		public string GetFirstDateTimeProperty()
		{
			string[] allDateTimeProperties = this.GetAllDateTimeProperties();
			if ( allDateTimeProperties.Length == 0 ) return null;
			return allDateTimeProperties[0];
		}

		/// <summary>
		/// Gets The first string property for the current data source
		/// </summary>
		/// <returns></returns>
		public string GetFirstStringProperty()
		{
			string[] allStringProperties = this.GetAllStringProperties();
			if ( allStringProperties.Length == 0 ) return null;
			return allStringProperties[0];
		}

		/// <summary>
		/// Determines if the current data source has DateTime properties
		/// </summary>
		/// <returns></returns>
		public bool HasDateTimeProperties()
		{
			return this.GetAllDateTimeProperties().Length != 0;
		}

		[Unowned]
		private bool IsNumericType(DataSourceSchemaPropertyType type)
		{
			if (type == DataSourceSchemaPropertyType.IntValue ||
				 type == DataSourceSchemaPropertyType.LongValue ||
				 type == DataSourceSchemaPropertyType.ShortValue ||
				 type == DataSourceSchemaPropertyType.SingleValue ||
				 type == DataSourceSchemaPropertyType.DoubleValue ||
				 type == DataSourceSchemaPropertyType.DecimalValue ||
				 type == DataSourceSchemaPropertyType.ByteValue)
				return true;
			return false;
		}

		[Unowned]
		private bool IsObjectType(DataSourceSchemaPropertyType type)
		{
			return type == DataSourceSchemaPropertyType.ObjectValue;
		}

		/// <summary>
		/// Determines if the specified property is considered monotonic - that is the data is always increasing or decreasing
		/// </summary>
		/// <param name="provider"></param>
		/// <param name="property"></param>
		/// <param name="monotonicCheckAmount"></param>
		/// <returns></returns>
		public bool IsMonotonic(IDataSourceLocalDataProvider provider, string property, int monotonicCheckAmount)
		{
			if(provider == null )
				return false;

			bool isIncreasing = false;
			bool initialized = false;
			int count = provider.ActualCount;
			// Only the first monotonicCheckAmount items are examined. Equal neighbours are
			// skipped, so a flat series, an empty one or a single item counts as monotonic.
			for (int i = 0; i < Math.Min(count, monotonicCheckAmount); i++)
			{
				if (i == 0)
					continue;

				double currentItem = CoerceToDouble((provider.GetItemValue(provider.GetItemAtIndex(i - 1), property)));
				double nextValue = CoerceToDouble((provider.GetItemValue(provider.GetItemAtIndex(i), property)));

				// The direction is fixed by the first pair of values that differ; every later
				// differing pair must move the same way. For example 1,1,3,5 is increasing, and
				// 1,3,2 fails at 2.
				if (!initialized && currentItem != nextValue)
				{
					isIncreasing = nextValue > currentItem;
					initialized = true;
				}

				if (currentItem != nextValue)
				{
					if ((initialized && (nextValue > currentItem) != isIncreasing))
						return false;
				}

			}
			return true;
		}

		private string GetFirstMatchingDistinctProperty(int distinctCheckThreshold,
			Func<DataSourceSchemaPropertyType, bool> match, Func<string,DataSourceSchemaPropertyType, bool> checkDistinct)
		{
			IDataSourceLocalDataProvider provider = this.Owner.GetCurrentDataSource();
			if ( provider.ActualSchema == null ) return null;
			string[] allProperties = this.GetMatchingProperties(match, null);
			if (allProperties.Length == 0)
				return null;
			// Above the threshold no property is chosen at all, rather than checking just a
			// sample.
			if (provider.ActualCount > distinctCheckThreshold)
				return null;//Distinct check is expensive for large number of items

			for (int i = 0; i < allProperties.Length; i++)
				if ( checkDistinct(allProperties[i], this.GetPropertyType(allProperties[i])))
					return allProperties[i];

			return null;
		}

		/// <summary>
		/// Gets the first distinctly matching string property for the current data series
		/// </summary>
		/// <param name="distinctCheckThreshold"></param>
		/// <returns></returns>
		public string GetFirstDistinctStringProperty(int distinctCheckThreshold)
		{
			return GetFirstMatchingDistinctProperty(distinctCheckThreshold, p => p == DataSourceSchemaPropertyType.StringValue , IsStringPropertyDistinct);
		}

		/// <summary>
		/// Gets the first distinctly matching numeric property for the current data series
		/// </summary>
		/// <param name="distinctCheckThreshold"></param>
		/// <returns></returns>
		public string GetFirstDistinctNumericProperty(int distinctCheckThreshold)
		{
			return GetFirstMatchingDistinctProperty(
				 distinctCheckThreshold: distinctCheckThreshold, match: IsNumericType , checkDistinct: IsNumericPropertyDistinct);
		}
		/// <summary>
		/// Gets the first distinctly matching monotonic numeric property for the current data series
		/// </summary>
		/// <param name="distinctCheckThreshold"></param>
		/// <returns></returns>
		public string GetFirstDistinctMonotonicNumericProperty(int distinctCheckThreshold)
		{
			var ds = this.Owner.GetCurrentDataSource();
			return GetFirstMatchingDistinctProperty(
				 distinctCheckThreshold: distinctCheckThreshold, match: IsNumericType,
				 checkDistinct: (p,t) => IsNumericPropertyDistinct(p,t) && IsMonotonic(ds, p, distinctCheckThreshold));
		}

		/// <summary>
		/// Gets all distinctly matching monotonic numeric properties for the current data series
		/// </summary>
		/// <param name="distinctCheckThreshold"></param>
		/// <returns></returns>
		public string[] GetAllDistinctMonotonicNumericProperties( int distinctCheckThreshold )
		{
			var ds = this.Owner.GetCurrentDataSource();
			return GetMatchingProperties(
				match: IsNumericType,
				nameMatch: p => IsNumericPropertyDistinct( p , this.GetPropertyType(p) ) && IsMonotonic( ds, p, distinctCheckThreshold ) );
		}

		/// <summary>
		/// Gets all excluded distinctly matching monotonic numeric properties for the current data series
		/// </summary>
		/// <param name="distinctCheckThreshold"></param>
		/// <returns></returns>
		public string[] GetAllExcludedDistinctMonotonicNumericProperties( int distinctCheckThreshold )
		{
			var ds = this.Owner.GetCurrentDataSource();
			return GetMatchingExcludedProperties(
				match: IsNumericType,
				nameMatch: p => IsNumericPropertyDistinct( p, this.GetPropertyType(p) ) && IsMonotonic( ds, p, distinctCheckThreshold ) );
		}

		/// <summary>
		/// Gets the first distinctly matching date property for the current data series
		/// </summary>
		/// <param name="distinctCheckThreshold"></param>
		/// <returns></returns>
		public string GetFirstDistinctDateTimeProperty(int distinctCheckThreshold)
		{
			return GetFirstMatchingDistinctProperty(distinctCheckThreshold, this.IsDateTimeType, IsDateTimePropertyDistinct);
		}
		/// <summary>
		/// Gets the first distinctly matching string property (if any) or simple a regular string property for the current data series.
		/// </summary>
		/// <param name="distinctCheckThreshold"></param>
		/// <returns></returns>
		public string GetFirstStringPropertyPreferringDistinct(int distinctCheckThreshold)
		{
			string firstDistinctString = GetFirstDistinctStringProperty(distinctCheckThreshold);
			if (firstDistinctString != null)
				return firstDistinctString;

			string[] allStrings = GetAllStringProperties();
			if (allStrings.Length == 0)
				return null;
			return allStrings[0];
		}

		/// <summary>
		/// Gets the overall Title String for the current series, If none is found it will return null. 
		/// If Specific searches are used, they are searched in order presented to the user first. Then
		/// the Label property is looked at then any use of the word "" any parent titles, then all string properties
		/// in the series.
		/// 
		/// If there are multiple properties that contain different titles, they will be dished together seperated by - ""
		/// </summary>
		/// <param name="specificItem"></param>
		/// <param name="specificProperties"></param>
		/// <returns></returns>
		public string GetTitleString(object specificItem, string[] specificProperties)
		{
			return this.GetTitleStringWithSeparator(specificItem, specificProperties);
		}



		/// <summary>
		/// Gets the overall Title String for the current series, If none is found it will return null. 
		/// If Specific searches are used, they are searched in order presented to the user first. Then
		/// the Label property is looked at then any use of the word "" any parent titles, then all string properties
		/// in the series.
		/// 
		/// If there are multiple properties that contain different titles, they will be dished together seperated by the
		/// seperator value.
		/// </summary>
		/// <param name="specificItem"></param>
		/// <param name="specificProperties"></param>
		/// <param name="separator">The string that 'separates' multiple title values</param>
		/// <returns></returns>
		public string GetTitleStringWithSeparator(object specificItem, string[] specificProperties, string separator = " - ")
		{
			IDataSourceLocalDataProvider ds = this.Owner.GetCurrentDataSource();
			string titleString = null;

			//Title can either be set as a Label intent or it can be simply a normally named property
			if (titleString == null)
			{
				//Grabbing multiple Labels and Series Title Intents in order
				if (titleString == null && specificProperties != null)
				{
					string prevTitle = null;

					for (int i = 0; i < specificProperties.Length; ++i)
					{ 
						// Each specific property gives a value through its "SeriesTitle/value"
						// intent. Consecutive duplicates and blank values are skipped, and the
						// rest are joined, for example "A - B".
						string propertyValue = this.GetPropertyIntentValue(DataSeriesIntent.SeriesTitle.ToString(), specificProperties[i]);
						// While nothing has been found yet, a null value leaves titleString null,
						// so later properties can still supply the first title.
						if (titleString == null)
						{
							titleString = propertyValue;
							prevTitle = propertyValue;
						}else if( propertyValue != null) {
							if (propertyValue.Trim().Length > 0 && propertyValue != prevTitle)
								titleString += separator + propertyValue;
							prevTitle = propertyValue;
						}


					}
				}

				if (titleString == null)
				{
					// A bare SeriesTitle intent marks a property whose item value becomes the
					// title. Only the first such property is used.
					string[] strings = this.GetAllPropertiesWithValuelessIntent(DataSeriesIntent.SeriesTitle.ToString());
					if (strings != null && strings.Length > 0)
					{
						titleString = strings[0];
						titleString = this.ExtractTitle(specificItem, ds, titleString);
					}
				}

			}

			//If we didn't find a title, use the parent title, if any has been defined
			if (titleString == null && this.GetParentTitle() != null)
				titleString = this.GetParentTitle();

			//Finally, grab the first normal label or title if it exists
			if (titleString == null && specificItem != null)
			{
				// No break is taken, so when both "label" and "title" properties exist, the later
				// one in schema order wins.
				foreach (string s in this.GetAllStringProperties())
				{
					if (s != null)
					{
						if (s.ToLower().Equals("label") || s.ToLower().Equals("title") )
							titleString = s;
					}
				}

				if (titleString != null)
				{
					titleString = this.ExtractTitle(specificItem, ds, titleString);
				}
			}

			return titleString;

		}

		/// <summary>
		/// With no item, the first non-null value of the property across the data source is used.
		/// ToString is then called on it, and null is returned when there is no such value.
		/// </summary>
		private string ExtractTitle(object specificItem, IDataSourceLocalDataProvider provider, string titleString)
		{
			if (specificItem != null)
			{
				object result = provider.GetItemValue(specificItem, titleString);
				if (result != null)
				{ titleString = result.ToString(); }

			}
			else
			{
				//This is a slippery problem. We need to make some guesses here about how to match the data appropriately - but this is a hinky alternative 
				object nonNullValue = this.GetNonNullPropertyValue(titleString);
				titleString = nonNullValue == null ? null : nonNullValue.ToString();
			}
			return titleString;
		}

		/// <summary>
		/// Gets the first non-null property value for the specified property name
		/// </summary>
		/// <param name="propertyName"></param>
		/// <returns></returns>
		public object GetNonNullPropertyValue(string propertyName)
		{
			IDataSourceLocalDataProvider ds = this.Owner.GetCurrentDataSource();
			for (int i = 0; i < ds.ActualCount; i++)
			{
				object currentValue = ds.GetItemValue(ds.GetItemAtIndex(i), propertyName);
				if (currentValue != null)
					return currentValue;
			}
			return null;
		}

		[Unowned]
		private bool IsStringPropertyDistinct(string propertyName, DataSourceSchemaPropertyType type)
		{
			//Probably no harm in using the PropertyDataType since we don't need STRONG indication of string types here
			IDataSourceLocalDataProvider ds = this.Owner.GetCurrentDataSource();
			HashSet<string> existingSet = new HashSet<string>();
			for (int i = 0; i < ds.ActualCount; i++)
			{
				// The cast requires the values to be strings or null. A null counts as one value,
				// so two nulls make the property not distinct.
				string currentString = (string)ds.GetItemValue(ds.GetItemAtIndex(i), propertyName);
				if (existingSet.Contains(currentString))
					return false;

				existingSet.Add(currentString);
			}

			return true;
		}

		[Unowned]
		private bool IsDateTimePropertyDistinct(string propertyName, DataSourceSchemaPropertyType type)
		{
			IDataSourceLocalDataProvider ds = this.Owner.GetCurrentDataSource();
			HashSet<DateTime> existingSet = new HashSet<DateTime>();
			for (int i = 0; i < ds.ActualCount; i++)
			{
				object currentValue = ds.GetItemValue(ds.GetItemAtIndex(i), propertyName);
				// Null maps to DateTime.MinValue, so two nulls, or a null and a real MinValue,
				// count as duplicates.
				DateTime currentDateTime = currentValue == null ? DateTime.MinValue : currentValue is DateTimeOffset ? ((DateTimeOffset)currentValue).UtcDateTime : Convert.ToDateTime(currentValue);

				if (existingSet.Contains(currentDateTime))
					return false;

				existingSet.Add(currentDateTime);
			}

			return true;
		}

		private double CoerceToDouble(object value_)
		{
			return Convert.ToDouble(value_);
		}

		[Unowned]
		private bool IsNumericPropertyDistinct(string propertyName, DataSourceSchemaPropertyType propertyType)
		{
			IDataSourceLocalDataProvider ds = this.Owner.GetCurrentDataSource();
			// Whole-number types are compared as long. Byte properties fall through every branch
			// and are reported as not distinct.
			if (propertyType == DataSourceSchemaPropertyType.ShortValue ||
				propertyType == DataSourceSchemaPropertyType.IntValue ||
				propertyType == DataSourceSchemaPropertyType.LongValue)
			{
				HashSet<long> existingLongSet = new HashSet<long>();
				for (int i = 0; i < ds.ActualCount; i++)
				{
					object currentValue = ds.GetItemValue(ds.GetItemAtIndex(i), propertyName);
					// The sentinel means a null collides with another null or with a real
					// Int64.MinValue.
					long currentLongValue = currentValue == null ? Int64.MinValue : Convert.ToInt64(currentValue);
					if (existingLongSet.Contains(currentLongValue))
						return false;

					existingLongSet.Add(currentLongValue);
				}
				return true;
			}

			if (propertyType == DataSourceSchemaPropertyType.SingleValue ||
				 propertyType == DataSourceSchemaPropertyType.DoubleValue)
			{
				HashSet<double> existingDoubleSet = new HashSet<double>();
				for (int i = 0; i < ds.ActualCount; i++)
				{
					object currentValue = ds.GetItemValue(ds.GetItemAtIndex(i), propertyName);
					// HashSet<double> treats NaN as equal to NaN, so two nulls here also count as
					// a duplicate.
					double currentDoubleValue = currentValue == null ? Double.NaN : this.CoerceToDouble(currentValue);

					if (existingDoubleSet.Contains(currentDoubleValue))
						return false;

					existingDoubleSet.Add(currentDoubleValue);
				}

				return true;
			}

			if (propertyType == DataSourceSchemaPropertyType.DecimalValue)
			{
				HashSet<decimal> existingDecimalSet = new HashSet<decimal>();
				for (int i = 0; i < ds.ActualCount; i++)
				{
					object currentValue = ds.GetItemValue(ds.GetItemAtIndex(i), propertyName);
					decimal currentDecimalValue = currentValue == null ? Decimal.MinValue : Convert.ToDecimal(currentValue);

					if (existingDecimalSet.Contains(currentDecimalValue))
						return false;

					existingDecimalSet.Add(currentDecimalValue);
				}
				return true;
			}
			return false;
		}
	}
}

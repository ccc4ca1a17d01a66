/*
 * Looks up localized strings and objects from the assembly's embedded resources and feeds them to
 * attributes used by property grids and property pages. A single lazily created SR holds one
 * ResourceManager per non-empty name in a semicolon-separated list. Instance lookups try each
 * manager in order and return the first non-null hit. Every public string method funnels into
 * GetStringHelper, which may first ask a global customizer for an override, falls back to the
 * resources, turns a missing entry into an empty string and then applies composite formatting. The
 * attribute classes call these methods when their text is read.
 */
namespace Infragistics.Shared
{
    using System;
    using System.ComponentModel;
    using System.Globalization;
    using System.Resources;
    using System.Threading;

    /// <summary>
    /// Class for loading resources. This version supports concatenation.
    /// </summary>
    internal sealed class SR
    {
        /// <summary>
        /// Shared instance built on first use by GetLoader; null until then.
        /// </summary>
        private static SR loader; // cache an instance of the class

        /// <summary>
        /// Searched front to back, so an earlier resource set wins when two of them hold the same
        /// name.
        /// </summary>
        private ResourceManager[] resources;

        /// <summary>
        /// Counts the non-empty names first so the array is exactly sized; with the single name
        /// here it holds one manager. Empty segments, such as those left by a trailing semicolon,
        /// are skipped in both passes, so the count and the fill agree.
        /// </summary>
        private SR()
        {
            // Split resource names into an array.
            string[] resNames = "Infragistics.Win.UltraWinPivotGrid.strings".Split(';');
            int resNamesLength = 0;
            foreach ( string s in resNames )
            {
                if ( s != null && s.Length > 0 ) resNamesLength++;
            }

            // Create ResourceManagers.
            this.resources = new ResourceManager[resNamesLength];
            // Resources are loaded from the assembly that defines SR.
            System.Reflection.Assembly asm = GetType().Assembly;

            int index = 0;
            foreach ( string s in resNames )
            {
                if ( s != null && s.Length > 0 )
                {
                    resources[index++] = new ResourceManager( s, asm );
                }
            }
        }

        /// <summary>
        /// Double-checked creation: the unlocked test skips the lock once the instance exists, and
        /// the second test under the lock on typeof(SR) stops two threads that both saw null from
        /// each building an instance.
        /// </summary>
        private static SR GetLoader()
        {
            if ( loader == null )
            {
                Type type = typeof( SR );
                Monitor.Enter( type );
                try
                {
                    if ( loader == null )
                    {
                        loader = new SR();
                    }
                }
                finally
                {
                    Monitor.Exit( type );
                }
            }

            return loader;
        }

        public static string GetString( string name )
        {
            return GetString( null, name );
        }

		public static string GetString( string name, params object[] args )
		{
            return GetString( null, name, args );
		}

        /// <summary>
        /// Passes null arguments, so braces in the text come back literally.
        /// </summary>
        public static string GetString( CultureInfo culture, string name )
        {
            return GetString( culture, name, null );
        }

        public static string GetString( CultureInfo culture, string name, params object[] args )
        {
            return GetStringHelper( true, culture, name, args );
        }

        static private string GetStringHelper( bool allowCustomizedStrings, CultureInfo culture, string name, params object[] args )
        {
            string s = null;

            // Customized text, when allowed and non-null, replaces the resource text entirely.
            if ( allowCustomizedStrings )
                s = global::ResourceCustomizerLocator.Customizer.GetCustomizedString( name );
            if ( s == null )
            {
                SR sys = GetLoader();
                if ( sys == null )
                    return String.Empty;
                s = sys.GetString( name, culture );
                // A missing entry yields String.Empty rather than null, so callers of the string
                // methods never get null.
                if ( s == null )
                    s = String.Empty;
            }
            // Formats only when arguments are given and the text is longer than two characters:
            // "{0}" (three characters) is formatted, while a two-character text is returned as is.
            // A formatting failure, such as "{1}" with a single argument, is swallowed and the
            // unformatted text is returned.
            if ( args != null && args.Length > 0 && s.Length > 2 )
            {
                try
                {
                    s = String.Format( null, s, args );
                }
                catch
                { }
            }
            return s;
        }

        private string GetString( string name, CultureInfo culture )
        {
            foreach ( ResourceManager manager in resources )
            {
                string text = manager.GetString( name, culture );
                if ( text != null )
                    return text;
            }
            return null;
        }

        /// <summary>
        /// Same lookup as GetString but without the customizer, so only the embedded resources are
        /// consulted.
        /// </summary>
        public static string GetUncustomizedString( string name )
        {
            return GetUncustomizedString( null, name );
        }

        public static string GetUncustomizedString( string name, params object[] args )
        {
            return GetUncustomizedString( null, name, args );
        }

        public static string GetUncustomizedString( CultureInfo culture, string name )
        {
            return GetUncustomizedString( culture, name, null );
        }

        public static string GetUncustomizedString( CultureInfo culture, string name, params object[] args )
        {
            return GetStringHelper( false, culture, name, args );
        }

        public static object GetObject( string name )
        {
            return GetObject( null, name );
        }

        /// <summary>
        /// Returns null when no resource set has the name; unlike the string methods there is no
        /// empty fallback.
        /// </summary>
        public static object GetObject( CultureInfo culture, string name )
        {
            SR sys = GetLoader();
            if ( sys == null )
                return null;
            return sys.GetObject( name, culture );
        }

        private object GetObject( string name, CultureInfo culture )
        {
            foreach ( ResourceManager manager in resources )
            {
                object text = manager.GetObject( name, culture );
                if ( text != null )
                    return text;
            }

            return null;
        }
    }


	#region LocalizedCategoryAttribute
	[AttributeUsage( AttributeTargets.All, AllowMultiple = false, Inherited = true )]
	internal sealed class LocalizedCategoryAttribute : CategoryAttribute
	{
		public LocalizedCategoryAttribute( string category )
			: base( category )
		{
		}

		/// <summary>
		/// CategoryAttribute calls this to translate its category; the constructor argument serves
		/// as the resource name and is looked up without customization.
		/// </summary>
		protected override string GetLocalizedString( string value )
		{
            return SR.GetUncustomizedString( value );
		}
	}
	#endregion //LocalizedCategoryAttribute

	#region LocalizedDescriptionAttribute
	[AttributeUsage( AttributeTargets.All, AllowMultiple = false, Inherited = true )]
	internal sealed class LocalizedDescriptionAttribute : DescriptionAttribute
	{
	    /// <summary>
	    /// Set on the first Description read so the lookup happens once; later reads return the
	    /// stored text.
	    /// </summary>
	    private bool loaded;

		public LocalizedDescriptionAttribute( string description )
			: base( description )
		{
		}

        public override string Description
        {
            get
            {
                if ( !this.loaded )
                {
                    this.loaded = true;
                    // Replaces the stored value, which held the resource name, with its looked-up
                    // text; a missing entry leaves an empty description.
                    this.DescriptionValue = SR.GetUncustomizedString( base.Description );
                }
                return base.Description;
            }
        }
    }
	#endregion //LocalizedDescriptionAttribute

    #region LocalizedUltraPropertyPageAttribute
    [AttributeUsage( AttributeTargets.Class, AllowMultiple = true )]
    internal sealed class LocalizedUltraPropertyPageAttribute : UltraPropertyPageAttribute
    {
        #region Constructors
        public LocalizedUltraPropertyPageAttribute( string tabCaption, System.Type ultraPropControlType )
            : base( tabCaption, ultraPropControlType )
        {
        }

        public LocalizedUltraPropertyPageAttribute( string tabCaption, string ultraPropControlType )
            : base( tabCaption, ultraPropControlType )
        {
        }
        #endregion Constructors

        #region Base overrides

        public override string TabCaption
        {
            get
            {
                // Looked up on every read with no caching and no customization; the base caption
                // is the resource name.
                return SR.GetUncustomizedString( base.TabCaption );
            }
        }
        #endregion Base overrides
    }
    #endregion LocalizedUltraPropertyPageAttribute

    #region LocalizedDisplayNameAttribute
    [AttributeUsage( AttributeTargets.Property | AttributeTargets.Field, AllowMultiple = false, Inherited = true )]
    internal sealed class LocalizedDisplayNameAttribute : DisplayNameAttribute
    {
        /// <summary>
        /// Uses the parameterless base constructor; the display name comes only from the override
        /// below.
        /// </summary>
        public LocalizedDisplayNameAttribute( string resourceName )
        {
            this.resourceName = resourceName;
        }

        bool loaded;
        string resourceName;
        string displayName;

        public override string DisplayName
        {
            get
            {
                if ( !this.loaded )
                {
                    this.loaded = true;
                    // Unlike the other attributes, this one allows customized text; a missing
                    // resource gives an empty display name.
                    this.displayName = SR.GetString( this.resourceName );
                }
                return this.displayName;
            }
        }
    }
    #endregion // LocalizedDisplayNameAttribute
}

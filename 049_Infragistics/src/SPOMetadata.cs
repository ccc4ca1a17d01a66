using System;

namespace Infragistics
{
	/// <summary>
	/// Wraps a JSON object passed to the base class and exposes user details as read-only
	/// properties, each of which looks up its own key on every access rather than caching a value.
	/// </summary>
	public class SharePointUser : BackingStoreObjectBase
    {
        #region Constructor
        public SharePointUser( CPJSONObject json )
            : base( json )
        {
        }
        #endregion
        
        #region Properties

        public string LoginName
        {
            get
            {
                return ResolveStringForKey( "LoginName" );
            }
        }

        public string Email
        {
            get
            {
                return ResolveStringForKey( "Email" );
            }
        }

        public string Title
        {
            get
            {
                return ResolveStringForKey( "Title" );
            }
        }
        #endregion
    }

    /// <summary>
    /// Read-only view of a field definition built on the same JSON wrapper; most properties return
    /// one key each, while Format combines two keys.
    /// </summary>
    public class SharePointField: BackingStoreObjectBase
    {
        #region Constructor
        public SharePointField( CPJSONObject json )
            : base( json )
        {
        }
        #endregion

        #region Properties

        public string EntityPropertyName
        {
            get
            {
                return ResolveStringForKey( "EntityPropertyName" );
            }
        }

        public int FieldTypeKind
        {
            get
            {
                return ResolveIntegerForKey( "FieldTypeKind" );
            }
        }

        /// <summary>
        /// Returns null unless TypeAsString is "DateTime"; for such fields a DisplayFormat of 0
        /// gives "DateOnly" and any other value gives "DateTime", so TypeAsString "DateTime" with
        /// DisplayFormat 1 yields "DateTime".
        /// </summary>
        public string Format
        {
            get
            {
                string result = null;

                // String equality here is ordinal and case-sensitive, so "datetime" or any other
                // casing makes Format null.
                if ( TypeAsString == "DateTime" )
                {
                    // DisplayFormat is read only for DateTime fields, so its value has no effect
                    // on other field types.
                    int format = ResolveIntegerForKey( "DisplayFormat" );
                    if ( format != 0 )
                    {
                        result = "DateTime";
                    }
                    else
                    {
                        result = "DateOnly";
                    }
                }

                return result;
            }
        }

        public string TypeAsString
        {
            get
            {
                return ResolveStringForKey( "TypeAsString" );
            }
        }

        public string StaticName
        {
            get
            {
                return ResolveStringForKey( "StaticName" );
            }
        }

        public string Title
        {
            get
            {
                return ResolveStringForKey( "Title" );
            }
        }
        #endregion 
    }

    /// <summary>
    /// Adds calculated-column keys to the inherited field properties, all read from the same JSON
    /// object, so Format and TypeAsString still apply unchanged.
    /// </summary>
    public class SharePointFieldCalculated : SharePointField
    {
        #region Constructor
        public SharePointFieldCalculated( CPJSONObject json )
            : base( json )
        {
        }
        #endregion

        #region Properties

        /// <summary>
        /// DateFormat and OutputType come back as the raw integers from the JSON, with no mapping
        /// to names.
        /// </summary>
        public int DateFormat
        {
            get 
            {
                return ResolveIntegerForKey( "DateFormat" );
            }
        }

        public string Formula
        {
            get
            {
                return ResolveStringForKey( "Formula" );
            }
        }

        public int OutputType
        {
            get
            {
                return ResolveIntegerForKey( "OutputType" );
            }
        }
        #endregion
    }
}

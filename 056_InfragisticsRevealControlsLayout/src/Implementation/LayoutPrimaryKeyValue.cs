/*
 * Represents a row key as an array of values with an optional parallel array of key names, and
 * gives it value-based equality and hashing so it can serve as a dictionary key. Equals and
 * GetHashCode look only at the values; the names matter only in choosing the single-value
 * comparison path. CreateIdentityKey and the one-object constructor both wrap a single item with
 * no names. The explicit ExternalObject property hands out the public wrapper, building one
 * through CreateExternalObject when the field is unset.
 */
namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    using System;

    #region Using Directives

    #endregion // Using Directives

    [System.Runtime.CompilerServices.DontHide]
    [System.Runtime.CompilerServices.Widget]
    [System.Runtime.CompilerServices.JsonAPIMarshalByValue]
    [System.Runtime.CompilerServices.TSEmitModuleDefinitions]
    internal class LayoutPrimaryKeyValue : System.Runtime.CompilerServices.IWidgetInternalObject
    {
        #region Fields

        private string[] _primaryKey;
        private object[] _primaryKeyValue;

        #endregion // Fields

        #region Constructors

        public LayoutPrimaryKeyValue(string[] primaryKey, object[] primaryKeyValue)
        {
            this._primaryKey = primaryKey;
            this._primaryKeyValue = primaryKeyValue;
        }

        public LayoutPrimaryKeyValue(object[] primaryKeyValue)
        {
            this._primaryKey = null;
            this._primaryKeyValue = primaryKeyValue;
        }

        /// <summary>
        /// Boxes the single value into a one-element array, so it goes through the same paths in
        /// Equals and GetHashCode as a one-element array.
        /// </summary>
        public LayoutPrimaryKeyValue(object primaryKeyValue)
        {
            this._primaryKey = null;
            this._primaryKeyValue = new object[] { primaryKeyValue };
        }

        #endregion // Constructors

        #region Properties

        [System.Runtime.CompilerServices.DontObfuscate]
        public string[] Key
        {
            get { return this._primaryKey; }
            set { this._primaryKey = value; }
        }

        [System.Runtime.CompilerServices.DontObfuscate]
        [System.Runtime.CompilerServices.JsonAPITreatAsCollection]
        [System.Runtime.CompilerServices.BlazorByValueArray]
        public object[] Value
        {
            get { return this._primaryKeyValue; }
            set { this._primaryKeyValue = value; }
        }

        #endregion // Properties

        #region Methods

        [System.Runtime.CompilerServices.DontObfuscate]
        public static LayoutPrimaryKeyValue CreateIdentityKey(object item)
        {
            return new LayoutPrimaryKeyValue(null, new object[] { item });
        }

        #region Compare

        /// <summary>
        /// Names are never compared, so two keys with different Key arrays but equal values are
        /// equal. Two null value arrays count as equal, and value arrays of different lengths as
        /// unequal.
        /// </summary>
        public override bool Equals(object other)
        {
            LayoutPrimaryKeyValue otherKey = other as LayoutPrimaryKeyValue;
            if (otherKey == null)
            {
                return false;
            }
            if (otherKey._primaryKeyValue == null &&
                this._primaryKeyValue == null)
            {
                return true;
            }
            if (otherKey._primaryKeyValue.Length != this._primaryKeyValue.Length)
            {
                return false;
            }

            // When neither side has names and each holds one value, the values are compared with
            // the object == operator, which is reference equality: two separately boxed equal
            // numbers do not match on this path, while the loop below compares through
            // object.Equals.
            if (this._primaryKey == null &&
                otherKey._primaryKey == null &&
                this._primaryKeyValue.Length == 1 &&
                otherKey._primaryKeyValue.Length == 1)
            {
                return this._primaryKeyValue[0] == otherKey._primaryKeyValue[0];
            }

            for (int i = 0; i < this._primaryKeyValue.Length; i++)
            {
                if (AreEqual(this._primaryKeyValue[i], otherKey._primaryKeyValue[i]) == false)
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Returns true for two nulls and false when only the first is null; any other pair goes to
        /// object.Equals, which also handles a null second value.
        /// </summary>
        private bool AreEqual(object v1, object v2)
        {
            if (v1 == null &&
                v2 == null)
            {
                return true;
            }
            if (v1 == null &&
                v2 != null)
            {
                return false;
            }
            return object.Equals(v1, v2);
        }
        #endregion // Compare


        [System.Runtime.CompilerServices.TSSuppressWidgetMember]
        public override int GetHashCode()
        {
            if (this._primaryKeyValue == null ||
                this._primaryKeyValue.Length == 0)
            {
                return 0;
            }

            int code = 0;
            code = GetSubHashCode(this._primaryKeyValue[0]);
            for (int i = 1; i < this._primaryKeyValue.Length; i++)
            {
                code = ((int)(code * 17) + GetSubHashCode(this._primaryKeyValue[i]));
            }
            return code;
        }

        /// <summary>
        /// Null elements contribute 0, so keys containing nulls can still be hashed.
        /// </summary>
        private int GetSubHashCode(object val_)
        {
            if (val_ == null)
            {
                return 0;
            }
            return val_.GetHashCode();
        }

        #region ExternalObject

        internal Infragistics.Reveal.Controls.Layouts.LayoutPrimaryKeyValue ExternalObject;

        /// <summary>
        /// Returns the stored wrapper when the field is set, otherwise a wrapper from
        /// CreateExternalObject.
        /// </summary>
        object System.Runtime.CompilerServices.IWidgetInternalObject.ExternalObject
        {
            get
            {
                return this.ExternalObject ?? this.CreateExternalObject();
            }
        }

        internal virtual Infragistics.Reveal.Controls.Layouts.LayoutPrimaryKeyValue CreateExternalObject()
        {
            var obj = new Infragistics.Reveal.Controls.Layouts.LayoutPrimaryKeyValue(this);
            obj.OnImplementation_PropertyChanged(string.Empty);
            return obj;
        }

        #endregion // ExternalObject

        #endregion // Methods
    }
}

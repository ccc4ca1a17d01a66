/*
 * Holds a list of strings taken from a list-valued attribute. Parse builds the list through
 * ParseList, and ToXLSX joins it back with single spaces. Both public entry points only forward to
 * the internal methods that do the work.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.SML {
    internal class ST_Sqref {

        /// <summary>
        /// Stays null when ParseList returns null, and ToXLSX then returns null.
        /// </summary>
        private List<string> _list = null;

        public List<string> List {
            get {
                return this._list;
            }
            set {
                this._list = value;
            }
        }

        #region Parsing methods

        internal static ST_Sqref Parse( string attributeValue ) {
            return ST_Sqref.ParseInternal( attributeValue );
        }

        #endregion // Parsing methods

        #region XLSX methods

        internal string ToXLSX( ) {
            return this.ToXLSXInternal( );
        }

        #endregion // XLSX methods

        #region Internal methods

        internal static ST_Sqref ParseInternal( string attributeValue ) {
            ST_Sqref instance = new ST_Sqref( );

            // The identity delegate keeps every item as the string ParseList produced.
            List<string> splitValues = XmlNamespaceDefinitionBase.ParseList<string>(
                attributeValue,
                delegate( string item )
                {
                    return item;
                } );
            if ( splitValues != null ) {
                // A new list, sized to the item count, receives the same items and is separate
                // from the list ParseList returned.
                instance.List = new List<string>( splitValues.Count<string>( ) );
                foreach ( string splitValue in splitValues ) {
                    instance.List.Add( splitValue );
                }
            }

            return instance;
        }

        internal string ToXLSXInternal( ) {
            if ( this.List == null )
                return null;

            StringBuilder stringBuilder = new StringBuilder( );

            // listIndex is the last valid index. For an empty list it is -1, so the loop is
            // skipped and the result is an empty string. For ["A1", "B2"] the result is "A1 B2",
            // with no trailing space.
            for ( int listIndex = this.List.Count - 1, index = 0; index <= listIndex; index++ ) {
                string currentString = this.List[ index ];

                stringBuilder.Append( currentString );

                if ( index < listIndex ) {
                    stringBuilder.Append( " " );
                }
            }

            return stringBuilder.ToString( );
        }

        #endregion // Internal methods

    }
}

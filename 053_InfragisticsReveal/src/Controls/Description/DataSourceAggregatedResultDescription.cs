/*
 * Describes one aggregated result from a data source: an item reference, a transaction type, an
 * array of key names and a values reference. Its metadata class builds a standalone table that
 * does not build on any base FillMetadata. Register records both a constructor and that table
 * under "DataSourceAggregatedResult".
 */
namespace Infragistics.Reveal.Controls.Description
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Collections.Generic;
    using System.ComponentModel;
    
    
    [DontHideAttribute()]
    [DontObfuscateAttribute()]
    public class DataSourceAggregatedResultDescription : Description
    {
        
        private string _itemRef;
        
        private string _transactionType;
        
        /// <summary>
        /// The setter stores the caller's array reference, so later element edits change this
        /// description without calling MarkDirty.
        /// </summary>
        private string[] _keys;
        
        private string _valuesRef;

        /// <summary>
        /// A static flag fixed at true. FillMetadata gives "__marshalByValue" a Boolean entry, and
        /// the alias below repeats the Type string.
        /// </summary>
        [DontObfuscateAttribute()]
        private static bool __marshalByValue = true;

        [DontObfuscateAttribute()]
        private static string __marshalByValueAlias = "DataSourceAggregatedResult";

        [ClientNameAttribute( "itemRef" )]
        public string ItemRef
        {
            get
            {
                return this._itemRef;
            }
            set
            {
                this._itemRef = value;
                this.MarkDirty("ItemRef");
            }
        }
        
        [ClientNameAttribute("transactionType")]
        public string TransactionType
        {
            get
            {
                return this._transactionType;
            }
            set
            {
                this._transactionType = value;
                this.MarkDirty("TransactionType");
            }
        }
        
        [ClientNameAttribute("keys")]
        public string[] Keys
        {
            get
            {
                return this._keys;
            }
            set
            {
                this._keys = value;
                this.MarkDirty("Keys");
            }
        }
        
        [ClientNameAttribute("valuesRef")]
        public string ValuesRef
        {
            get
            {
                return this._valuesRef;
            }
            set
            {
                this._valuesRef = value;
                this.MarkDirty("ValuesRef");
            }
        }

        /// <summary>
        /// Declared virtual rather than override. It returns the same literal as the alias field
        /// and the registration key.
        /// </summary>
        public virtual string Type
        {
            get
            {
                return "DataSourceAggregatedResult";
            }
        }
    }
    
    public class DataSourceAggregatedResultDescriptionMetadata
    {
        
        private static System.Collections.Generic.Dictionary<string, string> _metadata;
        
        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
			{
				_metadata = new Dictionary<string,string>();
				DataSourceAggregatedResultDescriptionMetadata.FillMetadata(_metadata);
            }

			if ( context.HasMetadata( _metadata ) )
			{
				return;
			}
			context.MarkSeen(_metadata);
        }
		internal static void FillMetadata(System.Collections.Generic.Dictionary<string, string> metadata)
        {
            // Written without calling any base FillMetadata, so only these entries exist.
            // TransactionType lists Add, Update and Delete, though the property stores any string.
            metadata["__marshalByValue"] = "Boolean";
            metadata["ItemRef"] = "(w:Item,wf:Item)DataRef";
            metadata["TransactionType"] = "ExportedType:string:TransactionType";
            metadata["TransactionType@names"] = "Add;Update;Delete";
            metadata["Keys"] = "Array:string";
            metadata["ValuesRef"] = "(w:Values,wf:Values)DataRef:object";
        }
        public static void Register(TypeDescriptionContext context)
        {
            DataSourceAggregatedResultDescriptionMetadata.EnsureMetadata(context);
			context.RegisterDescriptionConstructor("DataSourceAggregatedResult", new System.Func<object>(() => 
                    {
                        return new DataSourceAggregatedResultDescription();
                    }));
			context.Register("DataSourceAggregatedResult", _metadata);
        }
    }
}

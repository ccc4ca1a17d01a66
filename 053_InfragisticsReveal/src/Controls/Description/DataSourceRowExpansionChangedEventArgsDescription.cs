/*
 * Registers a description for a row expansion change event that has no properties of its own. Only
 * the Type name is defined, and the metadata table stays empty.
 */
namespace Infragistics.Reveal.Controls.Description
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Collections.Generic;
    using System.ComponentModel;
    
    
    [DontHideAttribute()]
    [DontObfuscateAttribute()]
    public class DataSourceRowExpansionChangedEventArgsDescription : Description
    {
        
        public virtual string Type
        {
            get
            {
                return "DataSourceRowExpansionChangedEventArgs";
            }
        }
    }
    
    public class DataSourceRowExpansionChangedEventArgsDescriptionMetadata
    {
        
        private static System.Collections.Generic.Dictionary<string, string> _metadata;
        
        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            if (_metadata == null)
			{
				_metadata = new Dictionary<string,string>();
				DataSourceRowExpansionChangedEventArgsDescriptionMetadata.FillMetadata(_metadata);
            }

			if ( context.HasMetadata( _metadata ) )
			{
				return;
			}
			context.MarkSeen(_metadata);
        }
		/// <summary>
		/// Adds nothing, so Register passes an empty but non-null dictionary to the context.
		/// </summary>
		internal static void FillMetadata(System.Collections.Generic.Dictionary<string, string> metadata)
        {
        }
        public static void Register(TypeDescriptionContext context)
        {
            // The constructor and the metadata are registered under the same key that Type
            // returns.
            DataSourceRowExpansionChangedEventArgsDescriptionMetadata.EnsureMetadata(context);
			context.RegisterDescriptionConstructor("DataSourceRowExpansionChangedEventArgs", new System.Func<object>(() => 
                    {
                        return new DataSourceRowExpansionChangedEventArgsDescription();
                    }));
			context.Register("DataSourceRowExpansionChangedEventArgs", _metadata);
        }
    }
}

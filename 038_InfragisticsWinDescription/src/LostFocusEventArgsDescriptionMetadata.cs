using System;
using System.Collections.Generic;

using Infragistics.Win;
using Infragistics.Controls;

namespace Infragistics.Win.Description
{
	/// <summary>
	/// Provides methods to fill and register the necessary types for the LostFocusEventArgsDescription
	/// </summary> 
	public class LostFocusEventArgsDescriptionMetadata
	{
	    #region Type Property Meta Data Methods
        # region EnsureMetadata Method

        /// <summary>
        /// Ensures that the meta data has already been created.
        /// </summary>
        /// <param name="context">The context that the meta data is being created for</param>
        private static void EnsureMetadata(TypeDescriptionContext context)
        {
            // Built lazily on first use and shared by every context; there is no locking, so
            // concurrent first calls may each build a dictionary.
            if (_metadata == null)
            {
                _metadata = new Dictionary<String, String>();
                
                FillMetadata(_metadata);
            }

            // The dictionary instance is the identity key; skipping when the context already holds
            // it keeps repeated registration with the same context from marking it twice.
            if(context.HasMetadata(_metadata))
            return;

            context.MarkSeen(_metadata);
        }

        #endregion //EnsureMetadata Method

        #region FillMetadata Method

        /// <summary>
        /// Creates the meta data and stores it in the passed in dictionary.
        /// </summary>
        /// <param name="metadata">The dictionary to store the meta data in.</param>
        internal static void FillMetadata(Dictionary<String, String> metadata)
        {
        }

        #endregion //FillMetadata Method

        #region Register Method

        /// <summary>
        /// Creates the meta data if necessary and registers it with the description manager.
        /// </summary>
        public static void Register(TypeDescriptionContext context)
        {
            EnsureMetadata(context);

           
            // The constructor is registered under the same name as the metadata below.
            context.RegisterDescriptionConstructor("LostFocusEventArgs", () => new LostFocusEventArgsDescription()); 

			// Must follow EnsureMetadata, which guarantees _metadata is non-null here.
			context.Register("LostFocusEventArgs", _metadata);
        }

        #endregion //Register Method

        #endregion //Type Property Meta Data Methods

		/// <summary>
		/// Shared across all contexts once created.
		/// </summary>
		private static Dictionary<String, String> _metadata;
	}
}

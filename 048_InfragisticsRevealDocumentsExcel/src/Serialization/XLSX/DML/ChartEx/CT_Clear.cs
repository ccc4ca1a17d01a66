/*
 * Collects four kinds of cached geographic query results, one list per kind, for a reader to fill
 * one child element at a time through the explicit ISupportSetProperty.SetProperty implementation.
 * The constructor creates all four lists up front, and their private setters keep outside code
 * from swapping them, so callers can read or append without null checks. Each property id appends
 * to its own list; any id the switch does not name is ignored. Reading attributes and writing XML
 * are handled elsewhere, not here.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	/// <summary>
	/// Holds the cached results of the geographic queries.
	/// </summary>
	internal class CT_Clear : ISupportSetProperty
	{
		#region Members
		#endregion //Members
	
		/// <summary>
		/// Provides access to the current CT_Clear as ISupportSetProperty
		/// </summary>
		ISupportSetProperty ISetProps { get { return this; } }
		
		#region Partial Classes

		#endregion //Partial Classes

		#region Constructor
		/// <summary>
		/// The lists must exist before the first SetProperty call, because each case casts the
		/// property and calls Add on it directly.
		/// </summary>
		public CT_Clear()
		 {
            this.GeoChildEntitiesQueryResults = new List<CT_GeoChildEntitiesQueryResult>();
            this.GeoDataEntityQueryResults = new List<CT_GeoDataEntityQueryResult>();
            this.GeoDataPointToEntityQueryResults = new List<CT_GeoDataPointToEntityQueryResult>();
            this.GeoLocationQueryResults = new List<CT_GeoLocationQueryResult>();
        }
		#endregion //Constructor
		
		#region ISetProperty Methods

		/// <summary>
		/// Each call appends, so list order follows call order and a repeated value is stored
		/// twice. The value is converted with as, so a value of the wrong type is added as a null
		/// entry instead of throwing.
		/// </summary>
		void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
		{
			// Ids for other elements match no case and leave every list unchanged.
			switch (propId)
			{
				case ElementPropertyIds.GeoChildEntitiesQueryResults:
					((List<CT_GeoChildEntitiesQueryResult>)this.GeoChildEntitiesQueryResults).Add(value as CT_GeoChildEntitiesQueryResult);
					break;
				
				case ElementPropertyIds.GeoDataEntityQueryResults:
					((List<CT_GeoDataEntityQueryResult>)this.GeoDataEntityQueryResults).Add(value as CT_GeoDataEntityQueryResult);
					break;
				
				case ElementPropertyIds.GeoDataPointToEntityQueryResults:
					((List<CT_GeoDataPointToEntityQueryResult>)this.GeoDataPointToEntityQueryResults).Add(value as CT_GeoDataPointToEntityQueryResult);
					break;
				
				case ElementPropertyIds.GeoLocationQueryResults:
					((List<CT_GeoLocationQueryResult>)this.GeoLocationQueryResults).Add(value as CT_GeoLocationQueryResult);
					break;
				
			}
		}
		#endregion //ISetProperty Methods
			
		#region Public Properties
        /// <summary>
        /// Gets a list of CT_GeoLocationQueryResult 
        /// </summary>
        public List<CT_GeoLocationQueryResult> GeoLocationQueryResults { get; private set; }
        /// <summary>
        /// Gets a list of CT_GeoDataEntityQueryResult 
        /// </summary>
        public List<CT_GeoDataEntityQueryResult> GeoDataEntityQueryResults { get; private set; }
        /// <summary>
        /// Gets a list of CT_GeoDataPointToEntityQueryResult 
        /// </summary>
        public List<CT_GeoDataPointToEntityQueryResult> GeoDataPointToEntityQueryResults { get; private set; }
        /// <summary>
        /// Gets a list of CT_GeoChildEntitiesQueryResult 
        /// </summary>
        public List<CT_GeoChildEntitiesQueryResult> GeoChildEntitiesQueryResults{ get; private set; }
        
		#endregion //Public Properties
		
		
	
        #region Util methods

        /// <summary>
        /// Returns the name of the type.
        /// </summary>
        public override string ToString()
        {
            // Returns the runtime type name, for example CT_Clear, or the subclass name for a
            // derived instance.
            Type type = this.GetType();
            if (type != null)
                return type.Name;
            return base.ToString();
        }
        #endregion //Util methods
	}
}

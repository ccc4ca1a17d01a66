using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	/// <summary>
	/// Contains the geo location query and the resulting geo location.
	/// </summary>
	internal class CT_GeoLocationQueryResult : ISupportSetProperty
	{
		#region Members
		CT_GeoLocationQuery geoLocationQueryField;
		CT_GeoLocations geoLocationsField;
		#endregion //Members
	
		/// <summary>
		/// Provides access to the current CT_GeoLocationQueryResult as ISupportSetProperty
		/// </summary>
		ISupportSetProperty ISetProps { get { return this; } }
		
		#region Partial Classes

		#endregion //Partial Classes

		#region Constructor
		public CT_GeoLocationQueryResult() : base() { }
		#endregion //Constructor
		
		#region ISetProperty Methods

		void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				// Each child replaces any earlier one of the same kind; other ids are ignored.
				case ElementPropertyIds.GeoLocationQuery:
					this.GeoLocationQuery = value as CT_GeoLocationQuery;
					break;
				
				case ElementPropertyIds.GeoLocations:
					// A value of another type is stored as null through the as cast.
					this.GeoLocations = value as CT_GeoLocations;
					break;
				
			}
		}
		#endregion //ISetProperty Methods
			
		#region Public Properties
		/// <summary>
		/// Gets or sets the geoLocationQuery
		/// </summary>
        public CT_GeoLocationQuery GeoLocationQuery
        {
            get { return this.geoLocationQueryField; }
            set { this.geoLocationQueryField = value; }
        }

		/// <summary>
		/// Gets or sets the geoLocations
		/// </summary>
        public CT_GeoLocations GeoLocations
        {
            get { return this.geoLocationsField; }
            set { this.geoLocationsField = value; }
        }
		#endregion //Public Properties

        #region Util methods

        /// <summary>
        /// Returns the name of the type.
        /// </summary>
        public override string ToString()
        {
            Type type = this.GetType();
            if (type != null)
                return type.Name;
            return base.ToString();
        }
        #endregion //Util methods
	}
}

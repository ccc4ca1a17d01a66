using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	/// <summary>
	/// Contains the entity query information and the return information about a mapped geographic location.
	/// </summary>
	internal class CT_GeoDataEntityQueryResult : ISupportSetProperty
	{
		#region Members
		CT_GeoDataEntityQuery geoDataEntityQueryField;
		CT_GeoData geoDataField;
		#endregion //Members
	
		/// <summary>
		/// Provides access to the current CT_GeoDataEntityQueryResult as ISupportSetProperty
		/// </summary>
		ISupportSetProperty ISetProps { get { return this; } }
		
		#region Partial Classes

		#endregion //Partial Classes

		#region Constructor
		public CT_GeoDataEntityQueryResult() : base() { }
		#endregion //Constructor
		
		#region ISetProperty Methods

		void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
		{
			// Each child replaces the earlier one, so only the last GeoData or query element is
			// kept; other ids are ignored.
			switch (propId)
			{
				case ElementPropertyIds.GeoData:
					// A value of another type is stored as null through the as cast.
					this.GeoData = value as CT_GeoData;
					break;
				
				case ElementPropertyIds.GeoDataEntityQuery:
					this.GeoDataEntityQuery = value as CT_GeoDataEntityQuery;
					break;
				
			}
		}
		#endregion //ISetProperty Methods
			
		#region Public Properties
		/// <summary>
		/// Gets or sets the geoDataEntityQuery
		/// </summary>
        public CT_GeoDataEntityQuery GeoDataEntityQuery
        {
            get { return this.geoDataEntityQueryField; }
            set { this.geoDataEntityQueryField = value; }
        }

		/// <summary>
		/// Gets or sets the geoData
		/// </summary>
        public CT_GeoData GeoData
        {
            get { return this.geoDataField; }
            set { this.geoDataField = value; }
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

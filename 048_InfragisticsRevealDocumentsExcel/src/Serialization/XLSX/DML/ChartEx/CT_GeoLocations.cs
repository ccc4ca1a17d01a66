using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
	/// <summary>
	/// Specifies the geographic location returned for the queried geo location.
	/// </summary>
	internal class CT_GeoLocations : ISupportSetProperty
	{
		#region Members
		CT_GeoLocation geoLocationField;
		#endregion //Members
	
		/// <summary>
		/// Provides access to the current CT_GeoLocations as ISupportSetProperty
		/// </summary>
		ISupportSetProperty ISetProps { get { return this; } }
		
		#region Partial Classes

		#endregion //Partial Classes

		#region Constructor
		public CT_GeoLocations() : base() { }
		#endregion //Constructor
		
		#region ISetProperty Methods

		void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				// Holds a single location; a second GeoLocation child replaces the first.
				case ElementPropertyIds.GeoLocation:
					// A value of another type is stored as null through the as cast.
					this.GeoLocation = value as CT_GeoLocation;
					break;
				
			}
		}
		#endregion //ISetProperty Methods
			
		#region Public Properties
		/// <summary>
		/// Gets or sets the geoLocation
		/// </summary>
        public CT_GeoLocation GeoLocation
        {
            get { return this.geoLocationField; }
            set { this.geoLocationField = value; }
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

using Infragistics.ReportPlus.CompressionUtility;

namespace Infragistics.ReportPlus.DashboardModel
{
    /// <summary>
    /// A structure that specifies a location and a size of an excel range datas.
    /// </summary>
    public class ExcelRange : IDashboardModelObject, IJSONSerializable
    {
        /// <summary>
        /// X coordinate at which a location of the data begins.
        /// </summary>
        public int LocationX { get; set; }

        /// <summary>
        /// Length of a region in the x axis starting from LocationX (inclusive).
        /// </summary>
        public int LengthX { get; set; }

        /// <summary>
        /// Y coordinate at which a location of the data begins.
        /// </summary>
        public int LocationY { get; set; }

        /// <summary>
        /// Length of a region in the y axis starting from LocationY (inclusive).
        /// </summary>
        public int LengthY { get; set; }


        /// <summary>
        /// Default constructor.
        /// </summary>
        public ExcelRange()
        {
          
        }

        /// <summary>
        /// A copy constructor.
        /// </summary>
        /// <param name="other"></param>
        public ExcelRange(ExcelRange other)
        {
            // All four values are plain ints, so the copy is fully independent.
            LocationX = other.LocationX;
            LengthX = other.LengthX;
            LocationY = other.LocationY;
            LengthY = other.LengthY;
        }

        /// <summary>
        /// A constructor for deserialization.
        /// </summary>
        /// <param name="json"></param>
        public ExcelRange(System.Collections.Generic.IReadOnlyDictionary<string, object> json)
        {
            // Values are taken as stored, with no check for negative positions or lengths.
            LocationX = DataLayer.JsonUtility.LoadInt(json, "LocationX");
            LengthX = DataLayer.JsonUtility.LoadInt(json, "LengthX");
            LocationY = DataLayer.JsonUtility.LoadInt(json, "LocationY");
            LengthY = DataLayer.JsonUtility.LoadInt(json, "LengthY");
        }

        
        /// <summary>
        /// Clone content
        /// </summary>
        public virtual object Clone()
        { 
            return new ExcelRange(this); 
        }

        /// <summary>
        /// Serializes the ExcelRange to JSON
        /// </summary>
        /// <returns></returns>
        public virtual System.Collections.Generic.Dictionary<string, object> ToJson()
        {
            System.Collections.Generic.Dictionary<string, object> excelDataJson = new System.Collections.Generic.Dictionary<string, object>();

            // Each length counts cells from its location inclusive. For example, LocationX 2 with
            // LengthX 3 covers columns 2, 3 and 4.
            DataLayer.JsonUtility.SaveInt(excelDataJson, "LocationX", LocationX);
            DataLayer.JsonUtility.SaveInt(excelDataJson, "LengthX", LengthX);
            DataLayer.JsonUtility.SaveInt(excelDataJson, "LocationY", LocationY);
            DataLayer.JsonUtility.SaveInt(excelDataJson, "LengthY", LengthY);

            return excelDataJson;
        }
        /// <summary>
        /// Load from JSON
        /// </summary>
        /// <param name="json"></param>
        /// <returns></returns>
        public static ExcelRange FromJson(System.Collections.Generic.IReadOnlyDictionary<string, object> json)
        {
            return new ExcelRange(json);
        }

        /// <summary>
        /// Swap returns a new range with the axes exchanged and leaves this one unchanged. For
        /// example, X 1/length 4 and Y 10/length 2 become X 10/length 2 and Y 1/length 4.
        /// </summary>
        public ExcelRange Swap()
        {
            return new ExcelRange
            {
                LocationX = this.LocationY,
                LocationY = this.LocationX,
                LengthX = this.LengthY,
                LengthY = this.LengthX
            };
        }
    }
}

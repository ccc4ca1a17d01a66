using System.Diagnostics.CodeAnalysis;
namespace Infragistics.ReportPlus.DataLayer.Engine
{   
    /// <summary>
    /// Class to encapsulate data set field.
    /// </summary>    
    public class DatasetField
    {
        /// <summary>
        /// Initializes new data set field with specified name and data type.
        /// </summary>
        /// <param name="fieldName">Name d field.</param>
        /// <param name="fieldType">Data type of the field.</param>
        public DatasetField (string fieldName, DashboardModel.DashboardDataType fieldType)
        {
            Name = fieldName;
            Type = fieldType;
        }

        /// <summary>
        /// Data type of the field.
        /// </summary>
        public DashboardModel.DashboardDataType Type { get; private set; }

        /// <summary>
        /// Name of the field.
        /// </summary> 
        public string Name { get; private set; }

        /// <summary>
        /// Label of the field.
        /// </summary>
        public string Label { get; set; }

        /// <summary>
        /// Date format of the field.
        /// </summary>
        public string DateFormat { get; set; }

        /// <summary> 
        /// Expression of the field.
        /// </summary>
        public string Expression { get; set; }

        /// <summary>
        /// Specifies if the field is part of the primary key.     
        /// </summary> 
        public bool PrimaryKey { get; set; }
    }
}

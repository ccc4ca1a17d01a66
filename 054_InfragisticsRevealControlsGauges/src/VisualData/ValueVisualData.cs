namespace Infragistics.Reveal.Controls.Gauges.VisualData
{
    /// <summary>
    /// The ValueVisualData represents all information in the visual data for the actual value in a bullet graph.
    /// </summary>
    [System.Runtime.CompilerServices.DontObfuscateAttribute]
    public class ValueVisualData : ToolTipItemVisualData
    {
        /// <summary>
        /// Gets or sets the drawn value of the ValueVisualData.
        /// </summary>
        public double Value { get; set; }

        /// <summary>
        /// Override this in subclasses to serialize inside an object. 
        /// </summary>
        public override string Serialize()
        {
            // Writes "{ value: 42.5, type: 'value'}". The number is formatted with the current
            // culture, so the decimal mark can differ.
            return "{ value: " + this.Value.ToString() + ", type: '" + this.Type + "'}";
        }

        public override string Type
        {
            get
            {
                return "value";
            }
        }
    }
}

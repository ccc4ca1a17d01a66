namespace Infragistics.Reveal.Controls.Gauges.VisualData
{
    /// <summary>
    /// The BulletGraphTargetValueVisualData represents all information in the visual data for the target value in a bullet graph.
    /// </summary>
    [System.Runtime.CompilerServices.DontObfuscateAttribute]
    public class BulletGraphTargetValueVisualData : ToolTipItemVisualData
    {
        /// <summary>
        /// Gets or sets the drawn value of the BulletGraphTargetValueVisualData.
        /// </summary>
        public double Value { get; set; }

        /// <summary>
        /// Override this in subclasses to serialize inside an object. 
        /// </summary>
        public override string Serialize()
        {
            // Writes an object literal like "{ value: 42.5, type: 'targetValue'}". ToString uses
            // the current culture, so the decimal separator can be a comma.
            return "{ value: " + this.Value.ToString() + ", type: '" + this.Type + "'}";
        }

        public override string Type
        {
            get
            {
                return "targetValue";
            }
        }
    }
}

namespace Infragistics.Olap.FlatData
{
    /// <summary>
    /// Represents an OlapElementDescriptorBase
    /// </summary>
    public class OlapElementDescriptorBase
    {
        string caption;

        /// <summary>
        /// A null or empty caption means Caption falls back to Name and HasCaption is false.
        /// </summary>
        internal OlapElementDescriptorBase(string name, string caption = null)
        {
            this.Name = name;
            this.caption = caption;
        }

        /// <summary>
        /// Gets the name of the element descriptor
        /// </summary>
        public string Name { get; private set; }

        /// <summary>
        /// Gets/sets the caption of the element descriptor
        /// </summary>
        public string Caption
        {
            get
            {
                if (!string.IsNullOrEmpty(this.caption))
                    return this.caption;
                return this.Name;
            }
            set
            {
                this.caption = value;
            }
        }

        /// <summary>
        /// Gets a flag indicating whether an explicit caption was indicated, or if the descriptor will use the Name as its caption
        /// </summary>
        public bool HasCaption
        {
            get
            {
                return !string.IsNullOrEmpty(this.caption);
            }
        }

        /// <summary>
        /// Returns the string representation of the descriptor
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            if(!this.HasCaption)
                return this.Name;
            // Shows "Caption (Name)" only when an explicit caption is set. For example, "Sales
            // Total (Sales)".
            return string.Format("{0} ({1})", this.Caption, this.Name);
        }
    }
}

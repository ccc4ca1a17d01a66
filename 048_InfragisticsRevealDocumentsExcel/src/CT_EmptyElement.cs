using System;using System.Collections.Generic;using System.Linq;using System.Text;namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML {
    /// <summary>
    /// Holds no data and stands for an element whose only meaning is that it is present.
    /// </summary>
    internal class CT_EmptyElement
    {
#region ToString Method
        /// <summary>
        /// Returns the name of this Type
        /// </summary>
        /// <returns>The name of this Type.</returns>
        public override string ToString()
        {
            Type itemType = this.GetType();

            if (itemType != null)
                return itemType.Name;
            else
                return base.ToString();
        }
#endregion ToString Method
    }
}

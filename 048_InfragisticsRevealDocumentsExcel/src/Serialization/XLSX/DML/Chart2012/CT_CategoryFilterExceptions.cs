using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart2012
{
	/// <summary>
	/// Collects category filter exception entries; the list starts null and is created when the first entry arrives.
	/// </summary>
	internal class CT_CategoryFilterExceptions : ISupportSetProperty
	{
        private List<CT_CategoryFilterException> categoryFilterExceptionField;

        public CT_CategoryFilterExceptions()
        {
        }

        public List<CT_CategoryFilterException> CategoryFilterException
		{
			get { return this.categoryFilterExceptionField; }
			set { this.categoryFilterExceptionField = value; }
		}

        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.CategoryFilterException:
                    // Adds to the list, creating it when the first entry arrives. A value of the
                    // wrong type is added as null.
                    if (this.categoryFilterExceptionField == null)
                        this.categoryFilterExceptionField = new List<CT_CategoryFilterException>();
                    CategoryFilterException.Add(value as Chart2012.CT_CategoryFilterException);
                    break;
            }
        }

        public override string ToString()
        {
            Type t = this.GetType();
            if (t == null)
                return base.ToString();

            return t.Name;
        }
    }
}

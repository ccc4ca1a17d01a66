/*
 * Stores a single Sqref string, set through SetProperty, and holds no other state.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart2012
{
	internal class CT_LevelRef : ISupportSetProperty
	{
		private string sqrefField;

        public CT_LevelRef()
        {
        }

		public string Sqref
		{
			get { return this.sqrefField; }
			set { this.sqrefField = value; }
		}

		/// <summary>
		/// Ignores every id except Sqref. A non-string value stores null, and a repeated call keeps
		/// only the last value.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.Sqref:
					this.Sqref = value as string;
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

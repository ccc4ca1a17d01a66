/*
 * Declares no fields or properties, so an instance carries no data to read or write. ToString
 * returns the short class name "CT_TextBulletSizeFollowText".
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using System;

using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	/// <summary>
	/// CT_TextBulletSizeFollowText
	/// </summary>
	internal class CT_TextBulletSizeFollowText
	{
		#region Members
		#endregion Members

		#region Properties
		#endregion Properties

		#region Methods
		#region ToString
		public override string ToString()
		{
		    Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
		#endregion ToString
		#endregion Methods
	}
}

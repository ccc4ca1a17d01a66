/*
 * Carries no data: a grayscale effect is represented only by the presence of an instance, and
 * ToString reports its type name.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.Windows.Forms;
using System.Xml.XPath;
using System.Windows;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Rectangle = System.Drawing.Rectangle;
using Point = System.Drawing.Point;
using Size = System.Drawing.Size;
using Color = System.Drawing.Color;
using Matrix = System.Drawing.Drawing2D.Matrix;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    internal class CT_GrayscaleEffect
    {
        #region ToString

		/// <summary>
		/// Returns the type name of this object.
		/// </summary>
		/// <returns>A string.</returns>
		public override string ToString()
		{
			// Returns the simple runtime type name, for example CT_GrayscaleEffect.
			Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}

		#endregion  // ToString

		#region Constructor

		/// <summary>
		/// The constructor does nothing because the type has no fields.
		/// </summary>
		public CT_GrayscaleEffect()
		{
		}

		#endregion // Constructor
        
	}
}

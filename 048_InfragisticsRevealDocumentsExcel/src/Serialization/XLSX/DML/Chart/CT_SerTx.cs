using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// (Series Text).
	/// </summary>
	/// <remarks>
	/// <para class="body">This element specifies the text to use when referencing a given data series.</para>
	/// <para class="body">[Example: Consider a chart that specifies one series as the series text value: 
	/// <pre>
	/// &lt;tx&gt;
	///   &lt;strRef&gt;
	///     &lt;f&gt;Sheet1!$I$1&lt;/f&gt;
	///     &lt;strCache&gt;
	///       &lt;ptCount val="1"/&gt;
	///       &lt;pt idx="0"&gt;
	///         &lt;v&gt;Position&lt;/v&gt;
	///       &lt;/pt&gt;
	///     &lt;/strCache&gt;
	///   &lt;/strRef&gt;
	/// &lt;/tx&gt;
	/// </pre>
	/// This example specifies that the text for the series is contained in cell I1.</para>
	/// </remarks>
	/// <seealso cref="CT_SerAx"/>
    /// <seealso cref="CT_PieSer"/>
    /// <seealso cref="CT_ScatterSer"/>
    /// <seealso cref="CT_AreaSer"/>
    /// <seealso cref="CT_LineSer"/>
    /// <seealso cref="CT_BarSer"/> 
    /// <seealso cref="CT_Surface3DSer"/>
    /// <seealso cref="CT_RadarSer"/>
    /// <seealso cref="CT_BubbleSer"/>
    /// <seealso cref="CT_PieSer"/>
    /// <seealso cref="CT_DPt"/>
    /// <seealso cref="CT_SurfaceSer"/>
    /// <seealso cref="CT_StockSer"/>
	internal class CT_SerTx : ISupportSetProperty
	{
		#region Member Variables

		private object itemField;
		#endregion Member Variables

		#region Properties
		/// <summary>
		/// 
		/// </summary>
		public object Item
		{
			get
			{
				return this.itemField;
			}
			set
			{
				this.itemField = value;
			}
		}
		#endregion Properties

		#region SetProperty
		/// <summary>
		/// Sets a child element property on the element.
		/// </summary>
		/// <param name="propId">The id of the property to set.</param>
		/// <param name="value">The value to set.</param>
		void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
		{

			// A series text holds either a string reference or a literal value. Each child sets
			// its own property, and other ids are ignored.
			switch (propId)
			{
				case ElementPropertyIds.Unknown1606:
					// A value that is not a CT_StrRef leaves StrRef null.
					this.StrRef = value as CT_StrRef;
					break;
				case ElementPropertyIds.Unknown1818:
					// The literal text is stored as given. A non-string value leaves V null.
					this.V = value as string;
					break;
			}
        }
		#endregion //SetProperty
		#region ToString
		/// <summary>
		/// Returns the name of the type.
		/// </summary>
		/// <returns></returns>
		public override string ToString()
		{
			Type type = this.GetType();
			return (type != null) ? type.Name : base.ToString();
		}
		#endregion //ToString
		#region CT_StrRef

		/// <summary>
		/// (String Reference)
		/// </summary>
		public CT_StrRef StrRef { get; set; }
		#endregion // CT_StrRef

		#region V
		/// <summary>
		/// (Literal String Value)
		/// </summary>
		public string V { get; set; }
		#endregion // V
	}
}

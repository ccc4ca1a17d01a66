/*
 * Represents one string point of chart data: an index attribute and the text held in its v child.
 * Read and Write handle only the idx attribute, while the text arrives separately through
 * SetProperty. CT_StrData places each point's text in its output array at position Idx.
 */
using System;
using System.Globalization;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// CT_StrVal
	/// </summary>
	/// <example>
	/// xml sample
	/// <code language="xml">
	///	&lt;c:strVal&gt;
	///		&lt;c:pt idx="0"&gt;
	///			&lt;c:v&gt;["A" Category Name 1]&lt;/c:v&gt;
	///		&lt;/c:pt&gt;
	///		&lt;c:pt idx="1"&gt;
	///			&lt;c:v&gt;["B" Category Name 2]&lt;/c:v&gt;
	///		&lt;/c:pt&gt;
	///		&lt;c:pt idx="2"&gt;
	///			&lt;c:v&gt;["A" Category Name 3]&lt;/c:v&gt;
	///		&lt;/c:pt&gt;
	///	&lt;/c:strVal&gt;
	/// </code>
	/// </example>
	internal class CT_StrVal : ISupportSetProperty
	{

		#region Properties

		private string vField;
		public string V
		{
			get
			{
				return this.vField;
			}
			set
			{
				this.vField = value;
			}
		}

		/// <summary>
		/// Zero-based position of the point; CT_StrData uses it as the array slot, and a point with
		/// no idx attribute goes to slot 0.
		/// </summary>
		private uint idxField;
		public uint Idx
		{
			get
			{
				return this.idxField;
			}
			set
			{
				this.idxField = value;
			}
		}

		#endregion


		#region Methods

		internal static void Read(XmlPartManagerBase partManager, out uint idx)
		{
			// A missing idx attribute reads as 0.
			idx = 0;

			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qni = av.AttributeName;
				string name = qni.GetStrictQualifiedName(partManager.DocumentManager);
				switch (name)
				{
					case "idx":
						// uint.Parse accepts 0 to 4294967295; "-1" or a larger number throws
						// OverflowException, and non-numeric text throws FormatException.
						idx = uint.Parse(av.Value, System.Globalization.CultureInfo.InvariantCulture);
						break;


				}
			}
		}
		// Write
		internal static void Write(XmlPartManagerBase partManager, string elementName, uint idx)
		{
			// start element
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			string value = null;
			string name = null; // without qualification

			// idx
			name = "idx";
			// Invariant formatting writes plain digits with no group separators, so 1000 becomes
			// "1000".
			value = idx.ToString(System.Globalization.CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(name, value);
		}
		#endregion


		#region ISupportSetProperty Members
#pragma warning disable 1591
		/// <summary>
		/// Only the v child is handled; its text is stored in V, and a value that is not a string
		/// sets V to null.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.v:
					this.V = value as string;
					break;
			}
		}
#pragma warning restore 1591

		#endregion

		public override string ToString()
		{
			Type toHelp = this.GetType();
			return toHelp == null ? base.ToString() : toHelp.Name;
		}

	}
}

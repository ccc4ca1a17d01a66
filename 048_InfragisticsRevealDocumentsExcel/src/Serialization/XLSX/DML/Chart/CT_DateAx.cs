/*
 * Models a chart date axis, together with two small value holders it uses: CT_LblOffset for an
 * unsigned label offset and CT_AxisUnit for a numeric major or minor step. SetProperty stores each
 * parsed child by property id or passes it to the lazily created shared group. The IAxis members
 * report resolved values, including the base, major and minor time units, and the category type is
 * always a time scale. Save writes the shared group first and then the date-specific children in a
 * fixed order. The two holder classes each read and write a single val attribute using
 * invariant-culture number formatting.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	using System;
	using System.Collections.Generic;
	using System.Globalization;
	using System.ComponentModel;
	using System.ComponentModel.Design.Serialization;
	using System.Xml.Serialization;
	using Infragistics.Reveal.Documents.Excel.Serialization.Save;
	using Infragistics.Reveal.Documents.Excel.Serialization.Utilities;
	using Infragistics.Reveal.Documents.Excel.Serialization.Read;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
	using Infragistics.Reveal.Documents.Excel.Charts;

    // CT_DateAx  
	internal class CT_DateAx : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty, IAxis
	{
		
		private object itemField;

		private CT_Boolean autoField;

		private CT_LblOffset lblOffsetField;

		private CT_TimeUnit baseTimeUnitField;

		private CT_AxisUnit majorUnitField;

		private CT_TimeUnit majorTimeUnitField;

		private CT_AxisUnit minorUnitField;

		private CT_TimeUnit minorTimeUnitField;

		private System.Collections.Generic.List<CT_Extension> extLstField;
		/// <summary>
		/// Backing field for Group, created on the first read of that property.
		/// </summary>
		private EG_AxShared _group;
		public CT_DateAx()
		{
		
		}
		public object Item 
		{
			get { return this.itemField; }
			set { this.itemField = value; }
		}

		public CT_Boolean Auto 
		{
			get { return this.autoField; }
			set { this.autoField = value; }
		}

		public CT_LblOffset LblOffset 
		{
			get { return this.lblOffsetField; }
			set { this.lblOffsetField = value; }
		}

		public CT_TimeUnit BaseTimeUnit 
		{
			get { return this.baseTimeUnitField; }
			set { this.baseTimeUnitField = value; }
		}

		public CT_AxisUnit MajorUnit 
		{
			get { return this.majorUnitField; }
			set { this.majorUnitField = value; }
		}

		public CT_TimeUnit MajorTimeUnit 
		{
			get { return this.majorTimeUnitField; }
			set { this.majorTimeUnitField = value; }
		}

		public CT_AxisUnit MinorUnit 
		{
			get { return this.minorUnitField; }
			set { this.minorUnitField = value; }
		}

		public CT_TimeUnit MinorTimeUnit 
		{
			get { return this.minorTimeUnitField; }
			set { this.minorTimeUnitField = value; }
		}

		public System.Collections.Generic.List<CT_Extension> ExtLst 
		{
			get { return this.extLstField; }
			set { this.extLstField = value; }
		}
		public EG_AxShared Group
		{
			get
			{
				if (_group == null)
				{
					_group = new EG_AxShared();
				}

				return _group;
			}
		}
		/// <summary>
		/// Values are cast with as, so an object of another type stores null. Ids not handled here
		/// go to the shared group if it recognizes them and are otherwise dropped.
		/// </summary>
		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.a_Auto: // 69
					{
						this.Auto = value as CT_Boolean;
					}
					return;
				case ElementPropertyIds.a_LblOffset: // 884
					{
						this.LblOffset = value as CT_LblOffset;
					}
					return;
				case ElementPropertyIds.a_BaseTimeUnit: // 104
					{
						this.BaseTimeUnit = value as CT_TimeUnit;
					}
					return;
				case ElementPropertyIds.a_MajorUnit: // 967
					{
						this.MajorUnit = value as CT_AxisUnit;
					}
					return;
				case ElementPropertyIds.a_MajorTimeUnit: // 966
					{
						this.MajorTimeUnit = value as CT_TimeUnit;
					}
					return;
				case ElementPropertyIds.a_MinorUnit: // 1015
					{
						this.MinorUnit = value as CT_AxisUnit;
					}
					return;
				case ElementPropertyIds.a_MinorTimeUnit: // 1014
					{
						this.MinorTimeUnit = value as CT_TimeUnit;
					}
					return;
				case ElementPropertyIds.a_ExtLst: // 601
					{
						this.ExtLst = value as CT_ExtensionList;
					}
					return;
				default:
					if (Group.HasProperty(propId))
					{
						Group.SetProperty(propId, value);
						return;
					}
					break;
			}
		}
		public override string ToString()
		{
			return GetType() == null ? base.ToString() : GetType().Name;
		}

		#region IAxis Members

		AxisType IAxis.AxisType
		{
			get
			{
				return AxisType.Category;
			}
		}

		uint IAxis.Id
		{
			// Group.AxId must be non-null when this is read; reading Group creates an empty group
			// if none exists yet.
			get { return this.Group.AxId.Val; }
		}

		uint IAxis.CrossAxId
		{
			get { return (uint)this.Group.CrossAx; }
		}

		EG_AxShared IAxis.SharedProps
		{
			get { return this.Group; }
		}

		bool IAxis.AxisCrossesBetween
		{
			get
			{
				return false;
			}
		}

		Tuple<ST_TimeUnit?, bool> IAxis.BaseUnit
		{
			get
			{
				// The two parts are resolved independently. For example, a baseTimeUnit of U with
				// no auto element gives (U, true), and no baseTimeUnit with auto set to false
				// gives (null, false).
				ST_TimeUnit? baseUnit = null;
				if (this.BaseTimeUnit != null)
				{
					baseUnit = this.BaseTimeUnit.Val;
				}

				bool autoIsEnabled = this.Auto == null ? true : this.Auto.ValResolved;
				return new Tuple<ST_TimeUnit?, bool>(baseUnit, autoIsEnabled);
			}
		}

		CT_DispUnits IAxis.DispUnits
		{
			get
			{
				return null;
			}
		}

		ST_LblAlgn? IAxis.TickLabelAlignment
		{
			get
			{
				// This member and the multi-level and skip members below return null
				// unconditionally, since the class has no fields for them.
				return null;
			}
		}

		bool? IAxis.TickLabelMultiLevel
		{
			get
			{
				return null;
			}
		}

		int? IAxis.TickLabelSkip
		{
			get
			{
				return null;
			}
		}

		int? IAxis.TickMarkSkipValue
		{
			get
			{
				return null;
			}
		}

		int? IAxis.TickLabelOffset
		{
			get
			{
				// The ushort offset widens to int without loss, so the result is either null or in
				// the range 0 to 65535.
				return this.LblOffset == null ? (int?)null : (int)this.LblOffset.Val;
			}
		}

		CategoryType? IAxis.CategoryType
		{
			get
			{
				// Unlike the other members, this one does not depend on any field.
				return CategoryType.TimeScale;
			}
		}

		void IAxis.Save(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer)
		{
			writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/chart/dateAx", null);

			// The shared group is written first; it is never null here because its getter creates
			// it on demand.
			if (this.Group != null)
			{
				this.Group.Save(partManager, saveManager, writer, null);
			}

			// Optional children follow in a fixed order, each only when set: auto, lblOffset,
			// baseTimeUnit, majorUnit, majorTimeUnit, minorUnit, minorTimeUnit.
			if (this.Auto != null)
			{
				this.Auto.Save(partManager, saveManager, writer,
					"http://purl.oclc.org/ooxml/drawingml/chart/auto", "c");
			}

			if (this.LblOffset != null)
			{
				this.LblOffset.Save(partManager, saveManager, writer,
					"http://purl.oclc.org/ooxml/drawingml/chart/lblOffset");
			}

			if (this.BaseTimeUnit != null)
			{
				this.BaseTimeUnit.Save(partManager, saveManager, writer,
					"http://purl.oclc.org/ooxml/drawingml/chart/baseTimeUnit");
			}

			if (this.MajorUnit != null)
			{
				this.MajorUnit.Save(partManager, saveManager, writer,
					"http://purl.oclc.org/ooxml/drawingml/chart/majorUnit");
			}

			if (this.MajorTimeUnit != null)
			{
				this.MajorTimeUnit.Save(partManager, saveManager, writer,
					"http://purl.oclc.org/ooxml/drawingml/chart/majorTimeUnit");
			}

			if (this.MinorUnit != null)
			{
				this.MinorUnit.Save(partManager, saveManager, writer,
					"http://purl.oclc.org/ooxml/drawingml/chart/minorUnit");
			}

			if (this.MinorTimeUnit != null)
			{
				this.MinorTimeUnit.Save(partManager, saveManager, writer,
					"http://purl.oclc.org/ooxml/drawingml/chart/minorTimeUnit");
			}

			writer.WriteEndElement();
		}

		/// <summary>
		/// Returns true even when neither unit is set, so callers must check each out value for
		/// null. For example, a majorUnit of 5 with no minorUnit gives major 5 and minor null.
		/// </summary>
		bool IAxis.TryGetMajorMinorUnit(out double? major, out double? minor)
		{
			major = null;
			minor = null;

			if (this.MajorUnit != null)
			{
				major = this.MajorUnit.Val;
			}

			if (this.MinorUnit != null)
			{
				minor = this.MinorUnit.Val;
			}

			return true;
		}

		/// <summary>
		/// Follows the same contract as TryGetMajorMinorUnit, but for time units: the method always
		/// returns true, and any unset unit comes back as null.
		/// </summary>
		bool IAxis.TryGetMajorMinorTimeUnit(out ST_TimeUnit? major, out ST_TimeUnit? minor)
		{
			major = null;
			minor = null;

			if (this.MajorTimeUnit != null)
			{
				major = this.MajorTimeUnit.Val;
			}

			if (this.MinorTimeUnit != null)
			{
				minor = this.MinorTimeUnit.Val;
			}

			return true;
		}

		#endregion IAxis Members
	}

    // CT_LblOffset  
	internal class CT_LblOffset
	{
		
		/// <remarks/>
		internal const ushort DefaultVal = 100;

		/// <summary>
		/// Stored as an unsigned 16-bit value, so negative offsets cannot be represented.
		/// </summary>
		private ushort valField;
 
		public CT_LblOffset()
		{
		}

		/// <remarks/>
		public ushort Val 
		{
			get { return this.valField; }
			set { this.valField = value; }
		}
 
		#region ReadElementBaseMethod
		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out ushort val)
		{
			// Starts at 0, which is the result when the element has no val attribute.
			val = 0;
			foreach (var b in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var c = b.AttributeName;
				string localName = c.GetStrictQualifiedName(partManager.DocumentManager);
				switch (localName)
				{
					case "val":
						// Parsed with the invariant culture. ushort.Parse throws on non-numeric
						// text or on values outside 0 to 65535, such as -1 or 70000, and that
						// exception propagates out of Read.
						val = ushort.Parse(b.Value, CultureInfo.InvariantCulture);
						break;
				}
			}
		}
		#endregion
		#region WriteElementBaseMethod
		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, ushort val)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			string strVal = null;
			string localName = null;
			localName = "val";
			// The invariant culture keeps the digits free of locale formatting, so 100 is written
			// as 100.
			strVal = val.ToString(CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(localName, strVal);
		}
		#endregion

		public override string ToString()
		{
			return GetType() == null ? base.ToString() : GetType().Name;
		}
	}

    // CT_AxisUnit  
	internal class CT_AxisUnit
	{
		
		/// <summary>
		/// Step size for the axis; no range check is applied here.
		/// </summary>
		private double valField;
		
		/// <remarks/>
		public double Val 
		{
			get { return this.valField; }
			set { this.valField = value; }
		}
 
		#region ReadElementBaseMethod
		internal static void Read(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, out double val)
		{
			// Starts at 0, which is the result when no val attribute is present.
			val = 0d;
			foreach (var b in partManager.XmlReadManager.CurrentElementAttributes)
			{
				var c = b.AttributeName;
				string localName = c.GetStrictQualifiedName(partManager.DocumentManager);
				switch (localName)
				{
					case "val":
						// The invariant culture makes 1.5 parse as one and a half whatever the
						// current locale's decimal separator is; malformed text makes double.Parse
						// throw.
						val = double.Parse(b.Value, CultureInfo.InvariantCulture);
						break;
				}
			}
		}
		#endregion
		#region WriteElementBaseMethod
		internal static void Write(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, string elementName, double val)
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "c");

			string strVal = null;
			string localName = null;
			localName = "val";
			// The R format emits enough digits for the text to parse back to the same double. For
			// example, 0.1 is written as 0.1, and one third keeps all of its significant digits.
			strVal = val.ToString("R", CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute(localName, strVal);
		}
		#endregion

		public override string ToString()
		{
			return GetType() == null ? base.ToString() : GetType().Name;
		}
	}
}

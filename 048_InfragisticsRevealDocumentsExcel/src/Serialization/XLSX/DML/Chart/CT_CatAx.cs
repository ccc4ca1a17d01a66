/*
 * Models a chart category axis. Settings shared by all axes live in a lazily created EG_AxShared
 * group, and the category-only settings (auto, label alignment and offset, tick skips, multi-level
 * labels) sit in their own fields. While reading, SetProperty receives each parsed child by
 * property id and either stores it or hands it to the group. Through IAxis the class reports those
 * values in resolved form, with defaults where an element is absent. Save writes the group first
 * and then the category-specific children in a fixed order.
 */
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	using System;
	using System.Collections.Generic;
	using System.ComponentModel;
	using System.Collections.Generic;
	using System.ComponentModel.Design.Serialization;
	using System.Xml.Serialization;
	using Infragistics.Reveal.Documents.Excel.Serialization.Save;
	using Infragistics.Reveal.Documents.Excel.Serialization.Utilities;
	using Infragistics.Reveal.Documents.Excel.Serialization.Read;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
	using System.Linq.Expressions;
	using System.Runtime.CompilerServices;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
	using Infragistics.Reveal.Documents.Excel.Charts;
 
    // CT_CatAx  
	internal class CT_CatAx : Infragistics.Reveal.Documents.OfficeOpenXml.Core.ISupportSetProperty, IAxis
	{
		
		private object itemField;

		private CT_Boolean autoField;

		private CT_LblAlgn lblAlgnField;

		private CT_LblOffset lblOffsetField;

		private CT_Skip tickLblSkipField;

		private CT_Skip tickMarkSkipField;

		private CT_Boolean noMultiLvlLblField;

		private System.Collections.Generic.List<CT_Extension> extLstField;
		/// <summary>
		/// Backing field for Group; it stays null until the Group getter is first read.
		/// </summary>
		private EG_AxShared _group;
		public CT_CatAx()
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

		public CT_LblAlgn LblAlgn 
		{
			get { return this.lblAlgnField; }
			set { this.lblAlgnField = value; }
		}

		public CT_LblOffset LblOffset 
		{
			get { return this.lblOffsetField; }
			set { this.lblOffsetField = value; }
		}

		public CT_Skip TickLblSkip 
		{
			get { return this.tickLblSkipField; }
			set { this.tickLblSkipField = value; }
		}

		public CT_Skip TickMarkSkip 
		{
			get { return this.tickMarkSkipField; }
			set { this.tickMarkSkipField = value; }
		}

		public CT_Boolean NoMultiLvlLbl 
		{
			get { return this.noMultiLvlLblField; }
			set { this.noMultiLvlLblField = value; }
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
				// Created on first access so that SetProperty and the IAxis members never see a
				// null group; as a result the null checks on Group in Save always pass.
				if (_group == null)
				{
					_group = new EG_AxShared();
				}

				return _group;
			}
		}
		/// <summary>
		/// Each case casts with as, so a value of the wrong type stores null and clears the
		/// property instead of throwing.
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
				case ElementPropertyIds.a_LblAlgn: // 883
					{
						this.LblAlgn = value as CT_LblAlgn;
					}
					return;
				case ElementPropertyIds.a_LblOffset: // 884
					{
						this.LblOffset = value as CT_LblOffset;
					}
					return;
				case ElementPropertyIds.a_TickLblSkip: // 1725
					{
						this.TickLblSkip = value as CT_Skip;
					}
					return;
				case ElementPropertyIds.a_TickMarkSkip: // 1726
					{
						this.TickMarkSkip = value as CT_Skip;
					}
					return;
				case ElementPropertyIds.a_NoMultiLvlLbl: // 1066
					{
						this.NoMultiLvlLbl = value as CT_Boolean;
					}
					return;

				case ElementPropertyIds.a_ExtLst: // 601
					{
						this.ExtLst = value as CT_ExtensionList;
					}
					return;
				// Ids not listed above are forwarded to the shared group when it recognizes them,
				// and any other id is ignored. Because Group is read here, even an unknown id
				// creates the group.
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
				// Handle default behavior as well as when the element exists without checking properties
				bool autoIsEnabled = this.Auto == null ? true : this.Auto.ValResolved;
				// The time-unit slot is always null for this axis, so only the auto flag carries
				// information.
				return new Tuple<ST_TimeUnit?, bool>(null, autoIsEnabled);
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
				return this.LblAlgn == null ? (ST_LblAlgn?)null : this.LblAlgn.Val;
			}
		}

		bool? IAxis.TickLabelMultiLevel
		{
			get
			{
				// Inverts the stored flag: noMultiLvlLbl resolving to true yields false, and a
				// missing element yields null rather than a default.
				return this.NoMultiLvlLbl == null ? (bool?)null : (bool?)!this.NoMultiLvlLbl.ValResolved;
			}
		}

		int? IAxis.TickLabelSkip
		{
			get
			{
				// Null means the element is absent, which lets callers tell an unset skip from an
				// explicit value.
				return this.TickLblSkip == null ? (int?)null : (int)this.TickLblSkip.Val;
			}
		}

		int? IAxis.TickMarkSkipValue
		{
			get
			{
				return this.TickMarkSkip == null ? (int?)null : (int)this.TickMarkSkip.Val;
			}
		}

		int? IAxis.TickLabelOffset
		{
			get
			{
				return this.LblOffset == null ? (int?)null : (int)this.LblOffset.Val;
			}
		}


		CategoryType? IAxis.CategoryType
		{
			get
			{
				// A missing auto element is treated like auto set to true, so only an explicit
				// false selects CategoryScale.
				return (CategoryType?)(this.Auto == null || this.Auto.ValResolved
					? CategoryType.AutomaticScale
					: CategoryType.CategoryScale);
			}
		}

		void IAxis.Save(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, Infragistics.Reveal.Documents.OfficeOpenXml.Core.XmlWriteManager writer)
		{
			// The element is identified by this chart-namespace URI, and each child below is
			// written the same way.
			var nsUri = "http://purl.oclc.org/ooxml/drawingml/chart/catAx";
			writer.WriteStartElement(nsUri, null);

			// Shared axis settings are written before any category-specific child. Group is never
			// null here because its getter creates it.
			if (this.Group != null)
			{
				this.Group.Save(partManager, saveManager, writer, null);
			}

			// Each optional child is written only when set, in this order: auto, lblAlgn,
			// lblOffset, tickLblSkip, tickMarkSkip, noMultiLvlLbl. Reordering these blocks changes
			// the element order in the output.
			if (this.Auto != null)
			{
				this.Auto.Save(partManager, saveManager, writer,
					"http://purl.oclc.org/ooxml/drawingml/chart/auto", "c");
			}

			if (this.LblAlgn != null)
			{
				this.LblAlgn.Save(partManager, saveManager, writer,
					"http://purl.oclc.org/ooxml/drawingml/chart/lblAlgn");
			}

			if (this.LblOffset != null)
			{
				this.LblOffset.Save(partManager, saveManager, writer,
					"http://purl.oclc.org/ooxml/drawingml/chart/lblOffset");
			}

			if (this.TickLblSkip != null)
			{
				this.TickLblSkip.Save(partManager, saveManager, writer,
					"http://purl.oclc.org/ooxml/drawingml/chart/tickLblSkip");
			}

			if (this.TickMarkSkip != null)
			{
				this.TickMarkSkip.Save(partManager, saveManager, writer,
					"http://purl.oclc.org/ooxml/drawingml/chart/tickMarkSkip");
			}

			if (this.NoMultiLvlLbl != null)
			{
				this.NoMultiLvlLbl.Save(partManager, saveManager, writer,
					"http://purl.oclc.org/ooxml/drawingml/chart/noMultiLvlLbl", "c");
			}

			// Closes the element opened at the start of this method.
			writer.WriteEndElement();
		}

		bool IAxis.TryGetMajorMinorUnit(out double? major, out double? minor)
		{
			// This axis does not support these units
			major = null;
			minor = null;
			return false;
		}

		bool IAxis.TryGetMajorMinorTimeUnit(out ST_TimeUnit? major, out ST_TimeUnit? minor)
		{
			// This axis does not support these units
			major = null;
			minor = null;
			return false;
		}

		#endregion IAxis Members
	}
}

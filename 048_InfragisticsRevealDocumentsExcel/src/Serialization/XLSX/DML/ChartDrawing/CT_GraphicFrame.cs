/*
 * Models a graphic frame inside a chart drawing, together with its non-visual part. Child elements
 * are filled by SetProperty, keyed by property id. The frame's own attributes go through static
 * Read and Write, which pass macro and fPublished as values rather than reading them from an
 * instance. Write opens the element with the "cd" prefix and emits fPublished and then macro, each
 * only when it is non-null. In both SetProperty methods, a value of the wrong type stores null and
 * an unknown id is ignored.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartDrawing
{
	/// <summary>
	/// Non-visual part of the frame: drawing properties and frame properties, each set by id
	/// through SetProperty.
	/// </summary>
	internal class CT_GraphicFrameNonVisual : ISupportSetProperty
	{
		private CT_NonVisualDrawingProps cNvPrField;
		private CT_NonVisualGraphicFrameProperties cNvGraphicFramePrField;

		public CT_NonVisualDrawingProps CNvPr
		{
			get
			{
				return cNvPrField;
			}

			set
			{
				cNvPrField = value;
			}
		}

		public CT_NonVisualGraphicFrameProperties CNvGraphicFramePr
		{
			get
			{
				return cNvGraphicFramePrField;
			}

			set
			{
				cNvGraphicFramePrField = value;
			}
		}

		public void SetProperty(
			ElementPropertyIds propId,
			object value)
		{
			switch (propId)
			{
				case ElementPropertyIds.cNvPr:
					this.CNvPr = value as CT_NonVisualDrawingProps;
					break;

				case ElementPropertyIds.cNvGraphicFramePr:
					this.CNvGraphicFramePr = value as CT_NonVisualGraphicFrameProperties;
					break;
			}
		}

		public override string ToString()
		{
			Type type = this.GetType();

			return type != null ? type.Name : base.ToString();
		}
	}

	internal class CT_GraphicFrame : ISupportSetProperty
	{
		/// <summary>
		/// Write never substitutes this value: a null FPublished leaves the attribute out rather
		/// than writing false.
		/// </summary>
		internal const bool DefaultFPublished = false;

		private CT_GraphicFrameNonVisual nvGraphicFramePrField;
		private CT_Transform2D xfrmField;
		private CT_GraphicalObject graphicField;
		private string macroField;
		/// <summary>
		/// Nullable, so a missing attribute (null) stays distinct from an explicit false.
		/// </summary>
		private bool? fPublishedField;

		public CT_GraphicFrame()
		{
		}

		public CT_GraphicFrameNonVisual NvGraphicFramePr
		{
			get
			{
				return this.nvGraphicFramePrField;
			}

			set
			{
				this.nvGraphicFramePrField = value;
			}
		}

		public CT_Transform2D Xfrm
		{
			get
			{
				return this.xfrmField;
			}

			set
			{
				this.xfrmField = value;
			}
		}

		public CT_GraphicalObject Graphic
		{
			get
			{
				return this.graphicField;
			}

			set
			{
				this.graphicField = value;
			}
		}

		public string Macro
		{
			get
			{
				return this.macroField;
			}

			set
			{
				this.macroField = value;
			}
		}
		public bool? FPublished
		{
			get
			{
				return this.fPublishedField;
			}

			set
			{
				this.fPublishedField = value;
			}
		}

		internal static void Read(
			XmlPartManagerBase partManager,
			out string macro,
			out bool? fPublished)
		{
			// Both values stay null when their attribute is absent. A caller can therefore tell an
			// absent attribute from one that is present.
			macro = null;
			fPublished = null;

			foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
			{
				QualifiedNameInfo qualifiedName = attr.AttributeName;

				switch (qualifiedName.GetStrictQualifiedName(partManager.DocumentManager))
				{
					case "macro":
						macro = attr.Value;
						break;
					// The constant equals "fPublished", and the raw text is turned into a bool by
					// ST_OnOff.ParseBool.
					case ChartDrawingAttributes.fPublished:
						fPublished = ST_OnOff.ParseBool(attr.Value);
						break;
				}
			}
		}

		internal static void Write(
			XmlPartManagerBase partManager,
			string elementName,
			bool? fPublished = default(bool?),
			string macro = null)
		{
			// Only the start tag and attributes are written here. Children and the end tag are
			// left to the caller.
			partManager.XmlWriteManager.WriteStartElement(
				 elementName,
				 DMLChartDrawingUtils.NamespacePrefix);

			string attrValue = null, attrName = null;

			// For example, fPublished true writes the attribute as ST_OnOff.ToString(true), while
			// null writes nothing.
			if (fPublished != null)
			{
				attrName = ChartDrawingAttributes.fPublished;
				attrValue = ST_OnOff.ToString(fPublished.Value);
				partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
			}

			// Only null is tested, so an empty macro string is still written as an empty
			// attribute.
			if (macro != null)
			{
				attrName = ChartDrawingAttributes.macro;
				attrValue = macro;
				partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
			}
		}

		public void SetProperty(
			 ElementPropertyIds propId,
			 object value)
		{
			// Each case casts with as, so a mismatched value clears that child instead of
			// throwing.
			switch (propId)
			{
				case ElementPropertyIds.nvGraphicFramePr:
					this.NvGraphicFramePr = value as CT_GraphicFrameNonVisual;
					break;

				case ElementPropertyIds.xfrm:
					this.Xfrm = value as CT_Transform2D;
					break;

				case ElementPropertyIds.graphic:
					this.Graphic = value as CT_GraphicalObject;
					break;
			}
		}

		/// <summary>
		/// Reports only the type name.
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();

			return type != null ? type.Name : base.ToString();
		}
	}
}

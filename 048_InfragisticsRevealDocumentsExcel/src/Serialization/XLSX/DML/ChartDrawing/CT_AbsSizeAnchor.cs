/*
 * Plain data holder for a drawing anchor placed by a starting marker (From) and an extent (Ext).
 * It has one slot for each kind of drawing object: shape, group shape, graphic frame, connector
 * and picture. An untyped Item field is also kept. Group lazily builds an EG_ObjectChoices that
 * has its own slots for the same five object kinds. Nothing here copies values between those slots
 * and this class's own properties, so the two sets can differ. The class does not derive from
 * CT_ChartDrawingAnchorBase, so it cannot be put into CT_Drawing_ChartDrawing.Anchors.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.WorkbookPartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartDrawing
{
	internal class CT_AbsSizeAnchor
	{
		/// <summary>
		/// Untyped slot: any object may be stored, and callers must cast on read.
		/// </summary>
		private object itemField;

		/// <summary>
		/// Created on first access through Group.
		/// </summary>
		private EG_ObjectChoices _group;
		private OfficeOpenXml.Excel.CT_Marker _from;
		/// <summary>
		/// Extent of the anchored object, paired with the From marker to give its position and
		/// size.
		/// </summary>
		private CT_PositiveSize2D _ext;
		private Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_Shape _sp;
		private Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_GroupShape _grpSp;
		private CT_GraphicFrame _graphicFrame;
		private Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_Connector _cxnSp;
		private Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_Picture _pic;

		// Constructor 

		public CT_AbsSizeAnchor()
		{

		}

		// Properties 
		// --------------------------------------------------------------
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

		/// <summary>
		/// Getter only. The group instance is fixed once created, and callers change its properties
		/// instead of replacing it.
		/// </summary>
		public EG_ObjectChoices Group
		{
			get
			{
				if (_group == null)
				{
					_group = new EG_ObjectChoices();
				}

				return _group;
			}
		}

		public OfficeOpenXml.Excel.CT_Marker From
		{
			get
			{
				return this._from;
			}

			set
			{
				this._from = value;
			}
		}

		public CT_PositiveSize2D Ext
		{
			get
			{
				return this._ext;
			}

			set
			{
				this._ext = value;
			}
		}

		public Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_Shape Sp
		{
			get
			{
				return this._sp;
			}

			set
			{
				this._sp = value;
			}
		}

		public Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_GroupShape GrpSp
		{
			get
			{
				return this._grpSp;
			}

			set
			{
				this._grpSp = value;
			}
		}

		public CT_GraphicFrame GraphicFrame
		{
			get
			{
				return this._graphicFrame;
			}

			set
			{
				this._graphicFrame = value;
			}
		}

		public Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_Connector CxnSp
		{
			get
			{
				return this._cxnSp;
			}

			set
			{
				this._cxnSp = value;
			}
		}

		public Infragistics.Reveal.Documents.OfficeOpenXml.Core.CT_Picture Pic
		{
			get
			{
				return this._pic;
			}

			set
			{
				this._pic = value;
			}
		}

		/// <summary>
		/// Reports only the type name, never any field values.
		/// </summary>
		public override string ToString()
		{
			Type type = this.GetType();

			return type != null ? type.Name : base.ToString();
		}
	}
}

/*
 * Declares the shared base for chart-drawing anchors, which holds a From marker and a lazily
 * created object group. Also declares the relative-size anchor, which adds a To marker so the
 * object spans from one marker to the other. The base constructor is protected, so only subclasses
 * create instances.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartDrawing
{
	internal class CT_ChartDrawingAnchorBase
	{
        /// <summary>
        /// Created on first read of Group and never replaced afterward.
        /// </summary>
        private EG_ObjectChoices _group;
        
        protected CT_ChartDrawingAnchorBase()
		{
		}

		public OfficeOpenXml.Excel.CT_Marker From
		{
			get;
			set;
		}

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
    }

	internal class CT_RelSizeAnchor : CT_ChartDrawingAnchorBase
	{
		// Constructor 

		public CT_RelSizeAnchor()
		{

		}

		// Properties 
		// --------------------------------------------------------------

		public OfficeOpenXml.Excel.CT_Marker To
		{
			get;
			set;
		}

		// Methods 
		// --------------------------------------------------------------

		public override string ToString()
		{
			// Reports only the type name.
			Type type = this.GetType();

			return type != null ? type.Name : base.ToString();
		}
	}
}

namespace Infragistics.Reveal.Documents.Excel.PredefinedShapes
{
	using System.Xml.XPath;
	using Infragistics.Reveal.Documents.Excel;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using System.Drawing;

    using DrawingPoint = System.Drawing.Point;
    using DrawingRectangle = System.Drawing.RectangleF;
    using DrawingSize = System.Drawing.Size;

	/// <summary>
	/// A shape object that represents a straight connector on the Worksheet.
	/// </summary>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.WorksheetShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.DiamondShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.EllipseShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.HeartShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.WorksheetLine"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.RectangleShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.RightTriangleShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.PentagonShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.IrregularSeal1Shape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.IrregularSeal2Shape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.LightningBoltShape"/>
    public class StraightConnector1Shape : WorksheetShape
	{
		#region Constructors

		/// <summary>
		/// Initializes a new <see cref="StraightConnector1Shape"/> instance.
		/// </summary>
		/// <remarks>
		/// <p class="body">An instances of <see cref="StraightConnector1Shape"/> should be added to the workbook 
		/// <see cref="Infragistics.Reveal.Documents.Excel.WorksheetShapeCollection"/> via the <see cref="Infragistics.Reveal.Documents.Excel.WorksheetShapeCollection.Add"/> method.</p>
		/// </remarks>
        public StraightConnector1Shape()
        {
        }

		/// <summary>
		/// Used inside the library to create the connector with or without the base class's default
		/// settings, unlike the public constructor.
		/// </summary>
		internal StraightConnector1Shape(bool initializeDefaults)
			: base(initializeDefaults)
		{
		}

		/// <summary>
		/// Double dispatch: the visitor is sent to its straight-connector-specific method, so a
		/// visitor that adds a shape type must also add a method here.
		/// </summary>
		internal override TResult Accept<TArg, TResult>(IWorksheetShapeVisitor<TArg, TResult> visitor, TArg argument = default(TArg))
		{
			return visitor.VisitStraightConnector1Shape(this, argument);
		} 
		#endregion //Constructors


		#region Base Class Overrides

		/// <summary>
		/// A connector that, like LineShape, derives from WorksheetShape and so holds no text.
		/// </summary>
		internal override bool IsConnector { get { return true; } }

		/// <summary>
		/// The older binary format and Open XML each have their own name for this connector; both
		/// must name the same figure so a save in either format keeps it.
		/// </summary>
		internal override ShapeType? Type2003 { get { return ShapeType.Connector_Straight_1; } }
		internal override ST_ShapeType? Type2007 { get { return ST_ShapeType.straightConnector1; } }

		#endregion Base Class Overrides
    }
}

namespace Infragistics.Reveal.Documents.Excel.PredefinedShapes
{
	using System.Xml.XPath;
	using Infragistics.Reveal.Documents.Excel;
	using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using System.Drawing;

    using DrawingPoint = System.Drawing.Point;
    using DrawingRectangle = System.Drawing.RectangleF;
    using DrawingSize = System.Drawing.Size;
	using Infragistics.Reveal.Documents.Excel.BordersResolution;

	/// <summary>
    /// A shape object that represents a line on the Worksheet.
	/// </summary>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.WorksheetShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.DiamondShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.EllipseShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.HeartShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.IrregularSeal1Shape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.IrregularSeal2Shape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.LightningBoltShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.RectangleShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.RightTriangleShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.PentagonShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.StraightConnector1Shape"/>
    public class LineShape : WorksheetShape
	{
		#region Constructors

		/// <summary>
		/// Initializes a new <see cref="LineShape"/> instance.
		/// </summary>
		/// <remarks>
		/// <p class="body">An instances of <see cref="LineShape"/> should be added to the workbook 
		/// <see cref="Infragistics.Reveal.Documents.Excel.WorksheetShapeCollection"/> via the <see cref="Infragistics.Reveal.Documents.Excel.WorksheetShapeCollection.Add"/> method.</p>
		/// </remarks>
        public LineShape()
        {
        }

		/// <summary>
		/// Used inside the library to create the line with or without the base class's default
		/// settings, unlike the public constructor.
		/// </summary>
		internal LineShape(bool initializeDefaults) : base(initializeDefaults)
		{
		}

		/// <summary>
		/// Double dispatch: the visitor is sent to its line-specific method, so a visitor that adds
		/// a shape type must also add a method here.
		/// </summary>
		internal override TResult Accept<TArg, TResult>(IWorksheetShapeVisitor<TArg, TResult> visitor, TArg argument = default(TArg))
		{
			return visitor.VisitLineShape(this, argument);
		} 
		#endregion //Constructors



		#region Base Class Overrides

		/// <summary>
		/// A line is treated as a connector, and unlike the filled shapes it derives from
		/// WorksheetShape, so it holds no text.
		/// </summary>
		internal override bool IsConnector { get { return true; } }

		/// <summary>
		/// The same line is given as the shape type for the older binary format and for the Open
		/// XML format; both must name the same figure so a save in either format keeps it.
		/// </summary>
		internal override ShapeType? Type2003 { get { return ShapeType.Line; } }
		internal override ST_ShapeType? Type2007 { get { return ST_ShapeType.line; } }


		#endregion Base Class Overrides
    }
}

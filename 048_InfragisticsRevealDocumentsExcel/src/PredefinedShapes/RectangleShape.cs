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
    /// A predefined shape in the form of a rectangle.
	/// </summary>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.WorksheetShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.DiamondShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.EllipseShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.HeartShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.RightTriangleShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.PentagonShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.WorksheetLine"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.StraightConnector1Shape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.IrregularSeal1Shape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.IrregularSeal2Shape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.LightningBoltShape"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.ShapeTextBoxAnchor"/>
	/// <seealso cref="Infragistics.Reveal.Documents.Excel.PredefinedShapes.ShapeTextBoxAlignment"/>
    public class RectangleShape : WorksheetShapeWithText
	{
		#region Constructors

		/// <summary>
		/// Initializes a new <see cref="RectangleShape"/> instance.
		/// </summary>
		/// <remarks>
		/// <p class="body">An instances of <see cref="RectangleShape"/> should be added to the workbook 
		/// <see cref="Infragistics.Reveal.Documents.Excel.WorksheetShapeCollection"/> via the <see cref="Infragistics.Reveal.Documents.Excel.WorksheetShapeCollection.Add"/> method.</p>
		/// </remarks>
        public RectangleShape()
        {
        }

		/// <summary>
		/// Used inside the library to create the shape with or without the base class's default
		/// settings, unlike the public constructor.
		/// </summary>
		internal RectangleShape(bool initializeDefaults)
			: base(initializeDefaults)
		{
		}

		/// <summary>
		/// Double dispatch: the visitor is sent to its rectangle-specific method, so a visitor that
		/// adds a shape type must also add a method here.
		/// </summary>
		internal override TResult Accept<TArg, TResult>(IWorksheetShapeVisitor<TArg, TResult> visitor, TArg argument = default(TArg))
		{
			return visitor.VisitRectangleShape(this, argument);
		} 
		#endregion //Constructors


		#region Base Class Overrides

		/// <summary>
		/// The Open XML name is "rect", not "rectangle"; both values must name the same figure so a
		/// save in either format keeps it.
		/// </summary>
		internal override ShapeType? Type2003 { get { return ShapeType.Rectangle; } }
		internal override ST_ShapeType? Type2007 { get { return ST_ShapeType.rect; } }

		#endregion Base Class Overrides
    }
}

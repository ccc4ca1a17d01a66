namespace Infragistics.Reveal.Controls.Maps
{
	/// <summary>
	/// Specifies possible shape types that can be stored in an .shp file used as a data source for map controls.
	/// </summary>
	public enum ShapeType
    {
        /// <summary>
        /// Represents unspecified shape type.
        /// </summary>
        None = 0,

        /// <summary>
        /// Represents simple point shape type.
        /// </summary>
        Point = 1,

        /// <summary>
        /// Represents open shape type (may have multiple parts).
        /// </summary>
        PolyLine = 3,

        /// <summary>
        /// Represents closed shape type (may have multiple parts).
        /// </summary>
        Polygon = 5,

        /// <summary>
        /// Represents a clustered set of points of unknown number.  Used in GSF files.
        /// </summary>
        PolyPoint = 8,

        /// <summary>
        /// Represents a simple point shape type with a Z value range.
        /// </summary>
        PointZ = 11,

        /// <summary>
        /// Represents an open shape type (may have multiple parts) with a Z value range.
        /// </summary>
        PolyLineZ = 13,

        /// <summary>
        /// Represents a closed shape type (may have multiple parts) with a Z value range.
        /// </summary>
        PolygonZ = 15,

        /// <summary>
        /// Represents a clustered set of points of unknown number with a Z value range.  Used in GSF files.
        /// </summary>
        PolyPointZ = 18,

        /// <summary>
        /// Represents a simple point shape type with a 'measurable' attribute that does not perform transformations.
        /// </summary>
        PointM = 21,

        /// <summary>
        /// Represents an open shape type (may have multiple parts) with a 'measurable' attribute that does not perform transformations.
        /// </summary>
        PolyLineM = 23,

        /// <summary>
        /// Represents a closed shape type (may have multiple parts) with a 'measurable' attribute that does not perform transformations.
        /// </summary>
        PolygonM = 25,

        /// <summary>
        /// Represents a clustered set of points of unknown number with a 'measurable' attribute that does not perform transformations.  Used in GSF files.
        /// </summary>
        PolyPointM = 28,

        /// <summary>
        /// Represents a series of connected triangles. 
        /// </summary>
        PolyPatch = 31
    };
}

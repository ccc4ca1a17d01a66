namespace Infragistics
{
    /// <summary>
    /// A class that has information for a single grid view cell.
    /// </summary>
    public class CPCellPath : CPRowPath
    {
        /// <summary>
        /// The column in the grid view.
        /// </summary>
        public int ColumnIndex;

        /// <summary>
        /// Indicates whether the cell is some sort of a fixed column.
        /// </summary>
        public CPGridViewFixedColumnDirection FixedColumnDirection;

        /// <summary>
        /// A string that unqiuely identifies the cell.
        /// </summary>
        public string Identifier;

        /// <summary>
        /// Constructor of the <see cref="CPCellPath"/> class.
        /// </summary>
        /// <param name="row">The row index.</param>
        /// <param name="section">The section index.</param>
        /// <param name="column">The column index.</param>
        /// <param name="fixedDirection">The fixed direction of the column.</param>
        public CPCellPath(int row, int section, int column, CPGridViewFixedColumnDirection fixedDirection) : base(row, section)
        {
            // Update must run after every index change, because Identifier is a cached string that
            // is not recomputed on its own.
            ColumnIndex = column;
            FixedColumnDirection = fixedDirection;
            Update();
        }

        /// <summary>
        /// Constructor of the <see cref="CPCellPath"/> class.
        /// </summary>
        /// <param name="row">The row index.</param>
        /// <param name="section">The section index.</param>
        /// <param name="column">The column index.</param>
        public CPCellPath(int row, int section, int column) : base(row, section)
        {
            ColumnIndex = column;
            FixedColumnDirection = CPGridViewFixedColumnDirection.None;
            Update();
        }

        /// <summary>
        /// Copies the cell path to a new instance.
        /// </summary>
        /// <returns></returns>
        public CPCellPath Copy()
        {
            return new CPCellPath(RowIndex, SectionIndex, ColumnIndex, FixedColumnDirection);
        }

        /// <summary>
        /// Updates the indices of the row, section, and column based on a given cell path.
        /// </summary>
        /// <param name="path">The cell path with the indices.</param>
        public void Update(CPCellPath path)
        {
            RowIndex = path.RowIndex;
            ColumnIndex = path.ColumnIndex;
            SectionIndex = path.SectionIndex;
            FixedColumnDirection = path.FixedColumnDirection;
            Update();
        }

        /// <summary>
        /// Updatest the cell path with a string identifier.
        /// </summary>
        public void Update()
        {
            // Negative values become "_" plus their absolute value, so row -1, column 2, section 0
            // with no fixed direction gives "_1_2_0_0" (assuming None is 0).
            Identifier = ConvertToString(RowIndex) + "_" + ConvertToString(ColumnIndex) + "_" + ConvertToString(SectionIndex) + "_" + ((int)FixedColumnDirection);
        }

        private string ConvertToString(int val)
        {
            if (val < 0)
            {
                return "_" + System.Math.Abs(val);
            }

            return val.ToString();
        }

        /// <summary>
        /// Indicates whether two cell paths are equal (have same indices).
        /// </summary>
        /// <param name="path">The cell path to compare with.</param>
        /// <returns>True / false indicating whether the cells are the same.</returns>
        public bool IsCellEqual(CPCellPath path)
        {
            // This compares fields, not Identifier, so it stays correct even when an index field
            // was changed without calling Update.
            return path != null && RowIndex == path.RowIndex && SectionIndex == path.SectionIndex && ColumnIndex == path.ColumnIndex && FixedColumnDirection == path.FixedColumnDirection;
        }

        /// <summary>
        /// Creats an invalid cell path. Used mostly for starting purposes when the cell path is unknown.
        /// </summary>
        /// <returns>The invalid cell path.</returns>
        public static CPCellPath CreateInvalidCellPath()
        {
            // All indices are -1, so this path never equals a real cell with non-negative indices.
            return new CPCellPath(-1, -1, -1);
        }
    }
}

/*
 * Pairs an integer index with an item object as a plain mutable record with no behavior.
 */
using System;



namespace Infragistics.Reveal.Controls.DataSource.Implementation
{
    internal class RemovedShiftedRowInfo
    {
        public int Index { get; set; }
        public object Item { get; set; }
    }
}

/*
 * Holds the row list bound to the FControls grid, starting empty.
 */
namespace SynoNo
{
    using System.Collections.Generic;

    public class TorsatraControlCollection
    {
        public List<TorsatraControl> TorsatraControls { get; set; } = new List<TorsatraControl>();
    }
}

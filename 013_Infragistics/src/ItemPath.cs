/*
 * Locates one item by item, series and side-by-side index.
 */
namespace Infragistics
{
    public class ItemPath
    {

        public int itemIndex;

        public int seriesIndex;

        public int sideBySideIndex;

        public ItemPath() : base()
        {
        }


    }
    
}

/*
 * Holds one row filter's display title and the iteration depth it applies to.
 */
namespace Infragistics
{

	public class JsonAdvancedFilter
    {

        public JsonAdvancedFilter(string filterTitle, int filterDepth) {
            Title = filterTitle;
            Depth = filterDepth;
        }
        public string Title;
        public int Depth;

    }

}

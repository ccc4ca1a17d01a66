/*
 * Holds a navigation property's name, which is set once by the constructor and read-only
 * afterward.
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
    public class ODataBaseNavigationProperty
    {
        public string Name { get; private set; }

        public ODataBaseNavigationProperty(string name)
        {
            this.Name = name;
        }
    }
}

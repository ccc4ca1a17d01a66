using System.Collections.ObjectModel;

namespace CydaLin.LogicOnly.LogicExtender
{
    /// <summary>
    /// One user query run on every node of a diagram; each @NAME in SqlScript takes the value of
    /// the node's property NAME.
    /// </summary>
    public class LogicExtenderQuery
    {
        public string SqlScript { get; set; }
    }

    /// <summary>
    /// The queries of the Admin tab, saved to and loaded from the DiagExtQueries files.
    /// </summary>
    public class LogicExtenderQueriesList : ObservableCollection<LogicExtenderQuery>
    {
    }
}

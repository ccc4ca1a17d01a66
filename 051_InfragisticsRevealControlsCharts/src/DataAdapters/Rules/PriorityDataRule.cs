using System.Collections.Generic;
using System.Linq;

namespace Infragistics.Reveal.Controls.Charts.DataAdapters.Rules
{
    /// <summary>
    /// A rule to detect and suggest series uses priorities 
    /// </summary>
    [global::System.Runtime.CompilerServices.DontHideAttribute(), global::System.Runtime.CompilerServices.DontObfuscateAttribute()]
    public abstract class PriorityDataRule : IDataSeriesAdapterRule
    {
        /// <summary>
        /// The priority of this analysis rule
        /// </summary>
        public int Priority { get; set; }

        /// <summary>
        /// Performs the analysis for this rule. If success, may return a data series that
        /// suggests ways to load the data from the current context
        /// </summary>
        /// <param name="context">The data series adapter context</param>
        public virtual void Evaluate(DataSeriesAdapterRunContext context)
        {
        }

        /// <summary>
        /// Gets a proper primary axis labels string for the current context
        /// </summary>
        /// <param name="context">The data series adapter context</param>
        public virtual string GetPrimaryAxisLabelsString(DataSeriesAdapterRunContext context)
        {
            // No label binding by default, so GetPrimaryAxisLabelsStrings also returns null unless
            // a derived rule overrides this.
            return null;
        }

        /// <summary>
        /// Copies the array into a new list so callers can add to or remove from it;
        /// UpdateNumericProps removes the names it assigns.
        /// </summary>
        internal List<string> ToList(string[] propNames)
        {
            List<string> list = new List<string>();
            foreach (string prop in propNames)
            {
                list.Add(prop);
            }
            return (list);
        }

        /// <summary>
        /// The string arrays that represents potential Labels labels for this rule.  Returns null if there is no such binding for this rule
        /// </summary>
        /// <param name="context">The data series adapter context.</param>
        public string[] GetPrimaryAxisLabelsStrings(DataSeriesAdapterRunContext context)
        {
            // Wraps the single binding from the virtual method, so overriding
            // GetPrimaryAxisLabelsString is enough to change both.
            string sLabelsBinding = GetPrimaryAxisLabelsString(context);
            if (sLabelsBinding != null)
                return new string[] { sLabelsBinding };
            return null;
        }
    }
}

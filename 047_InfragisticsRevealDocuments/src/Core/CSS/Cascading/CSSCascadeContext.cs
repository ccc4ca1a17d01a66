/*
 * Resolves CSS property names against an ordered list of property tables: the built-in
 * CSSPropertyTable comes first, then any tables passed to the constructor. It also carries the
 * media context, computed-style factory and normal font size used with them. GetProperty returns
 * the first known definition found in that order. GetSingleProperty narrows that to a
 * single-property definition, and both fall back to UnknownPropertyDefinition.Instance rather than
 * null.
 */
using System.Collections.Generic;
using System.Linq;
using Infragistics.Reveal.Documents.Core.CSS.Properties;

namespace Infragistics.Reveal.Documents.Core.CSS.Cascading
{
    internal sealed class CSSCascadeContext
    {
        #region Constructors
        public CSSCascadeContext(MediaContext mediaContext, CSSComputedStyleFactory computedStyleFactory, params CSSPropertyTableBase[] additionalPropertyTables)
        {
            // The built-in table goes first, so a name it knows is never resolved from an
            // additional table.
            this._propertyTables = new List<CSSPropertyTableBase>() { CSSPropertyTable.Instance };
            this._propertyTables.AddRange(additionalPropertyTables);
            this.ComputedStyleFactory = computedStyleFactory;
            this.MediaContext = mediaContext;
            this.NormalFontSizePoints = DefaultNormalFontSizePoints;
        } 
        #endregion

        #region Public methods

        public IEnumerable<SinglePropertyDefinitionBase> GetAllSingleProperties()
        {
            return this._propertyTables.SelectMany(p => p.GetSingleProperties());
        }

        public SinglePropertyDefinitionBase GetSingleProperty(string name)
        {
            // A known definition that is not a SinglePropertyDefinitionBase also ends in the
            // unknown definition.
            SinglePropertyDefinitionBase spdb = GetProperty(name) as SinglePropertyDefinitionBase;
            if (spdb != null)
            {
                return spdb;
            }
            return UnknownPropertyDefinition.Instance;
        }

        public PropertyDefinitionBase GetProperty(string name)
        {
            // Tables are searched in list order, and the first definition whose IsKnown is true
            // wins.
            for (int i = 0; i < this._propertyTables.Count; i++)
            {
                PropertyDefinitionBase valueDefinition = this._propertyTables[i].GetProperty(name);
                if (valueDefinition.IsKnown)
                {
                    return valueDefinition;
                }
            }
            return UnknownPropertyDefinition.Instance;
        }  
        #endregion

        #region Public properties
        public CSSComputedStyleFactory ComputedStyleFactory { get; private set; }
        public MediaContext MediaContext { get; private set; }


        public int NormalFontSizePoints { get; set; }
        #endregion

        #region Default properties
        /// <summary>
        /// One static instance that has only the built-in table and screen media; a value set on
        /// its NormalFontSizePoints is seen by every user of DefaultScreen.
        /// </summary>
        public static readonly CSSCascadeContext DefaultScreen = new CSSCascadeContext(MediaContext.Screen, new CSSComputedStyleFactory());
        #endregion

        #region Public fields
        private const int DefaultNormalFontSizePoints = 12;
        private readonly List<CSSPropertyTableBase> _propertyTables;
        #endregion
    }
}

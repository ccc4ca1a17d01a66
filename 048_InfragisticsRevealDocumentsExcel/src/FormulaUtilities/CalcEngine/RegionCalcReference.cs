/*
 * Exposes a worksheet region to the calculation engine as a reference whose value is built from a
 * nested proxy that holds the region. The constructor creates that proxy and records the region's
 * hash code, and every later read of the region goes through the proxy. Column containment and
 * intersection checks are answered by the region's address. Equality matches only another
 * reference of this class whose region compares equal with ==.
 */
using Infragistics.Reveal.Documents.Excel.CalcEngine;

namespace Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine
{
    internal sealed class RegionCalcReference : RegionCalcReferenceBase
    {
        #region Member variables

        /// <summary>
        /// Taken from the region once, in the constructor, and returned as is by GetHashCode rather
        /// than asking the region again.
        /// </summary>
        private int cachedHashCode;
        /// <summary>
        /// The only field holding the region; Region, ElementName and ValueInternal all read it
        /// through this proxy.
        /// </summary>
        private RegionArrayProxy regionArrayProxy;

        #endregion Member variables

        #region Constructor

        public RegionCalcReference(WorksheetRegion region)
        {
            this.regionArrayProxy = new RegionArrayProxy(region);
            this.cachedHashCode = region.GetHashCode();
        }

        #endregion Constructor

        #region Base class overrides

        #region ContainsColumnsOverride

        internal override bool ContainsColumnsOverride(short firstColumn, short lastColumn)
        {
            return this.Region.Address.ContainsColumns(firstColumn, lastColumn);
        }

        #endregion ContainsColumnsOverride

        #region ElementName

        public sealed override string ElementName
        {
            // Formats the region with CellReferenceMode.A1, so the name is an A1-style reference
            // string.
            get { return this.regionArrayProxy.Region.ToString(CellReferenceMode.A1, true); }
        }

        #endregion ElementName

        #region IntersectsWithColumnsOverride

        internal override bool IntersectsWithColumnsOverride(short firstColumn, short lastColumn)
        {
            return this.Region.Address.IntersectsWithColumns(firstColumn, lastColumn);
        }

        #endregion IntersectsWithColumnsOverride

        #region EqualsReferenceHelper

        protected override bool EqualsReferenceHelper(IExcelCalcReference resolvedReference)
        {
            // Any other kind of resolved reference gives false here, even one that covers the same
            // cells.
            RegionCalcReference other = resolvedReference as RegionCalcReference;

            if (other == null)
                return false;

            return this.Region == other.Region;
        }

        #endregion EqualsReferenceHelper

        #region GetHashCode

        public override int GetHashCode()
        {
            return this.cachedHashCode;
        }

        #endregion GetHashCode

        #region ValueInternal

        protected sealed override ExcelCalcValue ValueInternal
        {
            // Each read wraps the same proxy in a new ExcelCalcValue.
            get { return new ExcelCalcValue(this.regionArrayProxy); }
        }

        #endregion ValueInternal

        #endregion Base class overrides

        #region Properties

        #region Public properties

        #region Region

        public override WorksheetRegion Region
        {
            get { return this.regionArrayProxy.Region; }
        }

        #endregion Region

        #endregion Public properties

        #endregion Properties

        #region Nested Data Structures

        #region RegionArrayProxy Class

        /// <summary>
        /// Hands the region to its base class through the Region override; the region is set only
        /// by the constructor.
        /// </summary>
        internal class RegionArrayProxy : RegionArrayProxyBase
        {
            #region Member variables

            private WorksheetRegion region;

            #endregion Member variables

            #region Constructor

            public RegionArrayProxy(WorksheetRegion region)
            {
                this.region = region;
            }

            #endregion Constructor

            #region Properties

            #region Public properties

            #region Region

            public override WorksheetRegion Region
            {
                get { return this.region; }
            }

            #endregion Region

            #endregion Public properties

            #endregion Properties
        }

        #endregion RegionArrayProxy Class

        #endregion Nested Data Structures
    }
}

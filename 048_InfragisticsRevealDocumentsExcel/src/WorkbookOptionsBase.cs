using System;

using Infragistics.Reveal.Documents.Core.Packaging;

namespace Infragistics.Reveal.Documents.Excel
{
    /// <summary>
    /// A base class for options for loading and saving @<see cref="Workbook"/> instances.
    /// </summary>
    public abstract class WorkbookOptionsBase
    {
        #region Member Variables

        private IPackageFactory _packageFactory;
        private IPackageFactory _packageFactoryResolved;
        /// <summary>
        /// Supplies the fallback factory when none is set. The static constructor defaults it to
        /// creating a PackageFactory.
        /// </summary>
        internal static Func<IPackageFactory> _CreatePackageFactoryFunc;

        #endregion //Member Variables

        #region Constructor

        static WorkbookOptionsBase()
        {
            _CreatePackageFactoryFunc = (() =>
            {
                return new PackageFactory();
            });
        }

        internal WorkbookOptionsBase(IPackageFactory packageFactory)
        {
            PackageFactory = packageFactory;
        } 
        #endregion // Constructor

        #region Properties
        #region PackageFactory
        /// <summary>
        /// Gets or sets an @<see cref="IPackageFactory"/> implementation which will be used to open and create @<see cref="IPackage"/> instances when reading and writing @<see cref="Workbook"/> instances.
        /// </summary>
        public IPackageFactory PackageFactory
        {
            get { return _packageFactory; }
            set
            {
                // Assigning the same instance keeps the cached resolution.
                if (_packageFactory == value)
                    return;

                _packageFactory = value;
                // Clearing the cached resolution makes the next PackageFactoryResolved read pick
                // up the new value, or the fallback when the value is null.
                _packageFactoryResolved = null;
            }
        } 
        #endregion //PackageFactory

        #region PackageFactoryResolved
        internal IPackageFactory PackageFactoryResolved
        {
            get
            {
                // Resolved once, then cached. If no factory was set and the hook is null, the
                // result stays null and is looked up again on every read.
                if (_packageFactoryResolved == null)
                {
                    _packageFactoryResolved = this.PackageFactory; // Can be null
                    if (_packageFactoryResolved == null && _CreatePackageFactoryFunc != null)
                        _packageFactoryResolved = _CreatePackageFactoryFunc();
                }

                return _packageFactoryResolved;
            }
        } 
        #endregion // PackageFactoryResolved
        #endregion Properties
    }
}

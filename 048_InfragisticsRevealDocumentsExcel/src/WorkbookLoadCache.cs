/*
 * Opens packages for workbook loading through the options' resolved package factory, and hands
 * back the same cached wrapper when the same stream is opened again in the same mode. Disposing
 * the cache disposes the raw package held by each wrapper it created.
 */
using System;
using System.Collections.Generic;
using System.IO;

using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Core.Packaging;

namespace Infragistics.Reveal.Documents.Excel
{
	/// <summary>
	/// A cache of @<see cref="IPackage"/> objects to prevent loading the same one multiple times, possibly with different @<see cref="IPackageFactory"/> resolutions.
	/// </summary>
	internal class WorkbookLoadCache : IDisposable, IPackageFactory
	{
        #region Member Variables

        private readonly WorkbookLoadOptions _loadOptions;
        /// <summary>
        /// Created on the first Open call and null until then; Dispose treats null as nothing to
        /// release. Keys compare the stream by reference and the mode by value.
        /// </summary>
        private Dictionary<Tuple<Stream, FileMode>, CachedLoadPackage> _loadedPackages;

        #endregion //Member Variables

        #region Constructor

        internal WorkbookLoadCache(WorkbookLoadOptions loadOptions)
		{
            _loadOptions = loadOptions;
		}

		#endregion // Constructor

		#region Methods
        #region Open

        public IPackage Open(Stream stream, FileMode packageMode)
        {
            var optionsAndStream = Tuple.Create(stream, packageMode);
            if (_loadedPackages == null)
                _loadedPackages = new Dictionary<Tuple<Stream, FileMode>, CachedLoadPackage>();

            CachedLoadPackage package;
            // The same stream instance opened with a different FileMode misses here and gets a
            // separate package from the factory.
            if (false == _loadedPackages.TryGetValue(optionsAndStream, out package))
            {
                IPackageFactory packageFactory = _loadOptions.PackageFactoryResolved;
                IPackage rawPackage = packageFactory.Open(stream, packageMode);
                _loadedPackages[optionsAndStream] = package = new CachedLoadPackage(rawPackage, false);
            }

            return package;
        }

        #endregion // Open

        #region Dispose

        public void Dispose()
        {
            if (_loadedPackages != null)
            {
                // Each entry holds the raw package returned by the factory, and that raw package
                // is what gets disposed.
                foreach (var package in _loadedPackages.Values)
                {
                    ((IDisposable)package.Package).Dispose();
                }
            }
        } 
        #endregion // Dispose
	    #endregion // Methods
	}
}

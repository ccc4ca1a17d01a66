using System;
using System.ComponentModel;
using Infragistics;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
using System.Windows.Resources;

namespace Infragistics.Reveal.Windows.Themes
{
    /// <summary>
    /// Class that represents a chest of themed primitive resources for the Royale Strong theme.
    /// </summary>
    public class PrimitivesRoyaleStrong : PrimitivesResourceSet<PrimitivesRoyaleStrong.Locator>
    {
        #region Member Variables

        /// <summary>
        /// ThreadStatic keeps one copy of this field per thread, so every thread reading Instance
        /// gets its own PrimitivesRoyaleStrong rather than one shared object.
        /// </summary>
        [ThreadStatic()]
        private static PrimitivesRoyaleStrong g_Instance;

        #endregion // Member Variables

        #region Properties

        /// <summary>
        /// Returns a ThreadStatic instance of the PrimitivesRoyaleStrong class.
        /// </summary>
        public static PrimitivesRoyaleStrong Instance
        {
            get
            {
                // An initializer on a ThreadStatic field runs only for the first thread, and other
                // threads would read null. This check instead creates the instance on each
                // thread's first access. No lock is needed, as no other thread reads this copy.
                if (g_Instance == null)
                {
                    g_Instance = new PrimitivesRoyaleStrong();
                }
                // The constructor is public, so callers may still create further instances
                // alongside this per-thread one.
                return g_Instance;
            }
        } // Instance

        #endregion // Properties

        #region Constructor
        /// <summary>
        /// Initializes a new <see cref="PrimitivesRoyaleStrong"/>
        /// </summary>
        public PrimitivesRoyaleStrong()
        {
        } // ctor
        #endregion // Constructor

        #region ResourceSetLocator Class Definition
        /// <summary>
        /// Locator class for the themed primitive controls chest.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public class Locator : ResourceSetLocator
        {
            /// <summary>
            /// Gets the assembly that contains the primitive resources.
            /// </summary>
            public override System.Reflection.Assembly Assembly { get { return this.GetType().Assembly; } }
            /// <summary>
            /// Gets the theme for the primitive resources.
            /// </summary>
            public override string Theme { get { return "RoyaleStrong"; } }
            /// <summary>
            /// Gets the grouping for the primitive resources.
            /// </summary>
            public override string Grouping { get { return "Primitives"; } }
            /// <summary>
            /// Gets the path to the primitive resources.
            /// </summary>
            public override string ResourcePath { get { return @"ResourceSets\Primitives\PrimitivesRoyaleStrong_Express.xaml;" + @"ResourceSets\Primitives\PrimitivesRoyaleStrong.xaml"; } }
        }
        #endregion ResourceSetLocator Class Definition

    } // PrimitivesRoyaleStrong
}

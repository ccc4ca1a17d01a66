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
    /// Class that represents a chest of themed primitive resources for the Aero theme.
    /// </summary>
    public class PrimitivesAero : PrimitivesResourceSet<PrimitivesAero.Locator>
    {
        #region Member Variables

        /// <summary>
        /// ThreadStatic keeps one copy of this field per thread, so each thread reading Instance
        /// ends up with its own PrimitivesAero and never sees another thread's.
        /// </summary>
        [ThreadStatic()]
        private static PrimitivesAero g_Instance;

        #endregion // Member Variables

        #region Properties

        /// <summary>
        /// Returns a ThreadStatic instance of the PrimitivesAero class.
        /// </summary>
        public static PrimitivesAero Instance
        {
            get
            {
                // An initializer on this field would run only for the first thread, leaving it
                // null on every other. The check creates the instance lazily per thread instead,
                // with no lock needed since the field is never shared.
                if (g_Instance == null)
                {
                    g_Instance = new PrimitivesAero();
                }
                // The constructor is public, so instances beyond this per-thread one can also
                // exist.
                return g_Instance;
            }
        } // Instance

        #endregion // Properties

        #region Constructor
        /// <summary>
        /// Initializes a new <see cref="PrimitivesAero"/>
        /// </summary>
        public PrimitivesAero()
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
            public override string Theme { get { return "Aero"; } }
            /// <summary>
            /// Gets the grouping for the primitive resources.
            /// </summary>
            public override string Grouping { get { return "Primitives"; } }
            /// <summary>
            /// Gets the path to the primitive resources.
            /// </summary>
            public override string ResourcePath { get { return @"ResourceSets\Primitives\PrimitivesAero_Express.xaml;" + @"ResourceSets\Primitives\PrimitivesAero.xaml"; } }
        }
        #endregion ResourceSetLocator Class Definition

    } // PrimitivesAero
}

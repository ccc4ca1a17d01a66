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
    /// Class that represents a chest of themed primitive resources for the Onyx theme.
    /// </summary>
    public class PrimitivesOnyx : PrimitivesResourceSet<PrimitivesOnyx.Locator>
    {
        #region Member Variables

        /// <summary>
        /// ThreadStatic gives each thread its own copy of this field, so each thread reading
        /// Instance gets its own PrimitivesOnyx rather than one shared across threads.
        /// </summary>
        [ThreadStatic()]
        private static PrimitivesOnyx g_Instance;

        #endregion // Member Variables

        #region Properties

        /// <summary>
        /// Returns a ThreadStatic instance of the PrimitivesOnyx class.
        /// </summary>
        public static PrimitivesOnyx Instance
        {
            get
            {
                // A field initializer would run only for the first thread that touches the type.
                // The null check here makes the instance lazily on each thread's first read. No
                // lock is needed because the field is never shared between threads.
                if (g_Instance == null)
                {
                    g_Instance = new PrimitivesOnyx();
                }
                // The public constructor still lets callers build further instances outside this
                // per-thread one.
                return g_Instance;
            }
        } // Instance

        #endregion // Properties

        #region Constructor
        /// <summary>
        /// Initializes a new <see cref="PrimitivesOnyx"/>
        /// </summary>
        public PrimitivesOnyx()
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
            public override string Theme { get { return "Onyx"; } }
            /// <summary>
            /// Gets the grouping for the primitive resources.
            /// </summary>
            public override string Grouping { get { return "Primitives"; } }
            /// <summary>
            /// Gets the path to the primitive resources.
            /// </summary>
            public override string ResourcePath { get { return @"ResourceSets\Primitives\PrimitivesOnyx_Express.xaml;" + @"ResourceSets\Primitives\PrimitivesOnyx.xaml"; } }
        }
        #endregion ResourceSetLocator Class Definition

    } // PrimitivesOnyx
}

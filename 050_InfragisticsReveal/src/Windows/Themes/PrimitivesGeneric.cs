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
    /// Class that represents a chest of themed primitive resources for the generic theme.
    /// </summary>
    public class PrimitivesGeneric : PrimitivesResourceSet<PrimitivesGeneric.Locator>
    {
        #region Member Variables

        /// <summary>
        /// ThreadStatic gives each thread its own copy of this field, so every thread that reads
        /// Instance builds and keeps a separate PrimitivesGeneric.
        /// </summary>
        [ThreadStatic()]
        private static PrimitivesGeneric g_Instance;

        #endregion // Member Variables

        #region Properties

        /// <summary>
        /// Returns a ThreadStatic instance of the PrimitivesGeneric class.
        /// </summary>
        public static PrimitivesGeneric Instance
        {
            get
            {
                // An initializer on a ThreadStatic field would run only once, for the first
                // thread. This null check instead creates the instance on each thread's first
                // read. No lock is needed, since no other thread sees this copy.
                if (g_Instance == null)
                {
                    g_Instance = new PrimitivesGeneric();
                }
                // The constructor is public, so code may still create further instances besides
                // this per-thread one.
                return g_Instance;
            }
        } // Instance

        #endregion // Properties

        #region Constructor
        /// <summary>
        /// Initializes a new <see cref="PrimitivesGeneric"/>
        /// </summary>
        public PrimitivesGeneric()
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
            public override string Theme { get { return "Generic"; } }
            /// <summary>
            /// Gets the grouping for the primitive resources.
            /// </summary>
            public override string Grouping { get { return "Primitives"; } }
            /// <summary>
            /// Gets the path to the primitive resources.
            /// </summary>
            public override string ResourcePath { get { return @"ResourceSets\Primitives\PrimitivesGeneric_Express.xaml;" + @"ResourceSets\Primitives\PrimitivesGeneric.xaml;" + @"generic_shared.xaml"; } }
        }
        #endregion ResourceSetLocator Class Definition

    } // PrimitivesGeneric
}

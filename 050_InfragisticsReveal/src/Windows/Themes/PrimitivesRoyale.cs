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
    /// Class that represents a chest of themed primitive resources for the Royale theme.
    /// </summary>
    public class PrimitivesRoyale : PrimitivesResourceSet<PrimitivesRoyale.Locator>
    {
        #region Member Variables

        /// <summary>
        /// ThreadStatic keeps a separate copy of this field for every thread, so each thread
        /// reading Instance creates and holds its own PrimitivesRoyale.
        /// </summary>
        [ThreadStatic()]
        private static PrimitivesRoyale g_Instance;

        #endregion // Member Variables

        #region Properties

        /// <summary>
        /// Returns a ThreadStatic instance of the PrimitivesRoyale class.
        /// </summary>
        public static PrimitivesRoyale Instance
        {
            get
            {
                // A field initializer would run only for whichever thread first touches the type,
                // leaving other threads with null. The check here builds the instance lazily on
                // each thread's first read. No lock is needed because the field is per thread.
                if (g_Instance == null)
                {
                    g_Instance = new PrimitivesRoyale();
                }
                // The public constructor still allows additional instances outside this shared
                // per-thread one.
                return g_Instance;
            }
        } // Instance

        #endregion // Properties

        #region Constructor
        /// <summary>
        /// Initializes a new <see cref="PrimitivesRoyale"/>
        /// </summary>
        public PrimitivesRoyale()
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
            public override string Theme { get { return "Royale"; } }
            /// <summary>
            /// Gets the grouping for the primitive resources.
            /// </summary>
            public override string Grouping { get { return "Primitives"; } }
            /// <summary>
            /// Gets the path to the primitive resources.
            /// </summary>
            public override string ResourcePath { get { return @"ResourceSets\Primitives\PrimitivesRoyale_Express.xaml;" + @"ResourceSets\Primitives\PrimitivesRoyale.xaml"; } }
        }
        #endregion ResourceSetLocator Class Definition

    } // PrimitivesRoyale
}

/*
 * Supplies initial settings whose options are a FlatDataSourceOptions and makes the cube name
 * read-only. Reads go through FlatDataOptions, which fills an empty Cube from CubeName or from a
 * resource default, while setting Cube throws.
 */
using Infragistics.Olap.Core;
using System.ComponentModel;
using System;

namespace Infragistics.Olap.FlatData
{
    public class FlatDataSourceInitialSettings : InitialSettings
    {
        public FlatDataSourceInitialSettings()
            : base(new FlatDataSourceOptions())
        {
        }

        /// <summary>
        /// Returns a fresh instance on every access.
        /// </summary>
        internal static FlatDataSourceInitialSettings New
        {
            get
            {
                return new FlatDataSourceInitialSettings();

            }
        }
        internal string CubeName { get; set; }

        internal FlatDataSourceOptions FlatDataOptions
        {
            get
            {
                FlatDataSourceOptions options = this.Options as FlatDataSourceOptions;
                // The fill happens on read and is stored on the options, so after the first read
                // the name stays even if CubeName changes later.
                if (string.IsNullOrEmpty(options.Cube))
                {
                    options.Cube = string.IsNullOrEmpty(this.CubeName) ? Infragistics.Shared.SR.GetString("FlatDataSource_CubeName_Empty") : this.CubeName;
                }

                return options;
            }
        }

        [Browsable(false), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override string Cube
        {
            get
            {
                return this.FlatDataOptions.Cube;
            }
            set
            {
                throw new NotSupportedException(Infragistics.Shared.SR.GetString("FlatDataSource_Exception_CannotSetCube"));
            }
        }
    }
}

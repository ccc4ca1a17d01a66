/*
 * Registers a factory with the shared DVContainer that answers IDomainChartToolbarProvider
 * requests with a new DataPieChartToolbarProvider on every call, and does this registration only
 * once.
 */
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using Infragistics.Reveal.Helpers;
using Infragistics.Reveal.Controls.DataSource;
using Infragistics.Reveal.Controls.Toolbar;
using Infragistics.Reveal.Controls.Charts.DataAdapters;
using Infragistics.Reveal.Core.Help;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.Localization;

namespace Infragistics.Reveal.Controls.Charts
{
    [TSImportModule("igniteui-core/type", "TypeRegistrar")]
    [DontObfuscate]
    internal class DataPieChartToolbarFactoryManager
    {
        static bool _isRegistered;

        public static void Register()
        {
            // The static flag turns every Register call after the first into a no-op.
            if (!_isRegistered)
            {
                DVContainer.Instance.RegisterFactory(typeof(IDomainChartToolbarProvider), () =>
                {
                    return new DataPieChartToolbarProvider();
                });

                _isRegistered = true;
            }
        }


    }
}

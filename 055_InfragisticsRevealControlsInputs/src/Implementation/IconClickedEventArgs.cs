/*
 * Event-argument type for icon clicks. It carries no data beyond what System.EventArgs provides.
 */
using System;
using System.Windows;
using System.Runtime.ConstrainedExecution;
using System.Runtime.CompilerServices;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    internal class IconClickedEventArgs : System.EventArgs
    {


        public IconClickedEventArgs() : base()
        {
            
        }

    }
}

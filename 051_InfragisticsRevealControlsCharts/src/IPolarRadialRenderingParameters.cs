/*
 * Holds the read-write geometry a polar or radial series renders with. This is a length range, a
 * center Point, an angle range, a crossing angle and an effective maximum.
 */
using global::System;
using global::System.Collections;
using global::System.Collections.Generic;
using global::System.Linq;
using global::System.Collections.ObjectModel;
using global::System.Windows;
using global::System.Windows.Media;
using global::Infragistics.Reveal;
using global::Infragistics.Reveal.Controls;
using global::Infragistics.Reveal.Controls.Charts;
using global::Infragistics.Reveal.Controls.Charts.Util;
using global::JavaStubImpl;




using global::Infragistics.Collections;


using Num = System.Double;   // IGNORE










#pragma warning disable 0169, 0414, 1591
namespace Infragistics.Reveal.Controls.Charts
{
    
    

    

    internal interface IPolarRadialRenderingParameters
    {

        double MinLength { get; set; }



        double MaxLength { get; set; }



        Point Center { get; set; }



        double MinAngle { get; set; }



        double MaxAngle { get; set; }



        /// <summary>
        /// Only the crossing angle names its unit, radians. This interface does not fix the unit of
        /// MinAngle and MaxAngle.
        /// </summary>
        double CrossingAngleRadians { get; set; }



        double EffectiveMaximum { get; set; }





    }
}

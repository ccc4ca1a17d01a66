/*
 * Bundles two optional actions taking an XmlPartManagerBase, one for an element being loaded and
 * one for its children being loaded, and reports whether neither is set.
 */
using System;

using Infragistics.Reveal.Documents.OfficeOpenXml;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;




#pragma warning disable 1591

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{  
    #region ElementLoadCallbacks struct

    internal struct ElementLoadCallbacks
    {
        public readonly Action<XmlPartManagerBase> OnElementLoaded;
        public readonly Action<XmlPartManagerBase> OnChildrenLoaded;

        public ElementLoadCallbacks( Action<XmlPartManagerBase> onElementLoaded, Action<XmlPartManagerBase> onChildrenLoaded )
        {
            this.OnElementLoaded = onElementLoaded;
            this.OnChildrenLoaded = onChildrenLoaded;
        }

        public bool IsEmpty
        {
            // True only when both delegates are null, so a value holding just an OnChildrenLoaded
            // action still counts as not empty.
            get { return this.OnElementLoaded == null && this.OnChildrenLoaded == null; }
        }
    } 
    #endregion //ElementLoadCallbacks
}

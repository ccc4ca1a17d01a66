using Infragistics.Reveal.Controls.Layouts;
using Infragistics.Reveal.Controls.Description;
using Infragistics.Reveal.Controls.Runtime;
using System;
using System.Xml.Serialization;

namespace Infragistics
{
    /// <summary>
    /// Action to launch a sub panel (of commands)
    /// </summary>
    public class RVToolActionSubPanel : RVToolAction
    {
		public override string Type
        {
            get
            {
                return "ToolActionSubPanel";
            }
        }

		protected override void EnsureModulesLoaded()
		{
			LoadContext.ComponentRenderer = BaseRendererControl.ComponentRenderer;
			RVToolActionSubPanelModule.Register(LoadContext);
			LoadContext.Flush();
			LoadContext.ComponentRenderer = null;
		}
		

        #region Constructors
        public RVToolActionSubPanel()
        {
        }
        #endregion //Constructors

        #region Base class overrides

        #region FindByName
        /// <summary>
        /// Override can return the item from a collection property by name. To be implemented on renderer elements that have collection properties with named items.
        /// </summary>
        /// <param name="name">Item name</param>
        /// <returns>Item corresponding to the name</returns>
        public override object FindByName(string name)
        {
            object retVal;
            retVal = base.FindByName(name);
            if (retVal != null)
                return retVal;


            object objectByName = null;

            if (objectByName != null)
                return objectByName;


             return null;
        }
        #endregion //FindByName

        #region SerializeCore
        internal override void SerializeCore(RendererSerializer ser)
        {
            base.SerializeCore(ser);
        }
        #endregion //SerializeCore

        #endregion // Base class overrides

    
    }

}

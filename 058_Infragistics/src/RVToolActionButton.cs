/*
 * Extends the tool action with a display type and a corner radius. Both use the same
 * mark-on-change-or-first-set rule, and SerializeCore appends them after every base property. Its
 * Type string makes inherited event handlers register under "ToolActionButton".
 * EnsureModulesLoaded registers the button's module with the load context against the shared
 * component renderer.
 */
using Infragistics.Reveal.Framework;
using Infragistics.Reveal.Sdk;
using System;

namespace Infragistics
{
    public class RVToolActionButton : RVToolAction
    {
        #region Class and Constructors
        
        public override string Type
        {
        	get
        	{
        		return "ToolActionButton";
        	}
        }

        /// <summary>
        /// Load, which Register queues, reads context.ComponentRenderer. For that reason the
        /// renderer is assigned before Register and Flush and reset to null only afterwards.
        /// Clearing it earlier would leave Load without a renderer.
        /// </summary>
        protected override void EnsureModulesLoaded()
        {
            LoadContext.ComponentRenderer = BaseRendererControl.ComponentRenderer;
            RVToolActionButtonModule.Register(LoadContext);
            LoadContext.Flush();
            LoadContext.ComponentRenderer = null;
        }

        public RVToolActionButton()
        {
            
        }
        
        #endregion // Class and Constructors
        
        #region Properties
        
		private RVToolActionButtonDisplayType _displayType;
		public RVToolActionButtonDisplayType DisplayType
		{
			get
			{
				return this._displayType;
			}
			set
			{
				if (this._displayType != value || !IsPropDirty("DisplayType"))
                {
                    MarkPropDirty("DisplayType");
                }
				this._displayType = value;
			}
		}

		private double _cornerRadius;
		public double CornerRadius
		{
			get
			{
				return this._cornerRadius;
			}
			set
			{
				if (this._cornerRadius != value || !IsPropDirty("CornerRadius"))
                {
                    MarkPropDirty("CornerRadius");
                }
				this._cornerRadius = value;
			}
		}
        
        #endregion // Properties
        
        #region Find By
        /// <summary>
        /// This override only defers to the base. It returns the base match or null, and adds no
        /// lookup of its own.
        /// </summary>
        public override object FindByName(string name)
        {
        	object result = base.FindByName(name);
        	if (result != null)
        	{
        		return result;
        	}
        	return null;
        }
        #endregion // Find By
        
		#region Serialization
        /// <summary>
        /// The button's two properties are written after all base properties, and only when they
        /// are marked, under displayType and cornerRadius.
        /// </summary>
        internal override void SerializeCore(Framework.RendererSerializer ser)
        {
            base.SerializeCore(ser);
            if (IsPropDirty("DisplayType"))
            {
                RVToolActionButtonDisplayType _displayType = this._displayType;
                {
				ser.AddEnumProp<RVToolActionButtonDisplayType>("displayType", _displayType);
                }
            }
            if (IsPropDirty("CornerRadius"))
            {
                double _cornerRadius = this._cornerRadius;
                {
				ser.AddNumberProp("cornerRadius", _cornerRadius);
                }
            }
        }
		#endregion // Serialization
    }
}

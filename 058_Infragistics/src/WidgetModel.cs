/*
 * Gives the base backing store a typed Title string and IsTitleVisible flag, each read and written
 * under its own property name as key. It also supplies the identifier key and two factories that
 * build new WidgetModel instances from JSON or from an identifier.
 */
using Core.NetStandard;

namespace Infragistics
{
    public class WidgetModel : ActivityTrackingBackingStore
    {
        /// <summary>
        /// Passes null in place of JSON, so the instance starts without source data.
        /// </summary>
        public WidgetModel(string contextId)
          : base(contextId, null)
        {
        }

        public WidgetModel(string contextId, CPJSONObject json)
          : base(contextId, json)
        {
        }

        public string Title
        {
            get
            {
                return this.ResolveStringForKey(nameof(Title));
            }
            set
            {
                this.SetStringProperty(nameof(Title), value, null);
            }
        }

        public bool IsTitleVisible
        {
            get
            {
                return this.ResolveBoolForKey(nameof(IsTitleVisible));
            }
            set
            {
                this.SetBoolProperty(nameof(IsTitleVisible), value, null);
            }
        }

        protected override string IdentifierKey
        {
            get
            {
                return "Id";
            }
        }

        /// <summary>
        /// Both factories reuse this instance's ContextId, so created objects share its context.
        /// </summary>
        protected override ActivityTrackingBackingStore CreateNewBackingStoreObject(
          CPJSONObject json)
        {
            return new WidgetModel(this.ContextId, json);
        }

        protected override ActivityTrackingBackingStore CreateNewBackingStoreObjectWithId(
          string identifier)
        {
            // The identifier is assigned after construction, since this constructor takes only the
            // context id.
            return new WidgetModel(this.ContextId)
            {
                Identifier = identifier
            };
        }
    }
}

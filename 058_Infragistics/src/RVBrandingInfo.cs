/*
 * Holds the branding for one context: a name and a custom branding object. Instance fetches the
 * object that the context manager has under ContextManagerKey for that context and casts it to
 * this type. The custom branding is created lazily, with an empty company, on first read.
 * GetDefaultBrandingColor ignores its workspaceId and returns the custom branding's color, which
 * falls back to the theme color when none was set.
 */
using System.Windows;
using Infragistics.Shared;

namespace Infragistics
{
    public class RVBrandingInfo
    {
        public static readonly string ContextManagerKey = "RVBrandingInfo";
        private string _name;
        private RVCustomBrandingInfo _customBrandingInfo;
        private string _contextId;

        public static RVBrandingInfo Instance(string contextId)
        {
            return ((RVBrandingInfo)CPContextManager.ResolveManager(contextId, ContextManagerKey));
        }

        public RVBrandingInfo(string contextId)
        {
            _contextId = contextId;
        }

        public string ContextId
        {
            get
            {
                return _contextId;
            }
        }
        
        public virtual string Name
        {
            get
            {
                return _name;
            }
            set
            {
                _name = value;
            }
        }

        public virtual RVCustomBrandingInfo CustomBrandingInfo
        {
            get
            {
                // Lazy creation means the getter never returns null unless null was assigned
                // through the setter.
                if (_customBrandingInfo == null)
                {
                    _customBrandingInfo = new RVCustomBrandingInfo(ContextId);
                    _customBrandingInfo.BrandingCompany = "";
                }
                return _customBrandingInfo;
            }
            set
            {
                _customBrandingInfo = value;
            }
        }

        public virtual int GetDefaultBrandingColor(string workspaceId)
        {
            return CustomBrandingInfo.BrandingColor;
        }
    }
}

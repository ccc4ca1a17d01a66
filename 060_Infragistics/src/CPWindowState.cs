/*
 * Describes a window as a key-value backing object, so it can be built from JSON or from explicit
 * values and restored later. Each property reads or writes its own short key, and the user id is
 * resolved from the given context at construction rather than passed in.
 */
using Core.NetStandard.DataObjects;

namespace Infragistics
{
    /// <summary>
    /// This is the description of a window.  This is the serializeable format for the description of a window that can be restored at app startup
    /// </summary>
    public class CPWindowState: BackingStoreObjectBase
    {
        public CPWindowState(CPJSONObject json) : base(json)
        {
        }

        public CPWindowState(string windowType, string uniqueId, string title, string contextId)
        {
            WindowType = windowType;
            UniqueId = uniqueId;
            // Resolved once here and stored; it does not follow later changes to the context.
            UserId = CPContextManager.ResolveUserId(contextId);
            Title = title;
        }

        /// <summary>
        /// The keys wt, uid, user and title form the stored format; renaming them would stop states
        /// built from JSON with the old keys from resolving.
        /// </summary>
        public string WindowType
        {
            get
            {
                return ResolveStringForKey("wt");
            }

            set
            {
                SetValueForKey("wt", value);
            }
        }

        public string UniqueId
        {
            get
            {
                return ResolveStringForKey("uid");
            }

            set
            {
                SetValueForKey("uid", value);
            }
        }

        public string UserId
        {
            get
            {
                return ResolveStringForKey("user");
            }

            set
            {
                SetValueForKey("user", value);
            }
        }

        public string Title
        {
            get
            {
                return ResolveStringForKey("title");
            }
            set
            {
                SetValueForKey("title", value);
            }
        }
    }
}

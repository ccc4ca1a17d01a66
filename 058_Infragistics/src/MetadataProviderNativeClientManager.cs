/*
 * Caches metadata clients for one context, one per provider key and engine choice, creating a
 * local or remote client on first request.
 */
namespace Infragistics
{

    public class MetadataProviderNativeClientManager
    {
        string _contextId;

        readonly CPDictionary clientsByProviderKey = new CPDictionary();

        public MetadataProviderNativeClientManager(string contextId) {
            _contextId = contextId;
        }

        public IMetadataProviderNativeClient MetadataProviderNativeClient(string providerKey, bool useServerEngine)
        {
            // The cache key joins the provider key and engine, so "abc" with the server engine
            // gives "abc_remote". A null provider becomes "", giving "_local" or "_remote".
            var pKeyComponent = providerKey ?? "";
            var sessionComponent = useServerEngine ? "remote" : "local";
            var key = pKeyComponent + "_" + sessionComponent;
            
            var view = (IMetadataProviderNativeClient)clientsByProviderKey.Get(key);
            if (view == null)
            {
                IMetadataProviderNativeClient client;
                // The flag picks the local or remote client class. The new client is stored so
                // later calls with the same key return that same instance.
                if (!useServerEngine)
                {
                    client = new MetadataProviderNativeClientLocal(_contextId, providerKey);
                }
                else
                {
                    client = new MetadataProviderNativeClientRemote(_contextId, providerKey);
                }

                view = client;
                clientsByProviderKey[key] = view;
            }

            return view;
        }
    }
}

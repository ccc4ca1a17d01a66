/*
 * Describes a versioned JSON file listed in the map metadata and loads its contents into Lookup.
 * WhenLocalFileAvailable queues a callback, then reads the file from MapFileDataStore's cache or
 * downloads it from ResolveServerUrl, stores it and drains the queue. The two subclasses read
 * Lookup as map string translations and as place coordinates.
 */
using Infragistics.Reveal;
using Reveal.Sdk;
using System;
using System.Runtime.CompilerServices;
using System.IO;
using System.Linq;
using System.Windows;

namespace Infragistics
{
    public class MapJsonFileInfo : BackingStoreObjectBase
    {
        /// <summary>
        /// Parsed file contents; null until loaded from the cache, and still null after a failed
        /// download.
        /// </summary>
        public CPDictionary Lookup;

        private CPList _whenLocalFileAvailableQueue;

        public MapJsonFileInfo()
        {
        }

        public MapJsonFileInfo(CPJSONObject json) : base(json)
        {

        }

        public String FileName { get
            {
                return ResolveStringForKey("fileName");
            } }

        public String Version
        {
            get
            {
                return ResolveStringForKey("version");
            }
        }

        /// <summary>
        /// If the file is already loaded, or cached with a matching version, queued callbacks run
        /// synchronously before this returns; otherwise they run when Download finishes.
        /// </summary>
        public void WhenLocalFileAvailable(ExecutionBlock _action)
        {
            if (_whenLocalFileAvailableQueue == null)
            {
                _whenLocalFileAvailableQueue = new CPList();
            }

            _whenLocalFileAvailableQueue.Add((Object)_action);

            if (Lookup == null)
            {
                Lookup = MapFileDataStore.GetLocalFile(this);
            }

            if (Lookup != null)
            {
                OnLocalFileAvailable();
            }
            else
            {
                Download();
            }
        }


        /// <summary>
        /// Stores the file in the cache under FileName.json with this entry's version, then reads
        /// it back through GetLocalFile. On error the queue is still drained, so callbacks run with
        /// Lookup null.
        /// </summary>
        public void Download()
        {
            String resourceFileName = FileName + ".json";

            String path = MapFileDataStore.ResolveServerUrl() + resourceFileName;

            HttpRequestBuilder.Create().
            SetURL(path).
            SetHttpMethod(SessionHTTPMethod.Get).
            SetFileDownloadedHandler((String filePath) => {
                MapFileDataStore.Instance.AddFileToStorage(resourceFileName, resourceFileName, Version, filePath);

                Lookup = MapFileDataStore.GetLocalFile(this);

                OnLocalFileAvailable();
            }).
            SetErrorHandler((CloudError cloudError) =>
                {
                    OnLocalFileAvailable();
                }).
                BuildAndExecute();
        }

        /// <summary>
        /// Drains the queue in FIFO order, removing each action before it runs.
        /// </summary>
        private void OnLocalFileAvailable()
        {
            if (_whenLocalFileAvailableQueue != null)
            {
                lock (_whenLocalFileAvailableQueue)
                {

                    while (_whenLocalFileAvailableQueue.Count > 0)
                    {
                        ExecutionBlock action = (ExecutionBlock)_whenLocalFileAvailableQueue[0];

                        _whenLocalFileAvailableQueue.RemoveAt(0);

                        action();
                    }
                }
            }
        }
    }

    public class MapLocalizationFileInfo : MapJsonFileInfo
    {
        public MapLocalizationFileInfo()
        {
        }

        public MapLocalizationFileInfo(CPJSONObject json) : base(json)
        {

        }

        /// <summary>
        /// Falls back to the given text when nothing is loaded or the text has no translation.
        /// </summary>
        public string GetLocalizedText(string text)
        {
            if (Lookup != null && Lookup.ContainsKey(text))
            {
                return (string) Lookup[text];
            }

            return text;
        }
    }

    public class MapCoordinateLookupFileInfo : MapJsonFileInfo
    {
        public MapCoordinateLookupFileInfo()
        {
        }

        public MapCoordinateLookupFileInfo(CPJSONObject json) : base(json)
        {

        }

        /// <summary>
        /// Each entry is an object with lat and lon, e.g. {"lat": 10.5, "lon": -20.25} gives
        /// LatLng(10.5, -20.25). Returns null when the text is unknown or nothing is loaded.
        /// </summary>
        public LatLng GetCoordinate(string text)
        {
            if (Lookup != null && Lookup.ContainsKey(text))
            {
                CPJSONObject o = CPJSONObject.CreateFromJSONObject(Lookup[text]);
                return new LatLng(o.ResolveDoubleForKey("lat"), o.ResolveDoubleForKey("lon"));
            }

            return null;
        }
    }
}

/*
 * Loads and caches the map metadata used for shapes, label translation and place-name coordinates.
 * A single instance is created asynchronously: Initialize requests MapData.json from
 * ResolveServerUrl, and ReceivedMapInfo builds the instance. It then waits for the
 * English-to-current-locale strings file before marking the store Initialized and draining the
 * WhenReady queue. The shapeFiles, localizationFiles and coordinateLookupFiles arrays of that JSON
 * are wrapped lazily in typed info objects. Downloaded files live in an EMFileStorage cache and
 * count as present only when their stored version equals the version in the metadata.
 */
using Infragistics.Reveal;
using Reveal.Sdk;
using System;
using System.Runtime.CompilerServices;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using Infragistics.ReportPlus.DataLayer.Engine.Db;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
    public class MapFileDataStore : BackingStoreObjectBase
    {
        // make sure this path doesn't point to a development folder
        public const string SERVER = "https://downloads.example/xplatform/reveal/v1.0.0.2/";

        /// <summary>
        /// Cache name shared by every EMFileStorage this class creates, including the one rebuilt
        /// by ClearFileStorage.
        /// </summary>
        private const string CACHE_NAME = "ShapeFileCache";

		//**********************************
		// static vars
		//**********************************

		static private MapFileDataStore _instance;

        /// <summary>
        /// English-to-locale strings taken from the localization file's Lookup once it is
        /// available; it is null until then, so GetLocalizedText returns keys unchanged.
        /// </summary>
        static private CPDictionary _englishToLocaleDictionary;

		/// <summary>
		/// Moves from Uninitialized to Initializing to Initialized, or to Errored if MapData.json
		/// fails, and ClearCache resets it to Uninitialized.
		/// </summary>
		static private InitializationState _status = InitializationState.Uninitialized;

        private EMFileStorage _localFileCache;

        /// <summary>
        /// Typed wrappers over the metadata's JSON arrays, each built on first access and left null
        /// while its key is absent.
        /// </summary>
        private CPList _mapInfo;

        private CPList _localizationFiles;

        private CPList _coordinateLookupFiles;

        private MapFileDataStore(CPJSONObject json)
		: base(json)
		{
			// Uses the default cache location, while the second constructor is used when embedded,
			// with the SDK's shapes cache path.
			_localFileCache = new EMFileStorage(CACHE_NAME);
		}

		private MapFileDataStore(CPJSONObject json, string storageBasePath)
			: base(json)
		{
			_localFileCache = new EMFileStorage(CACHE_NAME, storageBasePath);
		}

        /// <summary>
        /// Starts initialization on first use but does not wait for it. The instance is only
        /// assigned in ReceivedMapInfo after the HTTP response, so this returns null until then,
        /// and code that needs it should go through WhenReady.
        /// </summary>
        static public MapFileDataStore Instance
		{
			get
			{
				if (_instance == null)
				{
					Initialize();
				}

				return _instance;
			}
		}

        public string ServerPath
        {
            get { return ResolveStringForKey("serverPath"); }
            set { SetValueForKey("serverPath", value); }
        }

        public string RelativeServerPath
        {
            get { return ResolveStringForKey("relativeServerPath"); }
            set { SetValueForKey("relativeServerPath", value); }
        }

        public CPList ShapeFiles
        {
            get
            {
                EnsureMapInfo();

                return _mapInfo;
            }
        }

        /// <summary>
        /// Builds _mapInfo once from the shapeFiles array, wrapping each element in a
        /// MapDataSourceInfo; later calls reuse it, and without the key it stays null.
        /// </summary>
        private void EnsureMapInfo()
        {
            if (ContainsKey("shapeFiles") && _mapInfo == null) // not created yet
            {
                _mapInfo = new CPList();
                CPList shapeFileList = ResolveListForKey("shapeFiles");

                if (shapeFileList != null)
                {
                    for (Int32 i = 0, count = shapeFileList.Count; i < count; i++)
                    {
                        MapDataSourceInfo kvi = new MapDataSourceInfo(CPJSONObject.CreateFromJSONObject(shapeFileList[i]));

                        _mapInfo.Add((Object)kvi);
                    }
                }
            }
        }

        public CPList LocalizationFiles
        {
            get
            {
                EnsureLocalizationFiles();

                return _localizationFiles;
            }
        }

        /// <summary>
        /// Same pattern as EnsureMapInfo, with MapLocalizationFileInfo elements from
        /// localizationFiles.
        /// </summary>
        private void EnsureLocalizationFiles() 
        {
            if (ContainsKey("localizationFiles") && _localizationFiles == null)
            {
                _localizationFiles = new CPList();
                CPList localizationFileList = ResolveListForKey("localizationFiles");

                if (localizationFileList != null)
                {
                    for (Int32 i = 0, count = localizationFileList.Count; i < count; i++)
                    {
                        MapLocalizationFileInfo info = new MapLocalizationFileInfo(CPJSONObject.CreateFromJSONObject(localizationFileList[i]));
                        _localizationFiles.Add((Object)info);
                    }
                }
            }
        }

        public CPList CoordinateLookupFiles
        {
            get
            {
                EnsureCoordinateLookupFiles();

                return _coordinateLookupFiles;
            }
        }

        /// <summary>
        /// Same pattern as EnsureMapInfo, with MapCoordinateLookupFileInfo elements from
        /// coordinateLookupFiles.
        /// </summary>
        private void EnsureCoordinateLookupFiles()
        {
            if (ContainsKey("coordinateLookupFiles") && _coordinateLookupFiles == null)
            {
                _coordinateLookupFiles = new CPList();
                CPList coordinateLookupFileList = ResolveListForKey("coordinateLookupFiles");

                if (coordinateLookupFileList != null)
                {
                    for (Int32 i = 0, count = coordinateLookupFileList.Count; i < count; i++)
                    {
                        MapCoordinateLookupFileInfo info = new MapCoordinateLookupFileInfo(CPJSONObject.CreateFromJSONObject(coordinateLookupFileList[i]));
                        _coordinateLookupFiles.Add((Object)info);
                    }
                }
            }
        }

        /// <summary>
        /// Returns true only when the instance already exists. Otherwise it returns false, either
        /// because a request is in flight or because it has just started one. After an error the
        /// status is Errored, so a later call, or WhenReady, starts a new request.
        /// </summary>
        static public Boolean Initialize()
        {
            if (_instance != null)
            {
                return true;
            }

            if (_status == InitializationState.Initializing)
            {
                return false;
            }

            _status = InitializationState.Initializing;

            EMLocalizationHelper.GetCurrentSupportedLocale();

			// The success handler hands the parsed JSON to ReceivedMapInfo, while the error
			// handler only records Errored and leaves queued WhenReady actions waiting.
			HttpRequestBuilder.Create().
                SetURL(ResolveServerUrl() + "/MapData.json").
                SetResponseType(SessionResponseType.Json).
                SetHttpMethod(SessionHTTPMethod.Get).
                SetSuccessHandler((Object o) => {
                    ReceivedMapInfo((CPJSONObject)o);
                }).
                SetErrorHandler((CloudError cloudError) =>
                {
                    _status = InitializationState.Errored;
                })
                .BuildAndExecute();

            return false;
        }

        /// <summary>
        /// Returns the cached .shp path for this shape entry, or null when the file is missing or
        /// stored under another version, so the caller knows to download it. It reads _instance
        /// directly, so the instance must already exist.
        /// </summary>
        public static String GetMapInfoShp(MapDataSourceInfo info)
        {
            EMFileStorageItemInfo itemInfo = _instance._localFileCache.GetFile(info.FileName + ".shp");

            // need to verify version as the same file name may be used for updated content in the future
            if (itemInfo != null && itemInfo.Version == info.Version)
            {
                return itemInfo.FullPath;
            }

            return null;
        }

        /// <summary>
        /// Same lookup as GetMapInfoShp, for the .dbf file.
        /// </summary>
        public static String GetMapInfoDbf(MapDataSourceInfo info)
        {
            EMFileStorageItemInfo itemInfo = _instance._localFileCache.GetFile(info.FileName + ".dbf");

            // need to verify version as the same file name may be used for updated content in the future
            if (itemInfo != null && itemInfo.Version == info.Version)
            {
                return itemInfo.FullPath;
            }

            return null;
        }

        /// <summary>
        /// Entries are looked up by FileName plus .json, which is the id MapJsonFileInfo.Download
        /// stores them under.
        /// </summary>
        public static Boolean HasLocalFile(MapJsonFileInfo info)
        {
            EMFileStorageItemInfo itemInfo = _instance._localFileCache.GetFile(info.FileName + ".json");

            return itemInfo != null && itemInfo.Version == info.Version;
        }

        public static CPDictionary GetLocalFile(MapJsonFileInfo info)
        {
            EMFileStorageItemInfo itemInfo = _instance._localFileCache.GetFile(info.FileName + ".json");

            if (itemInfo != null && itemInfo.Version == info.Version)
            {
                // Opens the cached file, deserializes it as a JSON object and copies its top-level
                // entries into a CPDictionary.
                return ToDictionary((Dictionary<String, Object>) NativeDataLayerUtility.DeserializeFromJsonStream(NativeDataLayerUtility.OpenDataStream(NativeDataLayerUtility.OpenFile(itemInfo.FullPath, (ReportPlusError error) => { })), (ReportPlusError error) => { }));
            }

            return null;
        }

        /// <summary>
        /// Copies the top-level key/value pairs and assigns the values as they are, without
        /// converting nested objects.
        /// </summary>
        static public CPDictionary ToDictionary(Dictionary<String, Object> json)
        {
            CPDictionary result = new CPDictionary();

            CPList keys = NativeDataLayerUtility.GetKeysList(json);

            for (Int32 i = 0, keysCount = keys.Count; i < keysCount; i++)
            {
                String key = (String)keys[i];

                result[key] = json[key];
            }

            return result;
        }

        static private void ReceivedMapInfo(CPJSONObject mapInfo)
        {
            // When embedded, the cache is kept under the SDK's shapes cache path.
            if (SdkUtility.IsEmbedded())
            {
                _instance = new MapFileDataStore(mapInfo, SdkUtility.GetShapesCachePath());
            }
            else 
            {
                _instance = new MapFileDataStore(mapInfo);
            }

            // Gets the strings file for English to the current locale, e.g. MapStrings.en.fr, or
            // MapStrings.en.en when that one is not listed.
            var localizationInfo = _instance.GetLocalizationInfo("en", EMLocalizationHelper.GetCurrentSupportedLocale());

            // Status becomes Initialized only in this callback, which MapJsonFileInfo also runs
            // when the download fails; in that case Lookup is null and texts stay untranslated.
            // _instance is already set at this point, so IsReady is true before this runs.
            localizationInfo.WhenLocalFileAvailable(() =>
            {
                _englishToLocaleDictionary = localizationInfo.Lookup;

                _status = InitializationState.Initialized;

                OnReady();
            });
        }

        static public InitializationState GetStatus()
        {
            return _status;
        }

        /// <summary>
        /// Returns null for an empty id or when the metadata has no shapeFiles.
        /// </summary>
        public MapDataSourceInfo GetInfo(String id)
        {
            if (CPStringUtility.IsNullOrEmpty(id) || ShapeFiles == null) {
                return null;
            }

            // Searches depth-first: each top-level entry is checked by Id or non-empty
            // AlternateId, then its whole subtree, before the next entry. For example, with world
            // > country > region, looking up the region's id checks world, then runs
            // GetChildInfo(world), which checks country and then runs GetChildInfo(country).
            for (int i = 0; i < ShapeFiles.Count; i++)
            {
                MapDataSourceInfo item = (MapDataSourceInfo)ShapeFiles[i];
                if (item.Id == id || (!CPStringUtility.IsNullOrEmpty(item.AlternateId) && item.AlternateId == id))
                {
                    return item;
                }
                else
                {
                    MapDataSourceInfo childResult = GetChildInfo(item, id);
                    if (childResult != null)
                    {
                        return childResult;
                    }
                }
            }

            return null;
        }

        /// <summary>
        /// Recursively searches the descendants of item in the same order and with the same
        /// Id/AlternateId match as GetInfo.
        /// </summary>
        private MapDataSourceInfo GetChildInfo(MapDataSourceInfo item, string id)
        {
            if (item.Children != null)
            {
                for (int i = 0; i < item.Children.Count; i++)
                {
                    MapDataSourceInfo child = (MapDataSourceInfo)item.Children[i];
                    if (child.Id == id || (!CPStringUtility.IsNullOrEmpty(child.AlternateId) && child.AlternateId == id))
                    {
                        return child;
                    }
                    if (child.Children != null)
                    {
                        MapDataSourceInfo childResult = GetChildInfo(child, id);
                        if (childResult != null)
                        {
                            return childResult;
                        }
                    }
                }
            }
            return null;
        }

        public CPList GetLocalizationFileNames() {
		    CPList names = new CPList();
		    for (int i = 0; i < LocalizationFiles.Count; i++)
		    {
		        names.Add(((MapLocalizationFileInfo)LocalizationFiles[i]).FileName);
		    }
		    return names;
        }

        /// <summary>
        /// Builds MapStrings.&lt;from&gt;.&lt;to&gt;, treating empty locales as en, e.g. ("en",
        /// "de") looks for MapStrings.en.de. An exact match returns at once; otherwise
        /// MapStrings.en.en is returned if listed, else null.
        /// </summary>
        public MapLocalizationFileInfo GetLocalizationInfo(string fromLocale, string toLocale)
        {
            if (CPStringUtility.IsNullOrEmpty(fromLocale)) fromLocale = "en";
            if (CPStringUtility.IsNullOrEmpty(toLocale)) toLocale = "en";

            string fileName = "MapStrings" + "." + fromLocale + "." + toLocale;
            string fallBackFileName = "MapStrings" + "." + "en" + "." + "en";

            MapLocalizationFileInfo fallBackResult = null;
            for (int i = 0; i < LocalizationFiles.Count; i++)
            {
                MapLocalizationFileInfo item = (MapLocalizationFileInfo)LocalizationFiles[i];
                if (item.FileName == fileName)
                {
                    return item;
                }
                else if (item.FileName == fallBackFileName)
                {
                    fallBackResult = item;
                }
            }

            return fallBackResult;
        }

		/// <summary>
		/// Stores the downloaded file under id with its version, then returns the cached full path,
		/// read back by the same id.
		/// </summary>
		public String AddFileToStorage(String id, String fileName, String version, String downloadPath)
		{
			_localFileCache.StoreFile(id, fileName, downloadPath, version);

			return _localFileCache.GetFile(id).FullPath;
		}

        /// <summary>
        /// Becomes true once ReceivedMapInfo has created the instance, which can happen before the
        /// status reaches Initialized.
        /// </summary>
        static private Boolean IsReady
        {
            get { return _instance != null; }
        }

        /// <summary>
        /// With an identifier, action is deferred until the store is ready and that shape entry's
        /// local file is available; if no entry has that id, action is not run. With a null or
        /// empty identifier, action joins the ready queue. The queue is drained at once if the
        /// instance exists; otherwise a request is started unless one is already in progress.
        /// </summary>
        static public void WhenReady(String identifier, ExecutionBlock action)
        {
            if (!CPStringUtility.IsNullOrEmpty(identifier))
            {
                ExecutionBlock block = new ExecutionBlock(() =>
                {
                    MapDataSourceInfo info = Instance.GetInfo(identifier);

                    if (info != null)
                    {
                        info.WhenLocalFileAvailable(action);
                    }
                });

                if (IsReady)
                {
                    block();
                }
                else
                {
                    // Calling again with null queues the wrapper so it runs once the store is
                    // ready.
                    WhenReady(null, block);
                }

                return;
            }

            if (_whenReadyQueue == null)
            {
                _whenReadyQueue = new CPList();
            }

            _whenReadyQueue.Add((Object)action);

            if (IsReady)
            {
                OnReady();
            }
            else if (_status != InitializationState.Initializing)
            {
                Initialize();
            }
        }

        static private CPList _whenReadyQueue;

        /// <summary>
        /// Runs queued actions in FIFO order. Each action is removed before it runs, and the count
        /// is read again on every loop, so actions queued by a running action on this thread also
        /// run in this pass.
        /// </summary>
        static private void OnReady()
        {
            if (_whenReadyQueue != null)
            {
                lock (_whenReadyQueue)
                {

                    while (_whenReadyQueue.Count > 0)
                    {
                        ExecutionBlock action = (ExecutionBlock)_whenReadyQueue[0];

                        _whenReadyQueue.RemoveAt(0);

                        action();
                    }
                }
            }
        }

        /// <summary>
        /// Returns the key itself until the strings dictionary is loaded, or when the dictionary
        /// has no entry for the key.
        /// </summary>
        static public String GetLocalizedText(String key)
        {
            if (_englishToLocaleDictionary == null)
            {
                return key;
            }

            if (_englishToLocaleDictionary.ContainsKey(key))
            {
                return (String) _englishToLocaleDictionary[key];
            }

            return key;
        }

        /// <summary>
        /// Waits until the store is ready, then deletes the cached files and resets the instance,
        /// status, queue and strings, so the next Instance or WhenReady call reloads MapData.json.
        /// Because this runs inside OnReady and clears the queue, any actions queued behind it are
        /// discarded.
        /// </summary>
        public static void ClearCache()
        {
            WhenReady(null, new ExecutionBlock(() =>
            {
                Instance.ClearFileStorage();
                _instance = null;
                _status = InitializationState.Uninitialized;
                _whenReadyQueue.Clear();
                if (_englishToLocaleDictionary != null)
                {
                    _englishToLocaleDictionary.Clear();
                }
            }));
        }

        /// <summary>
        /// Deletes the cached files, then opens a new storage with the same cache name.
        /// </summary>
        public void ClearFileStorage()
        {
            _localFileCache.ClearCache();
            _localFileCache = new EMFileStorage(CACHE_NAME);
        }

        /// <summary>
        /// Asks each coordinate lookup file in list order, and the first file that knows the
        /// location wins; returns null for an empty location.
        /// </summary>
        public LatLng GetCoordinate(string location)
        {
            if (CPStringUtility.IsNullOrEmpty(location))
            {
                return null;
            }

            for (int i = 0; i < CoordinateLookupFiles.Count; i++)
            {
                MapCoordinateLookupFileInfo item = (MapCoordinateLookupFileInfo)CoordinateLookupFiles[i];
                LatLng result = item.GetCoordinate(location);
                if (result != null)
                {
                    return result;
                }
            }

            return null;
        }

        /// <summary>
        /// action runs once, when the last lookup file is available. If there are no lookup files,
        /// action runs at once.
        /// </summary>
        public static void WhenCoordinateLookupReady(ExecutionBlock action)
        {
            ExecutionBlock block = new ExecutionBlock(() =>
            {
                CPList lookupFiles = MapFileDataStore.Instance.CoordinateLookupFiles;
                // The counter is shared by the closures below. Each file's callback decrements it,
                // e.g. 3 files count 3, 2, 1, 0, and the callback that reaches 0 runs action.
                // Callbacks for cached files fire synchronously inside the loop. They also fire
                // after a failed download, so action still runs, with that file's Lookup null.
                int downloadsPending = lookupFiles == null ? 0 : lookupFiles.Count;
                if (downloadsPending == 0)
                {
                    action();
                    return;
                }
                for (int i = 0; i < MapFileDataStore.Instance.CoordinateLookupFiles.Count; i++)
                {
                    MapCoordinateLookupFileInfo localFileInfo = ((MapCoordinateLookupFileInfo)MapFileDataStore.Instance.CoordinateLookupFiles[i]);
                    if (localFileInfo != null)
                    {
                        localFileInfo.WhenLocalFileAvailable(new ExecutionBlock(() =>
                        {
                            downloadsPending--;

                            if (downloadsPending == 0)
                            {
                                action();
                            }
                        }));
                    }
                }
            });

            if (IsReady)
            {
                block();
            }
            else
            {
                WhenReady(null, block);
            }

            return;
        }

        /// <summary>
        /// Base URL for MapData.json and for every JSON file MapJsonFileInfo downloads; when
        /// embedded, the SDK provides it.
        /// </summary>
        public static string ResolveServerUrl()
        {
            if (SdkUtility.IsEmbedded())
            {
                return SdkUtility.GetShapesMetadataFileUrl();
            }
            return SERVER;
        }
    }
}

/*
 * Stores and retrieves string values by key in per-user storage, picking the backend on each call
 * through NativeReflectorUtility.IsRunningAsUwp. Under a package identity, each key is a file in
 * the app's LocalCacheFolder. Otherwise, each key is a file in the isolated storage store for the
 * current user and assembly. Saving overwrites any previous value. Loading a missing key gives an
 * empty string, and deleting a missing key does nothing.
 */
using System;
using System.IO.IsolatedStorage;
using System.IO;
using System.Security.Cryptography;
using System.Collections.Generic;
using Windows.Storage;

namespace Infragistics
{
    public class NativeLongTermStorageUtility
    {
        static object _lockStorage = new object();

        private static void SaveItemForKeyUwp(String key, String item)
        {
            // The key is joined straight into the path, so it must be a valid file name;
            // WriteAllText creates or replaces the file.
            File.WriteAllText(ApplicationData.Current.LocalCacheFolder.Path + "/" + key, item);
        }

        public static String LocalFolderPath
        {
            get
            {
                // This exposes LocalFolder, which is a different folder from the LocalCacheFolder
                // used by the save, load and delete methods.
                return ApplicationData.Current.LocalFolder.Path;
            }
        }

        public static void SaveItemForKey(String key, String item)
        {
            if (NativeReflectorUtility.IsRunningAsUwp())
            {
                SaveItemForKeyUwp(key, item);
            }
            else
            {
                using (IsolatedStorageFile isf = IsolatedStorageFile.GetUserStoreForAssembly())
                {
                    // FileMode.Create truncates an existing file, so the new item fully replaces
                    // the old one.
                    using (var writer = new StreamWriter(new IsolatedStorageFileStream(key, System.IO.FileMode.Create, isf)))
                    {
                        writer.Write(item);
                    }
                }
            }
        }

        private static String LoadItemForKeyUwp(String key)
        {
            string path = ApplicationData.Current.LocalCacheFolder.Path + "/" + key;

            if (File.Exists(path))
            {
                return File.ReadAllText(path);
            }
            else
            {
                // A missing file yields "" rather than null, so a missing key looks the same as a
                // saved empty string.
                return "";
            }
        }

        public static String LoadItemForKey(String key)
        {
            if (NativeReflectorUtility.IsRunningAsUwp())
            {
                return LoadItemForKeyUwp(key);
            }
            else
            {
                try
                {
                    using (IsolatedStorageFile isf = IsolatedStorageFile.GetUserStoreForAssembly())
                    {
                        // OpenOrCreate means loading an unknown key creates an empty file for it
                        // and returns "".
                        using (var reader = new StreamReader(new IsolatedStorageFileStream(key, System.IO.FileMode.OpenOrCreate, isf)))
                        {
                            return reader.ReadToEnd();
                        }
                    }
                }
                catch (IOException)
                {
                    return "";
                }
            }
        }

        private static void DeleteItemForKeyUwp(String key)
        {
            string path = ApplicationData.Current.LocalCacheFolder.Path + "/" + key;

            if (File.Exists(path))
            {
                File.Delete(path);
            }
        }

        public static void DeleteItemForKey(String key)
        {
            if (NativeReflectorUtility.IsRunningAsUwp())
            {
                DeleteItemForKeyUwp(key);
            }
            else
            {
                using (IsolatedStorageFile isf = IsolatedStorageFile.GetUserStoreForAssembly())
                {
                    if (isf.FileExists(key))
                    {
                        isf.DeleteFile(key);
                    }
                }
            }
        }

        public static void Clear()
        {
            if (NativeReflectorUtility.IsRunningAsUwp())
            {
                ClearForUwp();
            }
            else
            {
                using (IsolatedStorageFile isf = IsolatedStorageFile.GetUserStoreForAssembly())
                {
                    // Remove deletes the whole isolated store for this user and assembly, so every
                    // key goes at once.
                    isf.Remove();
                }
            }
        }

        private static void ClearForUwp()
        {
        }

        public static String SecureLoadItemForKey(String key)
        {
            return null;
        }

        public static void SecureSaveItemForKey(String key, String item)
        {
        }
    }
}

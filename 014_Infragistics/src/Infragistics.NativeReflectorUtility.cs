/*
 * Offers reflection helpers that list an object's public property names and read a property by
 * name. It also detects whether the process runs with a package identity, which
 * NativeLongTermStorageUtility uses to choose its storage backend. Detection first checks the OS
 * version and then asks kernel32 for the current package name. The answer is cached in static
 * fields after the first check.
 */
using System;
using System.Text;
using System.Reflection;
using System.Windows;
using System.Runtime.InteropServices;

namespace Infragistics
{
    public class NativeReflectorUtility
    {
        /// <summary>
        /// Win32 result meaning the calling process has no package identity.
        /// </summary>
        const long APPMODEL_ERROR_NO_PACKAGE = 15700;
        const long ERROR_INSUFFICIENT_BUFFER = 122;
        static bool _hasChecked = false;
        static bool _isUwp = false;

        /// <summary>
        /// GetCurrentPackageFullName exists only on Windows 8 (version 6.2) and later.
        /// </summary>
        [DllImport("kernel32.dll", CharSet = CharSet.Unicode, SetLastError = true)]
        static extern int GetCurrentPackageFullName(
            ref int packageFullNameLength,
            System.Text.StringBuilder packageFullName);

        public static CPList GetPublicPropertyNames(Object obj)
        {
            CPList names = new CPList();
            if (obj != null)
            {
                // A null obj gives an empty list rather than an exception.
                foreach (System.Reflection.PropertyInfo pi in obj.GetType().GetProperties())
                {
                    names.Add(pi.Name);
                }
            }
            return names;
        }

        public static String FixPropertyName(String propertyName)
        {
            return propertyName;
        }

        public static Object GetPropertyValue(String propName, Object obj)
        {
            // A null name returns the object itself; an unknown name returns null, the same as a
            // property whose value is null.
            if (propName == null) return obj;
            System.Reflection.PropertyInfo pi = (System.Reflection.PropertyInfo)obj.GetType().GetProperty(propName);
            if (pi != null)
            {
                return pi.GetValue(obj, null);
            }
            return null;
        }

        public static bool IsRunningAsUwp()
        {
            // && short-circuits, so the native call never runs on an OS older than 6.2, where that
            // entry point is absent.
            return NativeReflectorUtility.IsCurrentPackageFullNameAvailable() && NativeReflectorUtility.CheckRunningAsUwp();
        }

        private static bool IsCurrentPackageFullNameAvailable()
        {
            Version osVersion = Environment.OSVersion.Version;

            // Example: 6.1 gives false, 6.2 gives true, 10.0 gives true.
            return osVersion.Major > 6 || (osVersion.Major == 6 && osVersion.Minor >= 2);
        }

        private static bool CheckRunningAsUwp()
        {
            if (!_hasChecked)
            {
                // The first call, with length 0, reports the required buffer length. The second
                // call uses a buffer of that size. Any second result other than
                // APPMODEL_ERROR_NO_PACKAGE counts as running packaged.
                var length = 0;
                var sb = new System.Text.StringBuilder(0);
                var result = GetCurrentPackageFullName(ref length, sb);
                LoggerFactory.Instance.GetLogger().Info("IsRunningAsUwp Result 1: " + result);
                LoggerFactory.Instance.GetLogger().Info("IsRunningAsUwp Value 1: " + sb);

                sb = new System.Text.StringBuilder(length);
                result = GetCurrentPackageFullName(ref length, sb);
                LoggerFactory.Instance.GetLogger().Info("IsRunningAsUwp Result 2: " + result);
                LoggerFactory.Instance.GetLogger().Info("IsRunningAsUwp Value 2: " + sb);

                _isUwp = result != APPMODEL_ERROR_NO_PACKAGE;
                _hasChecked = true;
            }

            return _isUwp;
        }

    }
}

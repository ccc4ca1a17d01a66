/*
 * Reads a text resource embedded in the assembly of the given type and returns its whole content.
 * The resource is looked up under that type's namespace with a "Resources." prefix.
 */
using System;
using System.IO;
using System.Reflection;

namespace Infragistics.ReportPlus.DataLayer.Providers
{
    public class NativeConnectorsUtility
    {
        public static string LoadResource(Type scope, string name)
        {
            using (Stream stream = scope.Assembly.GetManifestResourceStream(scope, "Resources." + name))
            using (var reader = new StreamReader(stream))
            {
                return reader.ReadToEnd();
            }
        }
    }
}

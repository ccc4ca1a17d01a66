/*
 * Exposes NativeDbUtility's file-backed and in-memory constructors as IDbUtility, and reports that
 * in-memory databases are supported.
 */
using System;
using System.Collections.Generic;
using Newtonsoft.Json;

namespace Infragistics.ReportPlus.DataLayer.Engine.Db
{
    public class NativeDbUtilityFactory
    {
        public static IDbUtility GetNewInstance(IDataLayerContext context, String path, Boolean overwrite, List<object> tables, 
            DataLayerErrorBlock errorHandler)
        {
            return NativeDbUtility.GetNewInstance(context, path, overwrite, tables, errorHandler);
        }

        public static IDbUtility GetNewInMemoryInstance(IDataLayerContext context, List<object> tables, 
            DataLayerErrorBlock errorHandler)
        {
            return NativeDbUtility.GetNewInMemoryInstance(context, tables, errorHandler);
        }

        /// <summary>
        /// Always true, whatever the context.
        /// </summary>
        public static Boolean SupportsInMemory(IDataLayerContext context) {
            return true;
        }
    }
}

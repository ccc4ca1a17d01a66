using System;
using System.Linq;

namespace Infragistics.ReportPlus.DataLayer.Providers.MsSql
{
    /// <summary>
    /// This object defines an instance of sql server.
    /// </summary>
    public class MsSqlServerInstance
    {
        #region Public properties
        /// <summary>
        /// The IP address of the server hosting the  MSSQL server.
        /// </summary>
        public string IpAddress
        {
            get; set;
        }

        /// <summary>
        /// The name of the MSSQL server.
        /// </summary>
        public string ServerName
        {
            get; set;
        }
        /// <summary>
        /// The specific name of the instance within the server hosting the name.
        /// </summary>
        public string InstanceName
        {
            get; set;
        }

        /// <summary>
        /// The named pipe information of the server.
        /// </summary>
        public string Np
        {
            get; set;
        }

        /// <summary>
        /// RPC information
        /// </summary>
        public string Rpc
        {
            get; set;
        }
        /// <summary>
        /// The TCP port to use to connect to the server.
        /// </summary>
        public int TcpPort
        {
            get; set;
        }

        /// <summary>
        /// Whether the server instance is installed in a cluster or not.
        /// </summary>
        public bool IsClustered
        {
            get; set;
        }
        /// <summary>
        /// The version of the instance
        /// </summary>
        public string Version
        {
            get; set;
        }
        #endregion // Public properties

        #region Public static methods
        /// <summary>
        /// Converts the response from the server into server instance objects.
        /// </summary>
        /// <param name="instances">The list of already detected servers list, if any, otherwise pass null.</param>
        /// <param name="rawMessageContents">The actual response data from the server.</param>
        /// <returns>A list of instances available on the server.</returns>
        public static CPList ServerInstanceListFromRawMessage(CPList instances, string rawMessageContents)
        {
            // A null list is replaced by a new, empty list. A null message string throws before this point.
            if (instances == null)
            {
                instances = new CPList();
            }
            if (rawMessageContents.Length == 0)
            {
                return instances;
            }

            // Detect already detected serverInstances.
            CPDictionary serversDictionary = new CPDictionary();
            for (int i = 0; i < instances.Count; i++)
            {
                MsSqlServerInstance serverInstance = (MsSqlServerInstance)instances[i];
                // Instances are keyed as "Instance\Server", or as just the server name when there
                // is no instance name. An instance named the same way on another server counts as
                // a different entry.
                string key = serverInstance.InstanceName == null ? "" : serverInstance.InstanceName + "\\";
                serversDictionary[key + serverInstance.ServerName] = 1;
            }

            // Entries are separated by ";;" and fields inside an entry by ";". Empty pieces, such
            // as the one after a trailing ";;", are skipped.
            String[] servers = NativeStringUtility.Split(rawMessageContents, ";;");
            for (int i = 0; i < servers.Length; i++)
            {
                if (servers[i].Length == 0)
                {
                    continue;
                }
                String[] serverData = NativeStringUtility.Split(servers[i], ";");
                MsSqlServerInstance serverInstance = new MsSqlServerInstance();
                for (int j = 0; j < serverData.Length; j++)
                {
                    // Fields alternate between name and value, so each known name takes the next
                    // element. A known name in the last position would read past the end of the
                    // array.
                    switch (serverData[j].ToLowerInvariant())
                    {
                        case "servername": serverInstance.ServerName = serverData[j + 1]; break;
                        case "instancename": serverInstance.InstanceName = serverData[j + 1]; break;
                        case "isclustered": serverInstance.IsClustered = serverData[j + 1].ToLower() == "yes"; break;
                        case "version": serverInstance.Version = serverData[j + 1]; break;
                        // A TCP value that is missing or cannot be read falls back to 1433.
                        case "tcp": serverInstance.TcpPort = NativeDataLayerUtility.ToInt(serverData[j + 1], 1433); break;
                        case "np": serverInstance.Np = serverData[j + 1]; break;
                        case "rpc": serverInstance.Rpc = serverData[j + 1]; break;
                    }
                }

                string key = serverInstance.InstanceName == null ? "" : serverInstance.InstanceName + "\\";
                // Only instances not already seen are added, either from the list passed in or
                // from earlier in the same message. The first entry for a key wins.
                if (!serversDictionary.ContainsKey(key + serverInstance.ServerName))
                {
                    instances.Add(serverInstance);
                    serversDictionary[key + serverInstance.ServerName] = 1;
                }
            }

            return instances;
        }
        #endregion // Public static methods

        #region Public methods
        /// <summary>
        /// Builds a description with main details 
        /// </summary>
        /// <returns>String with description</returns>
        public string description()
        {
            // The value labelled "ip" is ServerName, not IpAddress.
            return "ip: " + ServerName
                    + ", instanceName: " + InstanceName
                    + ", tcpPort: " + TcpPort;
        }
        #endregion // Public methods
    }
}

/*
 * Appends a message and a newline to a text file, creating the file if it does not exist.
 */
using System;
using System.IO;

namespace Graphs.BusinessLayer.Common
{
    public static class Logger
    {
        public static void Log(string msg, string path)
        {
            File.AppendAllText(path, msg+Environment.NewLine);
        }
    }
}

/*
 * Writes text lines to a single log file. Each new Logger deletes any existing file, so every
 * instance starts with an empty log.
 */
using System;
using System.IO;

namespace CydaLin.LogicOnly.Common
{
    public class Logger
    {
        private readonly string CompletePathtoLogFile;

        public Logger(string completePathtoLogFile)
        {
            CompletePathtoLogFile = completePathtoLogFile;
            if(File.Exists(CompletePathtoLogFile))
            {
                File.Delete(CompletePathtoLogFile);
            }
        }

        public void Log(string msg)
        {
            // Any exception from the write is caught and ignored, so a failed message is silently
            // lost.
            try
            {
            File.AppendAllText(CompletePathtoLogFile, msg + Environment.NewLine);
            }
            catch(Exception) { }
        }
    }
}

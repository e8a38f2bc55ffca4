using System;
using Basler.TracerX;

namespace Basler.BESTCOMSPro.ccTool
{
    /// <summary>
    /// Logging helpers of ccTool (the shell's own Utils is in the screen library, above this
    /// part): events and exceptions go to the ccTool log.
    /// </summary>
    internal static class Utils
    {
        internal const string DEFAULT_LANGUAGE = "en-US";

        private static readonly Logger log = Logger.GetLogger("ccTool");

        /// <summary>Traces the steps of background jobs.</summary>
        internal static void AddEventForTesting(string message) { log.Verbose(message); }

        internal static void AddEventToEventsLog(string message) { log.Info(message); }

        internal static void AddExceptionToEventsLog(Exception e, bool showStack)
        {
            log.Error(showStack ? e.ToString() : e.Message);
        }

        internal static void LogVerbose(string message) { log.Verbose(message); }

        internal static void LogWarning(string message) { log.Warn(message); }
    }
}

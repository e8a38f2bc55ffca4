using System;

namespace Basler.BESTCOMSPro.ccTool.Bridge
{
    /// <summary>The rest of AlarmsBridge: the engine's times as local times.</summary>
    public partial class AlarmsBridge
    {
        /// <summary>A CTime holds seconds since 1970 (UTC).</summary>
        private static DateTime GetTime(CTime time)
        {
            return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(time.m_time).ToLocalTime();
        }
    }
}

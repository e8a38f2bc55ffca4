using System;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.Engine;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The rest of ProductInfo: the controller type, versions and dates of the device, read from
    /// the Device model behind the domain's settings document.
    /// </summary>
    public partial class ProductInfo
    {
        private unsafe NativeDoc Document { get { return NativeDoc.Of(_doc); } }

        public string ControllerType { get { return Document.ControllerType; } }

        /// <summary>The communication (application) firmware version; on a legacy device its boot version.</summary>
        public string get_FormattedComVersion(bool includeSvnVersion)
        {
            return IsLegacyDevice() ? Document.BootVersion(includeSvnVersion) : Document.AppVersion(includeSvnVersion);
        }

        public string get_FormattedSwVersion(bool includeSvnVersion)
        {
            return IsLegacyDevice() ? Document.AppVersion(includeSvnVersion) : Document.BootVersion(includeSvnVersion);
        }

        public string CommVersionDate
        {
            get { return (IsLegacyDevice() ? Document.BootVersionDate : Document.AppVersionDate).ToShortDateString(); }
        }

        public string SoftwareVersionDate
        {
            get { return (IsLegacyDevice() ? Document.AppVersionDate : Document.BootVersionDate).ToShortDateString(); }
        }

        /// <summary>The device's logic time slice; zero when the device did not give one.</summary>
        public TimeSpan TintRate { get { return Document.TintRate; } }

        /// <summary>Parts of a second the device counts event times in (1000: milliseconds).</summary>
        public int TimeFraction { get { return Document.TimeFraction; } }

        /// <summary>
        /// The controller's clock (ECS-2100 clock setup). The device model keeps it as its distance
        /// from the PC's clock, so once set it runs on with the PC's.
        /// </summary>
        public DateTime ControllerTime
        {
            get { return DateTime.Now + Document.ClockOffset; }
            set { Document.ClockOffset = value - DateTime.Now; }
        }
    }

    public partial class FlashInfo
    {
        private static unsafe CFlashSaveInfo* CFCAdminDoc_Get_LastFlashSaveInfo(CFCAdminDoc* doc)
        {
            return NativeDoc.Of(doc).FlashSaveInfo;
        }
    }
}

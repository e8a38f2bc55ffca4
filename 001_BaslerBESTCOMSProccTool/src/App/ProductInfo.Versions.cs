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

        /// <summary>
        /// The compatibility number of the device's communication firmware (DECS-2100's firmware
        /// upload compares a package's ProgramCC with it).
        /// </summary>
        public int CommCC { get { return Document.CommCC; } }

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

        /// <summary>The device's logic time slice.</summary>
        public TimeSpan TintRate { get { return Document.TintRate; } }

        /// <summary>Parts of a second the device counts event times in (1000: milliseconds).</summary>
        public int TimeFraction { get { return Document.TimeFraction; } }

        /// <summary>The size of the device's user area and the bytes of it in use (Device model).</summary>
        public int UserAreaSize { get { return Document.Device.ProductInfo.UserAreaSize; } }

        public int UserAreaUsedBytes { get { return Document.Device.ProductInfo.UserAreaUsedBytes; } }

        /// <summary>
        /// The controller's clock (ECS-2100 clock setup): a connected device's own where it keeps one;
        /// otherwise its distance from the PC's clock is kept, so once set it runs on with the PC's.
        /// </summary>
        public DateTime ControllerTime
        {
            get { DateTime time; return Document.ReadClock(out time) ? time : DateTime.Now + Document.ClockOffset; }
            set { if (!Document.SetClock(value)) Document.ClockOffset = value - DateTime.Now; }
        }
    }

    public partial class FlashInfo
    {
        /// <summary>The last save to Flash as the Device model read it: who, where, which file, when.</summary>
        private unsafe Basler.BESTCOMSPro.Device.IFlashInfo Saved { get { return NativeDoc.Of(_doc).Device.ProductInfo.LastFlashSaveInfo; } }

        public string UserInitials { get { return Saved.UserInitials; } }

        public string ComputerName { get { return Saved.ComputerName; } }

        public string Username { get { return Saved.Username; } }

        public string FilePath { get { return Saved.FilePath; } }

        public string FlashSaveTime { get { return Saved.FlashSaveTime; } }

        private static unsafe CFlashSaveInfo* CFCAdminDoc_Get_LastFlashSaveInfo(CFCAdminDoc* doc)
        {
            return NativeDoc.Of(doc).FlashSaveInfo;
        }
    }
}

/*
 * Reports product identity from the native device document: versions, serial number, controller
 * ID, exciter name, passwords and purchased blocks. FlashInfo holds pointers to the document and
 * its last flash-save record. ProductInfo reads some values straight from the document and passes
 * security values on to a Security object made in its constructor, while FlashInfo is made only on
 * first request. Whether the controller type is a legacy type decides which of the software and
 * communication versions serves as the app version and which as the boot version, and whether a
 * serial number is produced at all.
 */
using System;

using Basler.TracerX;
using Basler.BESTCOMSPro.Utilities;


namespace Basler.BESTCOMSPro.ccTool.App
{
    public partial class FlashInfo : IDisposable
    {
        #region Constructors
        /// <summary>
        /// The record pointer is obtained once, at construction, and kept for the object's
        /// lifetime.
        /// </summary>
        internal unsafe FlashInfo(IDomain domain)
        {
            _domain = domain;
            unsafe
            {
                CFCAdminDoc* doc = domain.GetDocument();
                _doc = doc;
                pFlashInfo = CFCAdminDoc_Get_LastFlashSaveInfo(doc);
            }
        }

        #endregion

        #region IDisposable Members
        /// <summary>
        /// Holds no managed resources, so there is nothing to release here.
        /// </summary>
        protected virtual void Dispose(bool freeDisposableResources)
        {
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        #endregion

        #region Private Members
        private IDomain _domain;
        private unsafe CFCAdminDoc* _doc;
        private unsafe CFlashSaveInfo* pFlashInfo;
        #endregion
    }

    public partial class ProductInfo : IDisposable
    {
        #region Public functions and properties
        /// <summary>
        /// Created on first read and reused after that; Dispose releases it.
        /// </summary>
        public FlashInfo LastFlashSaveInfo
        {
            get
            {
                if (_flashInfo == null)
                {
                    _flashInfo = new FlashInfo(_domain);
                }
                return _flashInfo;
            }
        }

        public int ControllerID
        {
            get
            {
                return _security.ControllerID;
            }
        }

        public string ExciterName
        {
            get
            {
                return _security.ExciterName;
            }
            set
            {
                _security.ExciterName = value;
            }
        }

        public DateTime ReleaseFileTime
        {
            get
            {
                unsafe
                {
                    return DateTimeUtils.ToCSharpTime(_doc->m_ledReleaseNotesFetchFileInfo.ftLastWriteTime);
                }
            }
        }

        public string FormattedComVersion
        {
            get
            {
                return get_FormattedComVersion(false);
            }
        }

        public string FormattedSwVersion
        {
            get
            {
                return get_FormattedSwVersion(false);
            }
        }

        /// <summary>
        /// Formatted app version string (Major.Minor.Build.Revision)
        /// </summary>
        public string get_FormattedAppVersion(bool includeSvnVersion)
        {
            // Legacy devices take the app version from the software version and others from the
            // communication version. The boot version getters below do the reverse.
            if (IsLegacyDevice())
            {
                return get_FormattedSwVersion(includeSvnVersion);
            }
            else
            {
                return get_FormattedComVersion(includeSvnVersion);
            }
        }

        /// <summary>
        /// Formatted app version string (Major.Minor.Build.Revision)
        /// </summary>
        public string FormattedAppVersion
        {
            get
            {
                if (IsLegacyDevice())
                {
                    return FormattedSwVersion;
                }
                else
                {
                    return FormattedComVersion;
                }
            }
        }

        /// <summary>
        /// Formatted boot version string (Major.Minor.Build.Revision)
        /// </summary>
        public string get_FormattedBootVersion(bool includeSvnVersion)
        {
            if (IsLegacyDevice())
            {
                return get_FormattedComVersion(includeSvnVersion);
            }
            else
            {
                return get_FormattedSwVersion(includeSvnVersion);
            }
        }

        /// <summary>
        /// Formatted boot version string (Major.Minor.Build.Revision)
        /// </summary>
        public string FormattedBootVersion
        {
            get
            {
                if (IsLegacyDevice())
                {
                    return FormattedComVersion;
                }
                else
                {
                    return FormattedSwVersion;
                }
            }
        }

        public string AppVersionDate
        {
            get
            {
                // Follows the same swap as FormattedAppVersion, so the date comes from the same
                // source as the version string.
                if (IsLegacyDevice())
                {
                    return SoftwareVersionDate;
                }
                return CommVersionDate;
            }
        }

        public string BootVersionDate
        {
                // Mirrors FormattedBootVersion: communication date for legacy devices, software
                // date otherwise.
                get
                {
                    if (IsLegacyDevice())
                    {
                        return CommVersionDate;
                    }
                    return SoftwareVersionDate;
                }
        
        }

        /// <summary>
        /// Retrieve the password for the corresponding security level
        /// </summary>
        public string GetPassword(SecurityLevel securityLevel)
        {
            return _security.GetPassword(securityLevel);
        }

        /// <summary>
        /// Set the corresponding password for a security level
        /// </summary>
        /// <returns>success flag</returns>
        public bool SetPassword(SecurityLevel securityLevel, string password)
        {
            return _security.SetPassword(securityLevel, password);
        }

        /// <summary>
        /// Check to see if ECM/FCIM/BCM is the device type
        /// </summary>
        public bool IsLegacyDevice()
        {
            string tempControllerType;
            bool isLegacyDevice = false;
            // The type is trimmed and then compared case-sensitively, so "ECM " counts as legacy
            // but "ecm" does not.
            tempControllerType = ControllerType.Trim();
            if ((string.Compare(tempControllerType, ECM) == 0)
                || (string.Compare(tempControllerType, FCIM) == 0)
                || (string.Compare(tempControllerType, BCM) == 0))
            {
                isLegacyDevice = true;
            }
            return isLegacyDevice;
        }

        /// <summary>
        /// Retrieve a serial number string representation for the given ID
        /// <param name="id">serial number identifier</param>
        /// </summary>
        private string this[uint id]
        {
            // Formats any given ID, not only this device's, in the same serial number layout.
            get
            {
                return ParseSN(id);
            }
        }

        public string SerialNumber
        {
            get
            {
                // The signed ID is read as unsigned, so that its top bits can carry the letter.
                uint controllerID = (uint)_security.ControllerID;
                return ParseSN(controllerID);
            }
        }
        
        private string ParseSN(uint controllerID)
        {
            uint controllerIDLetterNumber, controllerIDNumberNumber;
            string controllerIDLetterString;
            string controllerIDNumberString = string.Empty;

            //Parse the ControllerID into serialNumber format
            if (!IsLegacyDevice())
            {
                // Bits 27 to 31 hold a letter number and the low 27 bits hold the number.
                // 0x10000064 gives letter 2, shown as 'C' (2 + 0x41), and number 100, padded to
                // "C00000100". Letter values of 26 or more leave the letter out, and legacy
                // devices get an empty string.
                controllerIDLetterNumber = (controllerID >> 0x1B);
                controllerIDNumberNumber = (controllerID & 0x7FFFFFF);
                controllerIDLetterString = "";
                if (controllerIDLetterNumber < 0x1A)
                {
                    controllerIDLetterString = Convert.ToChar(controllerIDLetterNumber + 0x41).ToString();
                }
                controllerIDNumberString = String.Format("{0}{1}",
                   controllerIDLetterString,
                   controllerIDNumberNumber.ToString("D8"));

            }

            return controllerIDNumberString;
        }
        #endregion

        #region Internal functions and properties

        internal bool IsBlockPurchased(int blockNumber)
        {
            return _security.IsBlockPurchased(blockNumber);
        }
        #endregion

        #region Constructors
        internal unsafe ProductInfo(IDomain domain)
        {
            _domain = domain;
            _doc = domain.GetDocument();
            _flashInfo = null;
            _security = new Security(domain);
            // Create a logger with the type name of this class as part of the name.
            log = Logger.GetLogger(string.Format("{0}::{1}", ControllerType, this.GetType().Name));

        }

        #endregion

        #region IDisposable Members
        /// <summary>
        /// Disposes only the Security and FlashInfo objects this instance created; the document
        /// pointer is left alone.
        /// </summary>
        protected virtual void Dispose(bool freeDisposableResources)
        {
            if (freeDisposableResources)
            {
                if (_security != null)
                {
                    _security.Dispose();
                }
                if (_flashInfo != null)
                {
                    _flashInfo.Dispose();
                }
            }
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion
        #region Private Members
        private IDomain _domain;
        private unsafe CFCAdminDoc* _doc;
        private FlashInfo _flashInfo;
        private Security _security;
        private Logger log;
        //Logic to distinguish a legacy device for Controller ID/serial number
        //purposes
        private static string ECM = "ECM";
        private static string FCIM = "FCIM";
        private static string BCM = "BCM";
        #endregion
    }
}

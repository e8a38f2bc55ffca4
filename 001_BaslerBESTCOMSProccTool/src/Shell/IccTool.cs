/*
 * Contract for the tool shell, covering start-up and close, controller type lookup by config file
 * name, domain creation, security and locale settings, a message-box event, and Key and IV
 * strings.
 */
using Basler.BESTCOMSPro.ccTool.Events;
using Basler.BESTCOMSPro.ccTool.App;

namespace Basler.BESTCOMSPro.ccTool.Shell
{
    public interface IccTool
    {
        event ShowMessageBoxHandler OnShowMessageBox;
        void Initialize();
        void Close();
        string GetControllerType(string configFileName);
        Domain createDomain();
        ISecurity AppSecurity { get; }
        string UserInitials { get; set; }
        string LastAdminPath { get; set; }
        string LastEventPath { get; set; }
        void SetSecurityLevel();
        void SetLocale(int lcid);
        string Key { get; }
        string IV { get; }

    }
}

/*
 * Options for showing all text, hiding names or hiding descriptions; ShowAll is 0.
 */
namespace Basler.BESTCOMSPro.ccTool.App
{
    public enum UserDescriptionActions{ ShowAll = 0, HideNames = 1, HideDescriptions = 2 }
}

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Enumeration of Drawing View Modes
    /// </summary>
    public enum DrawingViewMode : int
    {
        /// <summary>
        /// NavigationView is implicitly 1.
        /// </summary>
        DiagramView = 0,
        NavigationView
    }
}

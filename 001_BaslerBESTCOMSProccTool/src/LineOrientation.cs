namespace Basler.BESTCOMSPro.ccTool
{
    /// <summary>
    /// Enumeration of Line Orientations
    /// </summary>
    public enum LineOrientation
    {
        /// <summary>
        /// The remaining members follow implicitly as 1 and 2.
        /// </summary>
        Horizontal = 0,
        Vertical,
        Diagonal
    }
}

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>The rest of Subject: it holds no native subject of its own to release.</summary>
    public partial class Subject
    {
        protected virtual unsafe void Dispose(bool disposing)
        {
            pSubject = null;
        }
    }
}

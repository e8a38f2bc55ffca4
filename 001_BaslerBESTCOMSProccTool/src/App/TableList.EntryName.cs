/*
 * Gives TableEntry its name, read from the structure's character buffer, and drops its pointer on
 * dispose.
 */
namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>The rest of TableEntry: its name.</summary>
    public partial class TableEntry
    {
        public unsafe string Name
        {
            get { return new string(pInner->name); }
        }

        protected virtual unsafe void Dispose(bool disposing)
        {
            pInner = null;
        }
    }
}

namespace Basler.BESTCOMSPro.ccTool.App
{
    public abstract partial class LegacyListWrapper<K>
    {
        /// <summary>The enumerator's state: the list it walks, its domain and the current index.</summary>
        private partial class Enumerator
        {
            private IDomain _app;
            private LegacyListWrapper<K> _list;
            private int _index;
        }
    }
}

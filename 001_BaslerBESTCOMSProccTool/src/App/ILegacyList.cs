using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// A managed reference to the enumerator for the lists.
    /// </summary>
    /// <typeparam name="K"></typeparam>
    public interface ILegacyList<K> : IEnumerable<K> 
    {
        /// <summary>
        /// Index for GetEntry
        /// </summary>
        /// <param name="currentIndex"></param>
        /// <returns></returns>
        [return: MarshalAs(UnmanagedType.U1)]
        bool MoreEntries(Int32 currentIndex); 

        /// <summary>
        /// Iterator
        /// </summary>
        /// <param name="currentIndex"></param>
        /// <returns>List item of generic type K</returns>
        K GetEntry(ref Int32 currentIndex);
    }
}

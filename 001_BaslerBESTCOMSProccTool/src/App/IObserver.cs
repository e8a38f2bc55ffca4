/*
 * Observer contract whose Update takes a raw CSubject pointer, so implementations need unsafe
 * code.
 */
using System;
using System.Runtime.InteropServices;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public interface IObserver
    {
        [return: MarshalAs(UnmanagedType.U1)]
        unsafe bool Update(CSubject* p);
        ValueType GetGuid();
        
    }
}

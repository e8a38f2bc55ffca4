/*
 * Exposes virtual Attach, Detach and Notify members that subclasses can override, and an internal
 * constructor that limits creation to this assembly.
 */
using System;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public partial class Subject : IDisposable
    {
        private unsafe CSubject* pSubject;

        internal Subject()
        {
        }

        public virtual void Attach(IObserver observer)
        {
        }

        public virtual void Detach(IObserver observer)
        {
        }

        public virtual void Notify()
        {
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}

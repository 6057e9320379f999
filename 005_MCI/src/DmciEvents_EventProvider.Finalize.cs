using System;
using System.Runtime.InteropServices;
using System.Threading;

namespace MCI
{
    internal sealed partial class DmciEvents_EventProvider
    {
        /// <summary>
        /// The clean-up that Dispose runs: every sink still advised is unadvised and the
        /// connection point is released, under the same lock as the add and remove methods.
        /// </summary>
#pragma warning disable CS0465
        private void Finalize()
#pragma warning restore CS0465
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    return;
                foreach (DmciEvents_SinkHelper helper in m_aEventSinkHelpers)
                    m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                Marshal.ReleaseComObject(m_ConnectionPoint);
                m_ConnectionPoint = null;
                m_aEventSinkHelpers = null;
            }
            catch (Exception)
            {
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
    }
}

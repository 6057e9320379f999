/*
 * Handler type for EjectClick; a write to Cancel is seen by the caller.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_EjectClickEventHandler(ref short Cancel);
}

/*
 * Handler type for BackClick; a write to Cancel reaches the caller.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_BackClickEventHandler(ref short Cancel);
}

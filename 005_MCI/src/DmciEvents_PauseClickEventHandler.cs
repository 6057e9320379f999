/*
 * Handler type for PauseClick; Cancel is by reference, so writes return.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_PauseClickEventHandler(ref short Cancel);
}

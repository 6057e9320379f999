/*
 * Handler type for NextClick; Cancel is passed by reference for writing back.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_NextClickEventHandler(ref short Cancel);
}

/*
 * Handler type for PrevClick; Cancel is a short passed by reference.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_PrevClickEventHandler(ref short Cancel);
}

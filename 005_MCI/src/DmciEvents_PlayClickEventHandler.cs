/*
 * Handler type for PlayClick; the caller sees any value written to Cancel.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_PlayClickEventHandler(ref short Cancel);
}

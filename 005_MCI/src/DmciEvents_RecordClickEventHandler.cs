/*
 * Handler type for RecordClick; a write to Cancel returns to the caller.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_RecordClickEventHandler(ref short Cancel);
}

/*
 * Handler type for OLECompleteDrag; Effect is marshalled both in and out.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_OLECompleteDragEventHandler([In, Out] ref int Effect);
}

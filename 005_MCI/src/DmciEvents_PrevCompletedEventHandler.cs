/*
 * Handler type for PrevCompleted, receiving the int Errorcode by reference.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_PrevCompletedEventHandler(ref int Errorcode);
}

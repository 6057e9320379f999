/*
 * Handler type for PauseCompleted, receiving the int Errorcode by reference.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_PauseCompletedEventHandler(ref int Errorcode);
}

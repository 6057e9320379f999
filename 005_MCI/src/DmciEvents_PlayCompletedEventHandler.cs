/*
 * Handler type for PlayCompleted; Errorcode is an int passed by reference.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_PlayCompletedEventHandler(ref int Errorcode);
}

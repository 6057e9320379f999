/*
 * Handler type for NextCompleted; the int Errorcode is passed by reference.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_NextCompletedEventHandler(ref int Errorcode);
}

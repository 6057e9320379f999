/*
 * Handler type for EjectCompleted, taking the int Errorcode by reference.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_EjectCompletedEventHandler(ref int Errorcode);
}

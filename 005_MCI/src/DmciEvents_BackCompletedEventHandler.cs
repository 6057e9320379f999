/*
 * Handler type for BackCompleted, receiving Errorcode by reference.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_BackCompletedEventHandler(ref int Errorcode);
}

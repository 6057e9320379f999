/*
 * Handler type for RecordCompleted, taking the int Errorcode by reference.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_RecordCompletedEventHandler(ref int Errorcode);
}

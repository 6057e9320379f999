/*
 * Handler type for Done; NotifyCode is passed by reference, so changes return.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_DoneEventHandler(ref short NotifyCode);
}

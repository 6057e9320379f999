/*
 * Parameterless handler type for EjectGotFocus, not visible to COM clients.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_EjectGotFocusEventHandler();
}

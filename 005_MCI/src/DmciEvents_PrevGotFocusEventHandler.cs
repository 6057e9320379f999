/*
 * No-argument handler type for PrevGotFocus, marked invisible to COM.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_PrevGotFocusEventHandler();
}

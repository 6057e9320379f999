using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	/// <summary>
	/// Delegate for PlayGotFocus. It takes no arguments.
	/// </summary>
	[TypeLibType(16), ComVisible(false)]
	public delegate void DmciEvents_PlayGotFocusEventHandler();
}

using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	/// <summary>
	/// Delegate for PauseClick. Cancel is passed by reference.
	/// </summary>
	[TypeLibType(16), ComVisible(false)]
	public delegate void DmciEvents_PauseClickEventHandler(ref short Cancel);
}

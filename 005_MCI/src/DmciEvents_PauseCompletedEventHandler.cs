using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	/// <summary>
	/// Delegate for PauseCompleted. Errorcode is passed by reference.
	/// </summary>
	[TypeLibType(16), ComVisible(false)]
	public delegate void DmciEvents_PauseCompletedEventHandler(ref int Errorcode);
}

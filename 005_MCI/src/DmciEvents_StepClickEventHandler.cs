/*
 * Handler type for StepClick; Cancel is passed by reference, so writes return.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_StepClickEventHandler(ref short Cancel);
}

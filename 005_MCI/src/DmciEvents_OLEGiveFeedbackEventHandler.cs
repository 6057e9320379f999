/*
 * Handler type for OLEGiveFeedback; Effect and the DefaultCursors flag both flow back to the
 * caller.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_OLEGiveFeedbackEventHandler([In, Out] ref int Effect, [In, Out] ref bool DefaultCursors);
}

/*
 * Handler type for OLESetData; the DataObject arrives as a COM interface, and DataFormat is passed
 * by reference.
 */
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[ComVisible(false)]
	public delegate void DmciEvents_OLESetDataEventHandler([In, Out, MarshalAs(UnmanagedType.Interface)] ref DataObject Data, [In, Out] ref short DataFormat);
}

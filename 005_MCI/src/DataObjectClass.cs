/*
 * Exposes a COM data object to managed code. The class is imported, so each extern method has no
 * managed body, and the runtime forwards each call to the COM object under the method's DispId.
 * GetData and GetFormat take a short format code, such as a ClipBoardConstants value cast to
 * short. GetData returns the variant result as an object, and either of SetData's two arguments
 * may be left out.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace MCI
{
	[Guid("2334D2B2-713E-11CF-8AE5-00AA00C00905")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComImport]
	public class DataObjectClass : IVBDataObject, DataObject
	{
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(1)]
		public virtual extern void Clear();
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(2)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object GetData([In] short sFormat);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(3)]
		public virtual extern bool GetFormat([In] short sFormat);
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime), DispId(4)]
		public virtual extern void SetData([In, Optional, MarshalAs(UnmanagedType.Struct)] object vValue, [In, Optional, MarshalAs(UnmanagedType.Struct)] object vFormat);
	}
}

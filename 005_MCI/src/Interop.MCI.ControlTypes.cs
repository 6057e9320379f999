/*
 * Declares the managed interop surface for a COM multimedia control: enums for its mode,
 * notification, orientation, record, pointer, drag-and-drop, error and time-format values,
 * dispatch interfaces for its data object and file list, the creatable control class, and
 * delegates for its events. Interface members and class methods carry no managed body; they are
 * marked InternalCall with Runtime code type, so the CLR routes each call through COM interop to
 * the object registered under the Guid attributes. Callers create MMControlClass, call it directly
 * or through Imci, and attach handlers built from the delegate types to the event source interface
 * named on the class.
 */
namespace MCI
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Collections;
    
    
    /// <summary>
    /// Values run contiguously from 524 to 530, so a raw mode number outside that range casts to an
    /// unnamed enum value rather than failing.
    /// </summary>
    [Guid("C1A8AF39-1257-101B-8FB0-0020AF039CA3")]
    public enum ModeConstants
    {
        mciModeNotOpen = 524,
        
        mciModeStop = 525,
        
        mciModePlay = 526,
        
        mciModeRecord = 527,
        
        mciModeSeek = 528,
        
        mciModePause = 529,
        
        mciModeReady = 530,
    }
    
    /// <summary>
    /// Each value is a distinct power of two (1, 2, 4, 8), so each occupies its own bit; for
    /// example, 8 is binary 1000.
    /// </summary>
    [Guid("C1A8AF40-1257-101B-8FB0-0020AF039CA3")]
    public enum NotifyConstants
    {
        mciNotifySuccessful = 1,
        
        mciNotifySuperseded = 2,
        
        mciAborted = 4,
        
        mciFailure = 8,
    }
    
    [Guid("C1A8AF41-1257-101B-8FB0-0020AF039CA3")]
    public enum OrientationConstants
    {
        mciOrientHorz = 0,
        
        mciOrientVert = 1,
    }
    
    [Guid("C1A8AF37-1257-101B-8FB0-0020AF039CA3")]
    public enum RecordModeConstants
    {
        mciRecordInsert = 0,
        
        mciRecordOverwrite = 1,
    }
    
    [Guid("C1A8AF38-1257-101B-8FB0-0020AF039CA3")]
    public enum MousePointerConstants
    {
        mciDefault = 0,
        
        mciArrow = 1,
        
        mciCross = 2,
        
        mciIBeam = 3,
        
        mciIcon = 4,
        
        mciSize = 5,
        
        mciSizeNESW = 6,
        
        mciSizeNS = 7,
        
        mciSizeNWSE = 8,
        
        mciSizeEW = 9,
        
        mciUpArrow = 10,
        
        mciHourglass = 11,
        
        mciNoDrop = 12,
        
        mciArrowHourglass = 13,
        
        mciArrowQuestion = 14,
        
        mciSizeAll = 15,
        
        mciCustom = 99,
    }
    
    [Guid("D8898461-742F-11CF-8AEA-00AA00C00905")]
    public enum OLEDropConstants
    {
        mciOLEDropNone = 0,
        
        mciOLEDropManual = 1,
    }
    
    [Guid("D8898463-742F-11CF-8AEA-00AA00C00905")]
    public enum OLEDropEffectConstants
    {
        mciOLEDropEffectNone = 0,
        
        mciOLEDropEffectCopy = 1,
        
        mciOLEDropEffectMove = 2,
        
        /// <summary>
        /// This is int.MinValue, the sign bit alone, so it can be ORed with Copy or Move without
        /// overlap; for example, Copy | Scroll gives -2147483647.
        /// </summary>
        mciOLEDropEffectScroll = -2147483648,
    }
    
    [Guid("D8898464-742F-11CF-8AEA-00AA00C00905")]
    public enum DragOverConstants
    {
        mciEnter = 0,
        
        mciLeave = 1,
        
        mciOver = 2,
    }
    
    [Guid("3BD44960-C350-11CF-9D77-524153480000")]
    public enum ErrorConstants
    {
        mciInvalidPropertyValue = 380,
        
        mciGetNotSupported = 394,
        
        mciSetNotSupported = 383,
        
        mciInvalidProcedureCall = 5,
        
        mciInvalidObjectUse = 425,
        
        mciWrongClipboardFormat = 461,
        
        mciDataObjectLocked = 672,
        
        mciExpectedAnArgument = 673,
        
        mciRecursiveOleDrag = 674,
        
        mciFormatNotByteArray = 675,
        
        mciDataNotSetForFormat = 676,
        
        mciCantCreateButton = 30001,
        
        mciCantCreateTimer = 30002,
        
        mciUnsupportedFunction = 30004,
    }
    
    /// <summary>
    /// Values run from 0 through 10 with no gaps.
    /// </summary>
    [Guid("C1A8AF42-1257-101B-8FB0-0020AF039CA3")]
    public enum FormatConstants
    {
        mciFormatMilliseconds = 0,
        
        mciFormatHms = 1,
        
        mciFormatMsf = 2,
        
        mciFormatFrames = 3,
        
        mciFormatSmpte24 = 4,
        
        mciFormatSmpte25 = 5,
        
        mciFormatSmpte30 = 6,
        
        mciFormatSmpte30Drop = 7,
        
        mciFormatBytes = 8,
        
        mciFormatSamples = 9,
        
        mciFormatTmsf = 10,
    }
    
    /// <summary>
    /// TypeLibType 4304 is 0x10D0, which combines FDispatchable, FNonExtensible, FDual and FHidden,
    /// so this is a hidden dual interface callable through IDispatch or its vtable.
    /// </summary>
    [Guid("2334D2B1-713E-11CF-8AE5-00AA00C00905")]
    [ComImport()]
    [TypeLibType(4304)]
    public interface IVBDataObject
    {
        
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void Clear();
        
        /// <summary>
        /// The short format number selects which stored data to return, and the VARIANT result is
        /// unwrapped to a managed object; GetFormat takes the same number and reports whether data
        /// exists for it.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetData([In()] short sFormat);
        
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool GetFormat([In()] short sFormat);
        
        /// <summary>
        /// Both arguments are marshaled as VARIANTs and marked Optional.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void SetData([In(), Optional(), MarshalAs(UnmanagedType.Struct)] object vValue, [In(), Optional(), MarshalAs(UnmanagedType.Struct)] object vFormat);
    }
    
    [Guid("2334D2B3-713E-11CF-8AE5-00AA00C00905")]
    [ComImport()]
    [TypeLibType(4304)]
    public interface IVBDataObjectFiles : System.Collections.IEnumerable
    {
        
        /// <summary>
        /// The file name is passed as a BSTR, and the optional index is passed as a VARIANT; Remove
        /// takes its index the same way.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void Add([In(), MarshalAs(UnmanagedType.BStr)] string bstrFilename, [In(), Optional(), MarshalAs(UnmanagedType.Struct)] object vIndex);
        
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void Clear();
        
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void Remove([In(), MarshalAs(UnmanagedType.Struct)] object vIndex);
        
        /// <summary>
        /// DispId -4 is the standard new-enum id, and TypeLibFunc 64 hides it; the custom marshaler
        /// wraps the COM enumerator as an IEnumerator so foreach works, and "new" replaces the
        /// inherited IEnumerable.GetEnumerator with this marshaled one.
        /// </summary>
        [DispId(-4)]
        [TypeLibFunc(64)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, " +
            "CustomMarshalers, Version=1.0.5000.0, Culture=neutral, PublicKeyToken=b03f5f7f11" +
            "d50a3a")]
        new System.Collections.IEnumerator GetEnumerator();
    }
    
    /// <summary>
    /// DefaultMember names the member that reflection uses when a call such as InvokeMember is
    /// given an empty member name.
    /// </summary>
    [Guid("B7ABC220-DF71-11CF-8E74-00A0C90F26F8")]
    [ComImport()]
    [System.Reflection.DefaultMember("_Command")]
    [TypeLibType(4304)]
    public interface Imci
    {
        
        /// <summary>
        /// -552 and -550 are the standard dispatch ids for AboutBox and Refresh, so containers can
        /// invoke them by id without looking up names.
        /// </summary>
        [DispId(-552)]
        [TypeLibFunc(64)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void AboutBox();
        
        [DispId(-550)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void Refresh();
        
        [DispId(0x610)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        void OLEDrag();
    }
    
    [ComImport()]
    [Guid("C1A8AF25-1257-101B-8FB0-0020AF039CA3")]
    [TypeLibType(38)]
    [System.Reflection.DefaultMember("_Command")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("MCI.DmciEvents\0\0")]
    public class MMControlClass : Imci, MMControl, DmciEvents_Event
    {
        
        /// <summary>
        /// Each extern method has no IL body; the runtime forwards the call to the COM object using
        /// the same DispIds as Imci, so calling through the class and through the interface reaches
        /// the same method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [TypeLibFunc(64)]
        [DispId(-552)]
        virtual public extern void AboutBox();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(-550)]
        virtual public extern void Refresh();
        
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(0x610)]
        virtual public extern void OLEDrag();
    }
    
    /// <summary>
    /// ComVisible(false) keeps these delegate types out of any type library exported to COM. Their
    /// ref parameters let a handler overwrite the argument, and that written value flows back to
    /// the control after the handler returns.
    /// </summary>
    [ComVisible(false)]
    public delegate void DmciEvents_StepCompletedEventHandler(ref int Errorcode);
    
    [ComVisible(false)]
    public delegate void DmciEvents_StepGotFocusEventHandler();
    
    [ComVisible(false)]
    public delegate void DmciEvents_StepLostFocusEventHandler();
    
    /// <summary>
    /// Cancel is a ref short, so whatever value the handler leaves in it is returned to the
    /// control.
    /// </summary>
    [ComVisible(false)]
    public delegate void DmciEvents_StopClickEventHandler(ref short Cancel);
    
    [ComVisible(false)]
    public delegate void DmciEvents_StopCompletedEventHandler(ref int Errorcode);
    
    [ComVisible(false)]
    public delegate void DmciEvents_StopGotFocusEventHandler();
    
    [ComVisible(false)]
    public delegate void DmciEvents_StopLostFocusEventHandler();
}

using System.Runtime.InteropServices;

namespace MCI
{
    /// <summary>
    /// The coclass interfaces of the type library: each names the default interface of its class
    /// and the class that "new" creates, as the type library import declares them.
    /// </summary>
    [ComImport]
    [Guid("2334D2B1-713E-11CF-8AE5-00AA00C00905")]
    [CoClass(typeof(DataObjectClass))]
    public interface DataObject : IVBDataObject
    {
    }

    [ComImport]
    [Guid("2334D2B3-713E-11CF-8AE5-00AA00C00905")]
    [CoClass(typeof(DataObjectFilesClass))]
    public interface DataObjectFiles : IVBDataObjectFiles
    {
    }

    [ComImport]
    [Guid("B7ABC220-DF71-11CF-8E74-00A0C90F26F8")]
    [CoClass(typeof(MMControlClass))]
    public interface MMControl : Imci
    {
    }

    /// <summary>
    /// The control's event interface. Its add and remove accessors are public methods of
    /// DmciEvents_EventProvider, which subscribes each handler through the control's connection
    /// point.
    /// </summary>
    [ComVisible(false)]
    public interface DmciEvents_Event
    {
    }
}

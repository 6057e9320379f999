/*
 * Turns calls made on the MCI.DmciEvents interface into plain .NET delegate calls.
 * DmciEvents_SinkHelper keeps one public delegate field for each interface method. Each method
 * checks its own field and, when it is non-null, passes every argument on by reference, so any
 * value the handler writes reaches the original caller. When the field is null the method returns
 * at once and its ref arguments come back as they went in. The only state is these fields plus an
 * int cookie, and the internal constructor clears all of them. A handler therefore has to be
 * stored in its field before the matching call arrives, or that call is lost.
 */
namespace MCI {
  using System.Runtime.InteropServices;
  using System.Runtime.InteropServices.ComTypes;
  using System.Security;
  using System.Security.Permissions;
    
  
  /// <summary>
  /// ClassInterfaceType.None keeps COM interop from generating a class interface, so COM callers
  /// reach this object only through the interfaces it implements, here MCI.DmciEvents. The class is
  /// sealed and its constructor is internal, so only code in this assembly can create a sink.
  /// </summary>
  [ ClassInterface( System.Runtime.InteropServices.ClassInterfaceType.None ) ]
  public sealed class DmciEvents_SinkHelper : MCI.DmciEvents {
    
    /// <summary>
    /// Each m_…Delegate field belongs to the interface method with the same stem. The fields are
    /// public, so any code holding the sink can assign, combine with += or clear them. When several
    /// handlers are combined, they run in order, and each one sees the ref values left by the one
    /// before it.
    /// </summary>
    public MCI.DmciEvents_OLEDragDropEventHandler m_OLEDragDropDelegate;
    
    public MCI.DmciEvents_OLEDragOverEventHandler m_OLEDragOverDelegate;
    
    public MCI.DmciEvents_OLECompleteDragEventHandler m_OLECompleteDragDelegate;
    
    public MCI.DmciEvents_OLESetDataEventHandler m_OLESetDataDelegate;
    
    public MCI.DmciEvents_OLEGiveFeedbackEventHandler m_OLEGiveFeedbackDelegate;
    
    public MCI.DmciEvents_OLEStartDragEventHandler m_OLEStartDragDelegate;
    
    /// <summary>
    /// The nine …Completed fields each receive a single ref int, passed on unchanged by the method
    /// of the same stem.
    /// </summary>
    public MCI.DmciEvents_PrevCompletedEventHandler m_PrevCompletedDelegate;
    
    public MCI.DmciEvents_EjectCompletedEventHandler m_EjectCompletedDelegate;
    
    public MCI.DmciEvents_RecordCompletedEventHandler m_RecordCompletedDelegate;
    
    public MCI.DmciEvents_StopCompletedEventHandler m_StopCompletedDelegate;
    
    public MCI.DmciEvents_StepCompletedEventHandler m_StepCompletedDelegate;
    
    public MCI.DmciEvents_BackCompletedEventHandler m_BackCompletedDelegate;
    
    public MCI.DmciEvents_PauseCompletedEventHandler m_PauseCompletedDelegate;
    
    public MCI.DmciEvents_PlayCompletedEventHandler m_PlayCompletedDelegate;
    
    public MCI.DmciEvents_NextCompletedEventHandler m_NextCompletedDelegate;
    
    /// <summary>
    /// StatusUpdate and the eighteen …GotFocus and …LostFocus fields take no arguments, so invoking
    /// them can only signal that the call happened.
    /// </summary>
    public MCI.DmciEvents_StatusUpdateEventHandler m_StatusUpdateDelegate;
    
    public MCI.DmciEvents_EjectLostFocusEventHandler m_EjectLostFocusDelegate;
    
    public MCI.DmciEvents_EjectGotFocusEventHandler m_EjectGotFocusDelegate;
    
    public MCI.DmciEvents_RecordLostFocusEventHandler m_RecordLostFocusDelegate;
    
    public MCI.DmciEvents_RecordGotFocusEventHandler m_RecordGotFocusDelegate;
    
    public MCI.DmciEvents_StopGotFocusEventHandler m_StopGotFocusDelegate;
    
    public MCI.DmciEvents_StopLostFocusEventHandler m_StopLostFocusDelegate;
    
    public MCI.DmciEvents_StepLostFocusEventHandler m_StepLostFocusDelegate;
    
    public MCI.DmciEvents_StepGotFocusEventHandler m_StepGotFocusDelegate;
    
    public MCI.DmciEvents_BackLostFocusEventHandler m_BackLostFocusDelegate;
    
    public MCI.DmciEvents_BackGotFocusEventHandler m_BackGotFocusDelegate;
    
    public MCI.DmciEvents_PauseLostFocusEventHandler m_PauseLostFocusDelegate;
    
    public MCI.DmciEvents_PauseGotFocusEventHandler m_PauseGotFocusDelegate;
    
    public MCI.DmciEvents_PlayLostFocusEventHandler m_PlayLostFocusDelegate;
    
    public MCI.DmciEvents_PlayGotFocusEventHandler m_PlayGotFocusDelegate;
    
    public MCI.DmciEvents_NextLostFocusEventHandler m_NextLostFocusDelegate;
    
    public MCI.DmciEvents_NextGotFocusEventHandler m_NextGotFocusDelegate;
    
    public MCI.DmciEvents_PrevLostFocusEventHandler m_PrevLostFocusDelegate;
    
    public MCI.DmciEvents_PrevGotFocusEventHandler m_PrevGotFocusDelegate;
    
    /// <summary>
    /// The nine …Click fields and m_DoneDelegate each receive one ref short.
    /// </summary>
    public MCI.DmciEvents_EjectClickEventHandler m_EjectClickDelegate;
    
    public MCI.DmciEvents_RecordClickEventHandler m_RecordClickDelegate;
    
    public MCI.DmciEvents_StopClickEventHandler m_StopClickDelegate;
    
    public MCI.DmciEvents_StepClickEventHandler m_StepClickDelegate;
    
    public MCI.DmciEvents_PauseClickEventHandler m_PauseClickDelegate;
    
    public MCI.DmciEvents_PlayClickEventHandler m_PlayClickDelegate;
    
    public MCI.DmciEvents_NextClickEventHandler m_NextClickDelegate;
    
    public MCI.DmciEvents_PrevClickEventHandler m_PrevClickDelegate;
    
    public MCI.DmciEvents_BackClickEventHandler m_BackClickDelegate;
    
    public MCI.DmciEvents_DoneEventHandler m_DoneDelegate;
    
    /// <summary>
    /// The constructor sets this to 0, and no method in this class reads or changes it afterwards,
    /// so its value is whatever code outside the class stores there.
    /// </summary>
    public int m_dwCookie;
    
    /// <summary>
    /// Passes the six ref arguments on in the same order. If the handler assigns a new float to e,
    /// the caller sees that float after the call returns. With no handler the call does nothing.
    /// </summary>
    public void OLEDragDrop(ref MCI.DataObject a, ref int b, ref short c, ref short d, ref float e, ref float f) {
      if ((this.m_OLEDragDropDelegate != null)) {
        this.m_OLEDragDropDelegate(ref a, ref b, ref c, ref d, ref e, ref f);
        return;
      }
    }
    
    /// <summary>
    /// Follows the same pattern as OLEDragDrop with one more ref short, g. The seven arguments keep
    /// their positions a through g, so a handler reading the sixth one gets f.
    /// </summary>
    public void OLEDragOver(ref MCI.DataObject a, ref int b, ref short c, ref short d, ref float e, ref float f, ref short g) {
      if ((this.m_OLEDragOverDelegate != null)) {
        this.m_OLEDragOverDelegate(ref a, ref b, ref c, ref d, ref e, ref f, ref g);
        return;
      }
    }
    
    /// <summary>
    /// A single ref int passes straight through. A handler that sets a to 1 leaves 1 in the
    /// caller's variable, while with no handler the caller keeps its original value.
    /// </summary>
    public void OLECompleteDrag(ref int a) {
      if ((this.m_OLECompleteDragDelegate != null)) {
        this.m_OLECompleteDragDelegate(ref a);
        return;
      }
    }
    
    /// <summary>
    /// The DataObject argument is passed by ref, so a handler may assign a different value to a
    /// itself, not only change what it refers to, and the caller receives that new value along with
    /// any change to b.
    /// </summary>
    public void OLESetData(ref MCI.DataObject a, ref short b) {
      if ((this.m_OLESetDataDelegate != null)) {
        this.m_OLESetDataDelegate(ref a, ref b);
        return;
      }
    }
    
    /// <summary>
    /// Both arguments are ref, so a handler can hand back the bool b to the caller as well as the
    /// int a. Without a handler, both come back as they were sent.
    /// </summary>
    public void OLEGiveFeedback(ref int a, ref bool b) {
      if ((this.m_OLEGiveFeedbackDelegate != null)) {
        this.m_OLEGiveFeedbackDelegate(ref a, ref b);
        return;
      }
    }
    
    /// <summary>
    /// Has the same shape as OLESetData, but the second argument is a ref int rather than a ref
    /// short.
    /// </summary>
    public void OLEStartDrag(ref MCI.DataObject a, ref int b) {
      if ((this.m_OLEStartDragDelegate != null)) {
        this.m_OLEStartDragDelegate(ref a, ref b);
        return;
      }
    }
    
    /// <summary>
    /// This is the first of nine …Completed methods with the same shape. When the field is null,
    /// the ref int goes back untouched.
    /// </summary>
    public void PrevCompleted(ref int a) {
      if ((this.m_PrevCompletedDelegate != null)) {
        this.m_PrevCompletedDelegate(ref a);
        return;
      }
    }
    
    /// <summary>
    /// The order of these methods does not affect behaviour, because each one touches only its own
    /// field.
    /// </summary>
    public void EjectCompleted(ref int a) {
      if ((this.m_EjectCompletedDelegate != null)) {
        this.m_EjectCompletedDelegate(ref a);
        return;
      }
    }
    
    public void RecordCompleted(ref int a) {
      if ((this.m_RecordCompletedDelegate != null)) {
        this.m_RecordCompletedDelegate(ref a);
        return;
      }
    }
    
    public void StopCompleted(ref int a) {
      if ((this.m_StopCompletedDelegate != null)) {
        this.m_StopCompletedDelegate(ref a);
        return;
      }
    }
    
    public void StepCompleted(ref int a) {
      if ((this.m_StepCompletedDelegate != null)) {
        this.m_StepCompletedDelegate(ref a);
        return;
      }
    }
    
    public void BackCompleted(ref int a) {
      if ((this.m_BackCompletedDelegate != null)) {
        this.m_BackCompletedDelegate(ref a);
        return;
      }
    }
    
    public void PauseCompleted(ref int a) {
      if ((this.m_PauseCompletedDelegate != null)) {
        this.m_PauseCompletedDelegate(ref a);
        return;
      }
    }
    
    public void PlayCompleted(ref int a) {
      if ((this.m_PlayCompletedDelegate != null)) {
        this.m_PlayCompletedDelegate(ref a);
        return;
      }
    }
    
    public void NextCompleted(ref int a) {
      if ((this.m_NextCompletedDelegate != null)) {
        this.m_NextCompletedDelegate(ref a);
        return;
      }
    }
    
    /// <summary>
    /// The argument-free forwarders begin here. Since nothing is passed, the caller cannot tell a
    /// missing handler from a handler that does nothing.
    /// </summary>
    public void StatusUpdate() {
      if ((this.m_StatusUpdateDelegate != null)) {
        this.m_StatusUpdateDelegate();
        return;
      }
    }
    
    public void EjectLostFocus() {
      if ((this.m_EjectLostFocusDelegate != null)) {
        this.m_EjectLostFocusDelegate();
        return;
      }
    }
    
    /// <summary>
    /// As with every focus method, no state is kept between a GotFocus call and the matching
    /// LostFocus call. Pairing them is up to the handlers.
    /// </summary>
    public void EjectGotFocus() {
      if ((this.m_EjectGotFocusDelegate != null)) {
        this.m_EjectGotFocusDelegate();
        return;
      }
    }
    
    public void RecordLostFocus() {
      if ((this.m_RecordLostFocusDelegate != null)) {
        this.m_RecordLostFocusDelegate();
        return;
      }
    }
    
    public void RecordGotFocus() {
      if ((this.m_RecordGotFocusDelegate != null)) {
        this.m_RecordGotFocusDelegate();
        return;
      }
    }
    
    public void StopGotFocus() {
      if ((this.m_StopGotFocusDelegate != null)) {
        this.m_StopGotFocusDelegate();
        return;
      }
    }
    
    public void StopLostFocus() {
      if ((this.m_StopLostFocusDelegate != null)) {
        this.m_StopLostFocusDelegate();
        return;
      }
    }
    
    public void StepLostFocus() {
      if ((this.m_StepLostFocusDelegate != null)) {
        this.m_StepLostFocusDelegate();
        return;
      }
    }
    
    public void StepGotFocus() {
      if ((this.m_StepGotFocusDelegate != null)) {
        this.m_StepGotFocusDelegate();
        return;
      }
    }
    
    /// <summary>
    /// Back has focus methods like the other eight stems, so a handler set on only one of the pair
    /// sees only half of the transitions.
    /// </summary>
    public void BackLostFocus() {
      if ((this.m_BackLostFocusDelegate != null)) {
        this.m_BackLostFocusDelegate();
        return;
      }
    }
    
    public void BackGotFocus() {
      if ((this.m_BackGotFocusDelegate != null)) {
        this.m_BackGotFocusDelegate();
        return;
      }
    }
    
    public void PauseLostFocus() {
      if ((this.m_PauseLostFocusDelegate != null)) {
        this.m_PauseLostFocusDelegate();
        return;
      }
    }
    
    public void PauseGotFocus() {
      if ((this.m_PauseGotFocusDelegate != null)) {
        this.m_PauseGotFocusDelegate();
        return;
      }
    }
    
    public void PlayLostFocus() {
      if ((this.m_PlayLostFocusDelegate != null)) {
        this.m_PlayLostFocusDelegate();
        return;
      }
    }
    
    public void PlayGotFocus() {
      if ((this.m_PlayGotFocusDelegate != null)) {
        this.m_PlayGotFocusDelegate();
        return;
      }
    }
    
    public void NextLostFocus() {
      if ((this.m_NextLostFocusDelegate != null)) {
        this.m_NextLostFocusDelegate();
        return;
      }
    }
    
    public void NextGotFocus() {
      if ((this.m_NextGotFocusDelegate != null)) {
        this.m_NextGotFocusDelegate();
        return;
      }
    }
    
    public void PrevLostFocus() {
      if ((this.m_PrevLostFocusDelegate != null)) {
        this.m_PrevLostFocusDelegate();
        return;
      }
    }
    
    public void PrevGotFocus() {
      if ((this.m_PrevGotFocusDelegate != null)) {
        this.m_PrevGotFocusDelegate();
        return;
      }
    }
    
    /// <summary>
    /// The Click forwarders each take one ref short. A handler may change it, and the caller reads
    /// the changed value once the call returns.
    /// </summary>
    public void EjectClick(ref short a) {
      if ((this.m_EjectClickDelegate != null)) {
        this.m_EjectClickDelegate(ref a);
        return;
      }
    }
    
    public void RecordClick(ref short a) {
      if ((this.m_RecordClickDelegate != null)) {
        this.m_RecordClickDelegate(ref a);
        return;
      }
    }
    
    public void StopClick(ref short a) {
      if ((this.m_StopClickDelegate != null)) {
        this.m_StopClickDelegate(ref a);
        return;
      }
    }
    
    public void StepClick(ref short a) {
      if ((this.m_StepClickDelegate != null)) {
        this.m_StepClickDelegate(ref a);
        return;
      }
    }
    
    public void PauseClick(ref short a) {
      if ((this.m_PauseClickDelegate != null)) {
        this.m_PauseClickDelegate(ref a);
        return;
      }
    }
    
    public void PlayClick(ref short a) {
      if ((this.m_PlayClickDelegate != null)) {
        this.m_PlayClickDelegate(ref a);
        return;
      }
    }
    
    public void NextClick(ref short a) {
      if ((this.m_NextClickDelegate != null)) {
        this.m_NextClickDelegate(ref a);
        return;
      }
    }
    
    public void PrevClick(ref short a) {
      if ((this.m_PrevClickDelegate != null)) {
        this.m_PrevClickDelegate(ref a);
        return;
      }
    }
    
    public void BackClick(ref short a) {
      if ((this.m_BackClickDelegate != null)) {
        this.m_BackClickDelegate(ref a);
        return;
      }
    }
    
    /// <summary>
    /// Done has the same single ref short shape as the Click methods and is the last forwarder in
    /// the class.
    /// </summary>
    public void Done(ref short a) {
      if ((this.m_DoneDelegate != null)) {
        this.m_DoneDelegate(ref a);
        return;
      }
    }
    
    /// <summary>
    /// Sets every field to the value the runtime already gives it: 0 for the cookie and null for
    /// each delegate. A fresh sink therefore ignores every call until handlers are assigned to its
    /// fields.
    /// </summary>
    internal DmciEvents_SinkHelper() {
      this.m_dwCookie = 0;
      this.m_OLEDragDropDelegate = null;
      this.m_OLEDragOverDelegate = null;
      this.m_OLECompleteDragDelegate = null;
      this.m_OLESetDataDelegate = null;
      this.m_OLEGiveFeedbackDelegate = null;
      this.m_OLEStartDragDelegate = null;
      this.m_PrevCompletedDelegate = null;
      this.m_EjectCompletedDelegate = null;
      this.m_RecordCompletedDelegate = null;
      this.m_StopCompletedDelegate = null;
      this.m_StepCompletedDelegate = null;
      this.m_BackCompletedDelegate = null;
      this.m_PauseCompletedDelegate = null;
      this.m_PlayCompletedDelegate = null;
      this.m_NextCompletedDelegate = null;
      this.m_StatusUpdateDelegate = null;
      this.m_EjectLostFocusDelegate = null;
      this.m_EjectGotFocusDelegate = null;
      this.m_RecordLostFocusDelegate = null;
      this.m_RecordGotFocusDelegate = null;
      this.m_StopGotFocusDelegate = null;
      this.m_StopLostFocusDelegate = null;
      this.m_StepLostFocusDelegate = null;
      this.m_StepGotFocusDelegate = null;
      this.m_BackLostFocusDelegate = null;
      this.m_BackGotFocusDelegate = null;
      this.m_PauseLostFocusDelegate = null;
      this.m_PauseGotFocusDelegate = null;
      this.m_PlayLostFocusDelegate = null;
      this.m_PlayGotFocusDelegate = null;
      this.m_NextLostFocusDelegate = null;
      this.m_NextGotFocusDelegate = null;
      this.m_PrevLostFocusDelegate = null;
      this.m_PrevGotFocusDelegate = null;
      this.m_EjectClickDelegate = null;
      this.m_RecordClickDelegate = null;
      this.m_StopClickDelegate = null;
      this.m_StepClickDelegate = null;
      this.m_PauseClickDelegate = null;
      this.m_PlayClickDelegate = null;
      this.m_NextClickDelegate = null;
      this.m_PrevClickDelegate = null;
      this.m_BackClickDelegate = null;
      this.m_DoneDelegate = null;
    }
  }
}

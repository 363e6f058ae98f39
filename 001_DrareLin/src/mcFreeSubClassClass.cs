/*
 * Declares a COM-imported class with no managed bodies: the runtime forwards each extern
 * InternalCall method to the COM object, and late-bound callers reach each member by its DispId.
 * ComSourceInterfaces names __mcFreeSubClass as the outgoing event interface, so handlers attached
 * through __mcFreeSubClass_Event receive the COM object's events. Because of
 * ClassInterfaceType.None, no class interface is generated, so callers work through the
 * implemented interfaces. Message lists are keyed either by a window handle passed as a 32-bit int
 * or by a WinHookTypeEnum value, and SubClassRunning is a property indexed by window handle.
 */
namespace DrareLin
{
    /// <summary>mcFreeSubClassClass. This class supports implementation of mcFreeSubClass and __mcFreeSubClass_Event</summary>
    [global::System.Runtime.InteropServices.Guid("0D60AF92-A434-48E6-814A-B50AE197BF30")]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FControl)]
    [global::System.Runtime.InteropServices.ComSourceInterfaces("DrareLin.__mcFreeSubClass\0\0")]
    [global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.ComImport]
    public class mcFreeSubClassClass : global::DrareLin._mcFreeSubClass, global::DrareLin.mcFreeSubClass, global::DrareLin.__mcFreeSubClass_Event
    {
        #region Methods

        /// <summary>
        /// With no C# body, the interop layer routes this call to the COM implementation. DispId
        /// 1610809349 must match the type library, or late-bound calls reach the wrong member.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispId(1610809349)]
        public virtual extern void SubClassAddMessage(
            [global::System.Runtime.InteropServices.In()] int hWnd,
            [global::System.Runtime.InteropServices.In()] global::DrareLin.WinMsgEnum Msg);
        
        /// <summary>
        /// Takes the same window handle and WinMsgEnum pair as SubClassAddMessage and uses the next
        /// DispId, 1610809350.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispId(1610809350)]
        public virtual extern void SubClassRemoveMessage(
            [global::System.Runtime.InteropServices.In()] int hWnd,
            [global::System.Runtime.InteropServices.In()] global::DrareLin.WinMsgEnum Msg);
        
        /// <summary>
        /// Getter half of the SubClassRunning property; it shares DispId 1745027073 with
        /// set_SubClassRunning, so both must keep the same id to stay one property. TypeLibFunc
        /// FNonBrowsable is kept exactly as declared in the type library.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.CompilerServices.SpecialName()]
        [global::System.Runtime.InteropServices.TypeLibFunc(global::System.Runtime.InteropServices.TypeLibFuncFlags.FNonBrowsable)]
        [global::System.Runtime.InteropServices.DispId(1745027073)]
        public virtual extern bool get_SubClassRunning(
            [global::System.Runtime.InteropServices.In()] int hWnd);

        /// <summary>
        /// The hWnd argument makes SubClassRunning an indexed property. Because of In and Out, the
        /// new value in p1 is passed by reference, so the COM side may write back into the caller's
        /// variable.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.CompilerServices.SpecialName()]
        [global::System.Runtime.InteropServices.TypeLibFunc(global::System.Runtime.InteropServices.TypeLibFuncFlags.FNonBrowsable)]
        [global::System.Runtime.InteropServices.DispId(1745027073)]
        public virtual extern void set_SubClassRunning(
            [global::System.Runtime.InteropServices.In()] int hWnd,
            [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.Out()] ref bool p1);
        
        /// <summary>
        /// Keyed by hook type instead of a window handle. Its DispId must also match the type
        /// library exactly.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispId(1610809355)]
        public virtual extern void HookAddMessage(
            [global::System.Runtime.InteropServices.In()] global::DrareLin.WinHookTypeEnum HookType,
            [global::System.Runtime.InteropServices.In()] global::DrareLin.WinMsgEnum Msg);
        
        /// <summary>
        /// Counterpart of HookAddMessage, taking the same hook type and message pair under DispId
        /// 1610809356.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispId(1610809356)]
        public virtual extern void HookRemoveMessage(
            [global::System.Runtime.InteropServices.In()] global::DrareLin.WinHookTypeEnum HookType,
            [global::System.Runtime.InteropServices.In()] global::DrareLin.WinMsgEnum Msg);
        #endregion
    }
}

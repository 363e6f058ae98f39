namespace DrareLin
{
    /// <summary>Window messages. Only the ones named here are declared.</summary>
    public enum WinMsgEnum
    {
        WM_LBUTTONDOWN = 513,
    }

    /// <summary>System hook types (the Win32 WH_ values). None is named here.</summary>
    public enum WinHookTypeEnum
    {
    }

    /// <summary>The component's class interface. The IID is a placeholder: the type library is not here.</summary>
    [global::System.Runtime.InteropServices.Guid("2EF417CE-FD2E-4F7B-8BC7-E74EE047C6F5")]
    [global::System.Runtime.InteropServices.TypeLibType(4304)]
    [global::System.Runtime.InteropServices.ComImport]
    public interface _mcFreeSubClass
    {
        [global::System.Runtime.InteropServices.DispId(1610809349)]
        void SubClassAddMessage(
            [global::System.Runtime.InteropServices.In()] int hWnd,
            [global::System.Runtime.InteropServices.In()] global::DrareLin.WinMsgEnum Msg);

        [global::System.Runtime.InteropServices.DispId(1610809350)]
        void SubClassRemoveMessage(
            [global::System.Runtime.InteropServices.In()] int hWnd,
            [global::System.Runtime.InteropServices.In()] global::DrareLin.WinMsgEnum Msg);

        [global::System.Runtime.InteropServices.DispId(1745027073)]
        bool get_SubClassRunning(
            [global::System.Runtime.InteropServices.In()] int hWnd);

        [global::System.Runtime.InteropServices.DispId(1745027073)]
        void set_SubClassRunning(
            [global::System.Runtime.InteropServices.In()] int hWnd,
            [global::System.Runtime.InteropServices.In()] [global::System.Runtime.InteropServices.Out()] ref bool p1);

        [global::System.Runtime.InteropServices.DispId(1610809355)]
        void HookAddMessage(
            [global::System.Runtime.InteropServices.In()] global::DrareLin.WinHookTypeEnum HookType,
            [global::System.Runtime.InteropServices.In()] global::DrareLin.WinMsgEnum Msg);

        [global::System.Runtime.InteropServices.DispId(1610809356)]
        void HookRemoveMessage(
            [global::System.Runtime.InteropServices.In()] global::DrareLin.WinHookTypeEnum HookType,
            [global::System.Runtime.InteropServices.In()] global::DrareLin.WinMsgEnum Msg);
    }

    /// <summary>The coclass interface: `new mcFreeSubClass()` creates mcFreeSubClassClass.</summary>
    [global::System.Runtime.InteropServices.Guid("2EF417CE-FD2E-4F7B-8BC7-E74EE047C6F5")]
    [global::System.Runtime.InteropServices.CoClass(typeof(global::DrareLin.mcFreeSubClassClass))]
    [global::System.Runtime.InteropServices.ComImport]
    public interface mcFreeSubClass : global::DrareLin._mcFreeSubClass, global::DrareLin.__mcFreeSubClass_Event
    {
    }

    /// <summary>
    /// The component's events, raised on every sink advised on its connection point. The IID is the
    /// one __mcFreeSubClass_EventProvider.Init looks up.
    /// </summary>
    [global::System.Runtime.InteropServices.Guid("FC9D4E05-0782-4132-BA4D-FD0CDD1CEB4E")]
    [global::System.Runtime.InteropServices.InterfaceType(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [global::System.Runtime.InteropServices.TypeLibType(4240)]
    [global::System.Runtime.InteropServices.ComImport]
    public interface __mcFreeSubClass
    {
        [global::System.Runtime.InteropServices.DispId(1)]
        void SubWndProc(int hWnd, global::DrareLin.WinMsgEnum Msg, int wParam, int lParam);

        [global::System.Runtime.InteropServices.DispId(2)]
        void MouseProc(global::DrareLin.WinMsgEnum Msg, int wParam, int lParam);

        [global::System.Runtime.InteropServices.DispId(3)]
        void KeyBoardProc(global::DrareLin.WinMsgEnum Msg, int wParam, int lParam);

        [global::System.Runtime.InteropServices.DispId(4)]
        void CallWndProc(global::DrareLin.WinMsgEnum Msg, int wParam, int lParam);

        [global::System.Runtime.InteropServices.DispId(5)]
        void Timer(int hWnd, int idEvent);
    }

    /// <summary>
    /// The events' interface; __mcFreeSubClass_EventProvider adds and removes their handlers
    /// (add_SubWndProc, remove_SubWndProc, ...). It declares no members because
    /// mcFreeSubClassClass implements it without any.
    /// </summary>
    [global::System.Runtime.InteropServices.ComEventInterface(typeof(global::DrareLin.__mcFreeSubClass), typeof(global::DrareLin.__mcFreeSubClass_EventProvider))]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public interface __mcFreeSubClass_Event
    {
    }

    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void __mcFreeSubClass_SubWndProcEventHandler(int hWnd, global::DrareLin.WinMsgEnum Msg, int wParam, int lParam);

    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void __mcFreeSubClass_MouseProcEventHandler(global::DrareLin.WinMsgEnum Msg, int wParam, int lParam);

    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void __mcFreeSubClass_KeyBoardProcEventHandler(global::DrareLin.WinMsgEnum Msg, int wParam, int lParam);

    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void __mcFreeSubClass_CallWndProcEventHandler(global::DrareLin.WinMsgEnum Msg, int wParam, int lParam);

    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void __mcFreeSubClass_TimerEventHandler(int hWnd, int idEvent);
}

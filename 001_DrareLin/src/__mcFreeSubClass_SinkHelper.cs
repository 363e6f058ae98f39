namespace DrareLin
{
    /// <summary>
    /// The sink __mcFreeSubClass_EventProvider advises for one handler: the component calls its
    /// __mcFreeSubClass methods, and each calls the handler stored in its slot, if any.
    /// </summary>
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    internal sealed class __mcFreeSubClass_SinkHelper : global::DrareLin.__mcFreeSubClass
    {
        public int m_dwCookie;
        public global::DrareLin.__mcFreeSubClass_SubWndProcEventHandler m_SubWndProcDelegate;
        public global::DrareLin.__mcFreeSubClass_MouseProcEventHandler m_MouseProcDelegate;
        public global::DrareLin.__mcFreeSubClass_KeyBoardProcEventHandler m_KeyBoardProcDelegate;
        public global::DrareLin.__mcFreeSubClass_CallWndProcEventHandler m_CallWndProcDelegate;
        public global::DrareLin.__mcFreeSubClass_TimerEventHandler m_TimerDelegate;

        public void SubWndProc(int hWnd, global::DrareLin.WinMsgEnum Msg, int wParam, int lParam)
        {
            if (m_SubWndProcDelegate != null)
                m_SubWndProcDelegate(hWnd, Msg, wParam, lParam);
        }

        public void MouseProc(global::DrareLin.WinMsgEnum Msg, int wParam, int lParam)
        {
            if (m_MouseProcDelegate != null)
                m_MouseProcDelegate(Msg, wParam, lParam);
        }

        public void KeyBoardProc(global::DrareLin.WinMsgEnum Msg, int wParam, int lParam)
        {
            if (m_KeyBoardProcDelegate != null)
                m_KeyBoardProcDelegate(Msg, wParam, lParam);
        }

        public void CallWndProc(global::DrareLin.WinMsgEnum Msg, int wParam, int lParam)
        {
            if (m_CallWndProcDelegate != null)
                m_CallWndProcDelegate(Msg, wParam, lParam);
        }

        public void Timer(int hWnd, int idEvent)
        {
            if (m_TimerDelegate != null)
                m_TimerDelegate(hWnd, idEvent);
        }
    }
}

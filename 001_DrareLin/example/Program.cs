// Subscribes to two of mcFreeSubClass's events the way the runtime does for the COM object: it
// creates __mcFreeSubClass_EventProvider over the component (here its stand-in in stubs/) and calls
// its add_/remove_ methods. The stand-in then raises the events as the component would.
using System;
using DrareLin;
using mcFreeSubClassStub;

class Program
{
    static void Main()
    {
        var component = new mcFreeSubClassComponent();
        Type providerType = typeof(__mcFreeSubClass).Assembly.GetType("DrareLin.__mcFreeSubClass_EventProvider");
        object provider = Activator.CreateInstance(providerType, component);
        Action<string, Delegate> call = (method, handler) => providerType.GetMethod(method).Invoke(provider, new object[] { handler });
        int calls = 0;
        Action raise = () =>
        {
            calls = 0;
            component.Raise(sink => sink.SubWndProc(1234, WinMsgEnum.WM_LBUTTONDOWN, 1, 0x00140010));
            component.Raise(sink => sink.Timer(1234, 7));
            Console.WriteLine($"handlers called: {calls}");
        };

        __mcFreeSubClass_SubWndProcEventHandler onSubWndProc = (hWnd, Msg, wParam, lParam) =>
            Console.WriteLine($"  SubWndProc(hWnd={hWnd}, Msg={Msg}, wParam={wParam}, lParam=0x{lParam:X8}) #{++calls}");
        __mcFreeSubClass_TimerEventHandler onTimer = (hWnd, idEvent) =>
            Console.WriteLine($"  Timer(hWnd={hWnd}, idEvent={idEvent}) #{++calls}");

        call("add_SubWndProc", onSubWndProc);
        call("add_Timer", onTimer);
        Console.WriteLine($"added 2 handlers: {component.Sinks.Count} sinks advised; raising both events:");
        raise();

        call("remove_SubWndProc", onSubWndProc);
        call("remove_Timer", onTimer);
        Console.WriteLine($"removed both: {component.Sinks.Count} sinks advised; raising both events again:");
        raise();
    }
}

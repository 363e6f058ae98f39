using System;
using System.Collections.Generic;
using DrareLin;
using mcFreeSubClassStub;
using Xunit;

// __mcFreeSubClass_EventProvider is internal: it is created and called by reflection, as the runtime does.
public class EventProviderTests
{
    static readonly Dictionary<string, Func<Action, Delegate>> handlers = new Dictionary<string, Func<Action, Delegate>>
    {
        ["SubWndProc"] = f => new __mcFreeSubClass_SubWndProcEventHandler((h, m, w, l) => f()),
        ["MouseProc"] = f => new __mcFreeSubClass_MouseProcEventHandler((m, w, l) => f()),
        ["KeyBoardProc"] = f => new __mcFreeSubClass_KeyBoardProcEventHandler((m, w, l) => f()),
        ["CallWndProc"] = f => new __mcFreeSubClass_CallWndProcEventHandler((m, w, l) => f()),
        ["Timer"] = f => new __mcFreeSubClass_TimerEventHandler((h, i) => f()),
    };
    static readonly Dictionary<string, Action<__mcFreeSubClass>> raise = new Dictionary<string, Action<__mcFreeSubClass>>
    {
        ["SubWndProc"] = s => s.SubWndProc(1, WinMsgEnum.WM_LBUTTONDOWN, 2, 3),
        ["MouseProc"] = s => s.MouseProc(WinMsgEnum.WM_LBUTTONDOWN, 2, 3),
        ["KeyBoardProc"] = s => s.KeyBoardProc(WinMsgEnum.WM_LBUTTONDOWN, 2, 3),
        ["CallWndProc"] = s => s.CallWndProc(WinMsgEnum.WM_LBUTTONDOWN, 2, 3),
        ["Timer"] = s => s.Timer(1, 2),
    };

    readonly mcFreeSubClassComponent component = new mcFreeSubClassComponent();
    readonly object provider;

    public EventProviderTests()
    {
        provider = Activator.CreateInstance(typeof(__mcFreeSubClass).Assembly.GetType("DrareLin.__mcFreeSubClass_EventProvider"), component);
    }

    void Call(string method, Delegate handler)
    {
        provider.GetType().GetMethod(method).Invoke(provider, new object[] { handler });
    }

    public static readonly TheoryData<string> Events = new TheoryData<string> { "SubWndProc", "MouseProc", "KeyBoardProc", "CallWndProc", "Timer" };

    [Theory]
    [MemberData(nameof(Events))]
    public void EachAddAdvisesOnce_AndTheLastRemoveReleasesTheConnectionPoint(string evento)
    {
        int calls = 0;
        Delegate handler = handlers[evento](() => calls++);
        Call("add_" + evento, handler);
        Call("add_" + evento, handler);
        Assert.Equal(2, component.Sinks.Count);
        Assert.Equal(1, component.Lookups);
        component.Raise(raise[evento]);
        Assert.Equal(2, calls);

        Call("remove_" + evento, handler);
        component.Raise(raise[evento]);
        Assert.Equal(3, calls);
        Call("remove_" + evento, handler);
        Assert.Empty(component.Sinks);

        Call("add_" + evento, handler);
        Assert.Equal(2, component.Lookups);
        Assert.Single(component.Sinks);
    }

    [Theory]
    [MemberData(nameof(Events))]
    public void RemovingAnUnknownHandler_DoesNothing(string evento)
    {
        Call("remove_" + evento, handlers[evento](() => { }));
        Call("add_" + evento, handlers[evento](() => { }));
        Call("remove_" + evento, handlers[evento](() => { }));
        Assert.Single(component.Sinks);
    }
}

// Stands in for the mcFreeSubClass COM component (Windows only) that 001_DrareLin wraps:
// only its event source. It is its own connection-point container and connection point, keeps the
// sinks advised on it by cookie and raises the events by calling them through __mcFreeSubClass.
// The connection point is handed out as a COM object (a native IUnknown over this one), as the real
// component's is, since the event provider releases it with Marshal.ReleaseComObject.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using DrareLin;

namespace mcFreeSubClassStub
{
    public sealed class mcFreeSubClassComponent : IConnectionPointContainer, IConnectionPoint
    {
        public readonly Dictionary<int, __mcFreeSubClass> Sinks = new Dictionary<int, __mcFreeSubClass>();
        /// <summary>How often the connection point has been looked up.</summary>
        public int Lookups;
        int lastCookie;

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            Lookups++;
            ppCP = ComConnectionPoint.Wrap(this);
        }

        public void Advise(object pUnkSink, out int pdwCookie)
        {
            pdwCookie = ++lastCookie;
            Sinks.Add(pdwCookie, (__mcFreeSubClass)pUnkSink);
        }

        public void Unadvise(int dwCookie)
        {
            Sinks.Remove(dwCookie);
        }

        /// <summary>Raises an event on every advised sink, e.g. Raise(s => s.Timer(0, 1)).</summary>
        public void Raise(Action<__mcFreeSubClass> evento)
        {
            foreach (__mcFreeSubClass sink in new List<__mcFreeSubClass>(Sinks.Values))
                evento(sink);
        }

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) { throw new NotImplementedException(); }
        public void GetConnectionInterface(out Guid pIID) { throw new NotImplementedException(); }
        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) { throw new NotImplementedException(); }
        public void EnumConnections(out IEnumConnections ppEnum) { throw new NotImplementedException(); }
    }

    /// <summary>A native IConnectionPoint whose Advise and Unadvise call the stand-in.</summary>
    static class ComConnectionPoint
    {
        delegate int QueryInterfaceFn(IntPtr self, ref Guid iid, out IntPtr ppv);
        delegate int RefFn(IntPtr self);
        delegate int AdviseFn(IntPtr self, IntPtr pUnkSink, out int pdwCookie);
        delegate int UnadviseFn(IntPtr self, int dwCookie);

        static readonly Dictionary<IntPtr, mcFreeSubClassComponent> owners = new Dictionary<IntPtr, mcFreeSubClassComponent>();
        static readonly Delegate[] methods = {
            (QueryInterfaceFn)QueryInterface, (RefFn)AddRefOrRelease, (RefFn)AddRefOrRelease, null, null,
            (AdviseFn)Advise, (UnadviseFn)Unadvise, null };
        static readonly IntPtr vtable = MakeVtable();

        static IntPtr MakeVtable()
        {
            IntPtr v = Marshal.AllocHGlobal(IntPtr.Size * methods.Length);
            for (int i = 0; i < methods.Length; i++)
                Marshal.WriteIntPtr(v, i * IntPtr.Size, methods[i] == null ? IntPtr.Zero : Marshal.GetFunctionPointerForDelegate(methods[i]));
            return v;
        }

        public static IConnectionPoint Wrap(mcFreeSubClassComponent owner)
        {
            IntPtr self = Marshal.AllocHGlobal(IntPtr.Size);
            Marshal.WriteIntPtr(self, vtable);
            owners[self] = owner;
            return (IConnectionPoint)Marshal.GetObjectForIUnknown(self);
        }

        static int QueryInterface(IntPtr self, ref Guid iid, out IntPtr ppv)
        {
            ppv = IntPtr.Zero;
            if (iid != new Guid("00000000-0000-0000-C000-000000000046") && iid != typeof(IConnectionPoint).GUID)
                return unchecked((int)0x80004002);
            ppv = self;
            return 0;
        }

        /// <summary>References are not counted: each block lives as long as the process.</summary>
        static int AddRefOrRelease(IntPtr self) { return 1; }

        static int Advise(IntPtr self, IntPtr pUnkSink, out int pdwCookie)
        {
            owners[self].Advise(Marshal.GetObjectForIUnknown(pUnkSink), out pdwCookie);
            return 0;
        }

        static int Unadvise(IntPtr self, int dwCookie)
        {
            owners[self].Unadvise(dwCookie);
            return 0;
        }
    }
}

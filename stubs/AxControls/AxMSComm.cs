// Stands in for the MSComm ActiveX control (MSCOMM32.OCX) as wrapped by aximp
// (AxInterop.MSCommLib / Interop.MSCommLib). On this platform port COM<n> is the device file or
// link named COM<n> in the program's folder (a pseudo-terminal made by the exchange's stand-in).
// Mono's SerialPort cannot open a pseudo-terminal, so the file is opened directly and a reader
// thread fills the input buffer. Line settings (Settings, Handshaking, RTSEnable) are ignored.
// Characters map to bytes through the ANSI code page, as in MSComm and in VB's Chr and Asc.
using System;
using System.ComponentModel;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using System.Windows.Forms;

namespace MSCommLib
{
    public enum HandshakeConstants
    {
        comNone = 0
    }
}

namespace AxMSCommLib
{
    public class AxMSComm : Control, ISupportInitialize
    {
        // MSComm's error numbers, raised as COMExceptions with the VB error facility.
        const int comPortInvalid = unchecked((int)0x800A1F42), comPortAlreadyOpen = unchecked((int)0x800A1F45);

        static readonly Encoding Ansi = Encoding.GetEncoding(CultureInfo.CurrentCulture.TextInfo.ANSICodePage);

        readonly StringBuilder inBuffer = new StringBuilder();
        FileStream port;
        Thread reader;
        volatile bool stopping;

        public event EventHandler OnComm;

        public AxMSComm()
        {
            Visible = false;
        }

        public AxHost.State OcxState { get; set; }
        public void BeginInit() { }
        public void EndInit() { }

        public short CommPort { get; set; }
        public string Settings { get; set; }
        public short InputLen { get; set; }
        public short InBufferSize { get; set; }
        public short RThreshold { get; set; }
        public MSCommLib.HandshakeConstants Handshaking { get; set; }
        public bool RTSEnable { get; set; }

        internal static string DevicePath(int port)
        {
            return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "COM" + port);
        }

        public bool PortOpen
        {
            get { return port != null; }
            set
            {
                if (value == (port != null))
                {
                    if (value) throw new COMException("Port already open", comPortAlreadyOpen);
                    return;
                }
                if (value) OpenPort(); else ClosePort();
            }
        }

        void OpenPort()
        {
            string path = DevicePath(CommPort);
            try
            {
                port = new FileStream(path, FileMode.Open, FileAccess.ReadWrite, FileShare.None, 1);
            }
            catch (Exception ex)
            {
                throw new COMException("Invalid Port Number: COM" + CommPort + " (" + path + ": " + ex.Message + ")", comPortInvalid);
            }
            lock (inBuffer) inBuffer.Length = 0;
            stopping = false;
            // On Mono a FileStream's handle is the file descriptor.
            int fd = port.SafeFileHandle.DangerousGetHandle().ToInt32();
            reader = new Thread(() => Receive(fd)) { IsBackground = true, Name = "COM" + CommPort };
            reader.Start();
        }

        void ClosePort()
        {
            stopping = true;
            reader.Join();
            reader = null;
            port.Dispose();
            port = null;
        }

        [StructLayout(LayoutKind.Sequential)]
        struct PollFd
        {
            public int fd;
            public short events;
            public short revents;
        }

        const short POLLIN = 1;

        [DllImport("libc", SetLastError = true)]
        static extern int poll(ref PollFd fds, uint nfds, int timeout);

        [DllImport("libc", SetLastError = true)]
        static extern IntPtr read(int fd, byte[] buf, IntPtr count);

        // Waits with poll so that closing the port never leaves a read pending on the device.
        void Receive(int fd)
        {
            var buf = new byte[256];
            while (!stopping)
            {
                var p = new PollFd { fd = fd, events = POLLIN };
                int r = poll(ref p, 1, 50);
                if (r <= 0) continue;
                if ((p.revents & POLLIN) == 0) { Thread.Sleep(50); continue; }
                int n = read(fd, buf, (IntPtr)buf.Length).ToInt32();
                if (n <= 0) { Thread.Sleep(50); continue; }
                lock (inBuffer) inBuffer.Append(Ansi.GetString(buf, 0, n));
                if (OnComm != null && IsHandleCreated)
                    BeginInvoke((Action)(() => OnComm?.Invoke(this, EventArgs.Empty)));
            }
        }

        public short InBufferCount
        {
            get { lock (inBuffer) return (short)inBuffer.Length; }
        }

        public object Input
        {
            get
            {
                lock (inBuffer)
                {
                    int n = InputLen > 0 ? Math.Min((int)InputLen, inBuffer.Length) : inBuffer.Length;
                    string s = inBuffer.ToString(0, n);
                    inBuffer.Remove(0, n);
                    return s;
                }
            }
        }

        public object Output
        {
            set
            {
                byte[] bytes = Ansi.GetBytes(Convert.ToString(value));
                port.Write(bytes, 0, bytes.Length);
                port.Flush();
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && port != null) ClosePort();
            base.Dispose(disposing);
        }
    }
}

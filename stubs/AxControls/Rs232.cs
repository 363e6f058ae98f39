// Stands in for Rs232, the Win32 serial-port helper class the program calls to list free ports.
// Port COM<n> is the device file or link named COM<n> in the program's folder, as for AxMSComm.
using System.IO;

public class Rs232
{
    public static bool IsPortAvailable(int port)
    {
        try
        {
            using (new FileStream(AxMSCommLib.AxMSComm.DevicePath(port), FileMode.Open, FileAccess.ReadWrite, FileShare.None, 1))
                return true;
        }
        catch (IOException) { return false; }
        catch (System.UnauthorizedAccessException) { return false; }
    }
}

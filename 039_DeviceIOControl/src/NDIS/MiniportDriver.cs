/*
 * Asks a network adapter for its 802.11 received signal strength through the Win32 DeviceIoControl
 * call and prints the result to the console. The constants and the CTL_CODE helpers build the I/O
 * control code, the kernel32 imports supply the file, handle and memory calls, and
 * printSignalStrength runs the whole sequence. It opens a device path built from an interface
 * GUID, pins the OID value as the input buffer, allocates and zeroes an unmanaged output buffer,
 * issues the query, and reads the first four bytes back as an Int32. Open failures, query failures
 * and exceptions are reported on the console and are not thrown to the caller.
 */
using System;
using System.Runtime.InteropServices;

namespace NDIS
{ /* purpose: just to test OID_802_11_RSSI query request by calling DeviceIoControl function		*/

    class MiniportDriver
    {
        public const uint OID_802_11_RSSI = 0x0D010206;

        public const int INVALID_HANDLE_VALUE = -1;
        public const int NULL = 0;
        public const int ERROR_SUCCESS = 0;
        public const int FILE_READ_DATA = 0x0001;
        public const int FILE_SHARE_READ = 0x0001;
        public const int OPEN_EXISTING = 3;
        public const int GENERIC_READ = unchecked((int)0x80000000);
        public const int GENERIC_WRITE = unchecked((int)0x40000000);
        public const int METHOD_BUFFERED = 0;
        public const int METHOD_OUT_DIRECT = 2;
        public const int METHOD_NEITHER = 3;

        public const int FILE_ANY_ACCESS = 0;

        public const int FILE_DEVICE_VIRTUAL_DISK = 0x00000024;
        public const long FILE_DEVICE_PHYSICAL_NETCARD = 0x00000017;

        /// <summary>
        /// Binds ZeroMemory to the RtlZeroMemory export, which writes size zero bytes starting at
        /// dest.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "RtlZeroMemory")]
        public static extern void ZeroMemory(IntPtr dest, int size);

        /// <summary>
        /// Handles are declared as int throughout, so a failed open comes back as
        /// INVALID_HANDLE_VALUE, that is -1.
        /// </summary>
        [DllImport("kernel32.dll", CharSet = CharSet.Auto, SetLastError = true)]
        public static extern int CreateFile(string lpFileName, int dwDesiredAccess, int dwSharedMode,
                                            IntPtr lpSecurityAttributes, int dwCreationDisposition,
                                            int dwFlagsandAttributes, int hTemplatFile);

        [DllImport("kernel32.dll", CharSet = CharSet.Auto, SetLastError = true)]
        public static extern int CreateFile(string lpFileName, int dwDesiredAccess, int dwSharedMode,
                                            ref MiniportDriver.SECURITY_ATTRIBUTES lpSecurityAttributes,
                                            int dwCreationDisposition, int dwFlagsandAttributes, int hTemplatFile);

        [DllImport("kernel32.dll", CharSet = CharSet.Auto, SetLastError = true)]
        public static extern bool CloseHandle(int hHandle);

        [DllImport("kernel32.dll", CharSet = CharSet.Auto, SetLastError = true)]
        public static extern bool DeviceIoControl(
            int hDevice,
            int dwIoControlCode,
            byte[] InBuffer,
            int nInBufferSize,
            byte[] OutBuffer,
            int nOutputBufferSize,
            ref int pBytesReturned,
            int pOverlapped
            );

        [DllImport("kernel32.dll", CharSet = CharSet.Auto, SetLastError = true)]
        public static extern bool DeviceIoControl(
            int hDevice,
            int dwIoControlCode,
            int[] InBuffer,
            int nInBufferSize,
            int[] OutBuffer,
            int nOutputBufferSize,
            ref int pBytesReturned,
            int pOverlapped
            );

        /// <summary>
        /// This overload takes raw pointers, so the caller allocates, pins and frees both buffers
        /// and passes their byte sizes.
        /// </summary>
        [DllImport("kernel32.dll", CharSet = CharSet.Auto, SetLastError = true)]
        public static extern bool DeviceIoControl(
                [MarshalAs(UnmanagedType.U4)] Int32 hDevice,
                [MarshalAs(UnmanagedType.U4)] Int32 dwIoControlCode,
                IntPtr lpInBuffer,
                [MarshalAs(UnmanagedType.U4)]uint nInBufferSize,
                IntPtr lpOutBuffer,
                [MarshalAs(UnmanagedType.U4)]uint nOutputBufferSize,
                [MarshalAs(UnmanagedType.U4)] out int pBytesReturned,
                [MarshalAs(UnmanagedType.U4)]Int32 pOverlapped
            );

        public struct SECURITY_ATTRIBUTES
        {
            public int nLength;
            public IntPtr lpSecurityDescriptor;
            public int bInheritHandle;
        }

        /// <summary>
        /// Packs the device type into bits 16 and up, access into bits 14 to 15, the function
        /// number into bits 2 to 13 and the transfer method into bits 0 to 1.
        /// </summary>
        public static int CTL_CODE(int DeviceType, int Function, int Method, int Access)
        {
            return (((DeviceType << 16) | (Access << 14)) | (Function << 2) | Method);
        }

        /* We use Transaction Data (Type II) , so it is METHOD_OUT_DIRECT */
        public static int NDIS_CONTROL_CODE(int request, int method)
        {
            // Fixes the device type to the physical network card and the access to
            // FILE_ANY_ACCESS, so only the function and the method vary.
            return CTL_CODE((int)FILE_DEVICE_PHYSICAL_NETCARD, request, method, FILE_ANY_ACCESS);
        }

        /// <summary>
        /// Worked value: CTL_CODE(0x17, 0, 2, 0) = (0x17 &lt;&lt; 16) | 0 | 0 | 2 = 0x00170002.
        /// </summary>
        public static int IOCTL_NDIS_QUERY_GLOBAL_STATS()
        {
            return NDIS_CONTROL_CODE(0, METHOD_OUT_DIRECT);
        }

        public void printSignalStrength(string wlanInterfaceGuid)
        {
            int deviceHandle = 0; IntPtr pinnedObject = IntPtr.Zero; IntPtr InputBuffer = IntPtr.Zero;
            try
            {
                deviceHandle = INVALID_HANDLE_VALUE;
                // The \\.\ prefix names an object in the Win32 device namespace instead of a path
                // on disk.
                string DriverName = String.Format(@"\\.\{0}", wlanInterfaceGuid);
                // A share mode of 0 asks for exclusive access, and the final 0 means no template
                // file.
                deviceHandle = CreateFile(DriverName, GENERIC_READ | GENERIC_WRITE, 0, IntPtr.Zero/* default securty */, OPEN_EXISTING, 0, NULL);
                if (deviceHandle == INVALID_HANDLE_VALUE)
                {
                    System.Console.WriteLine("Cannot open driver handle");
                    return;
                }
                int iIoctlCode = 0;
                iIoctlCode = IOCTL_NDIS_QUERY_GLOBAL_STATS();

                // The input is exactly one four-byte OID value.
                uint inBufferSize = 4;
                // A 1000-byte reply buffer leaves room for the driver's answer, and pBytesReturned
                // reports how many bytes were actually written.
                uint outBufferSize = 1000;

                int pBytesReturned = 0; // for the size of writed data
                // Boxes the uint OID and pins it, so that its address stays fixed while the native
                // call reads from it.
                GCHandle pinnedArray = GCHandle.Alloc(OID_802_11_RSSI, GCHandleType.Pinned);
                pinnedObject = pinnedArray.AddrOfPinnedObject(); // in buffer
                InputBuffer = Marshal.AllocHGlobal((Int32)outBufferSize); // (IntPtr to) out buffer
                // Because the buffer starts zeroed, any bytes the driver does not write read back
                // as zero.
                ZeroMemory(InputBuffer, (int)outBufferSize);

                if (DeviceIoControl(deviceHandle, iIoctlCode, pinnedObject, inBufferSize, InputBuffer, outBufferSize, out pBytesReturned, NULL))
                {
                    System.Console.WriteLine("DeviceIOControl success");
                    // Only the first four bytes of the reply are read, as a signed 32-bit value.
                    Int32 sgnlStrngth = (Int32)Marshal.PtrToStructure(InputBuffer, typeof(Int32)); // Use the signal strength received.

                    System.Console.WriteLine("Received Signal Strength: {0}", sgnlStrngth);
                    if (InputBuffer != IntPtr.Zero)
                    {
                        // Setting the pointer back to IntPtr.Zero stops the finally block from
                        // freeing the same memory a second time.
                        Marshal.FreeHGlobal(InputBuffer);
                        InputBuffer = IntPtr.Zero;
                    }
                    pinnedArray.Free();

                }
                else
                {
                    System.Console.WriteLine("DeviceIOControl failed");
                }
            }
            catch (Exception ex)
            {
                System.Console.WriteLine("Exception: {0}", ex.Message);
            }
            finally
            {
                // Runs on every exit path, including the early return after a failed open and the
                // exception path.
                if (InputBuffer != IntPtr.Zero)
                    Marshal.FreeHGlobal(InputBuffer);
                CloseHandle(deviceHandle);
            }
        }
    }
}

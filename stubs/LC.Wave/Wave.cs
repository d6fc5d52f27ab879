// Stand-in for the LC.Wave / LC.Timers library (not in the tree): a wave-out device over winmm and
// the sample buffers it plays. Written from 038's calls.
using System;
using System.Runtime.InteropServices;
using System.Threading;

namespace LC.Timers
{
    public enum TimeType { Samples = 2 }

    /// <summary>A device position; samples is set when the position was asked in samples.</summary>
    public struct Time
    {
        public int samples;
    }
}

namespace LC.Wave
{
    /// <summary>Bytes of sound in the device's format, in memory the device can read while it plays them.</summary>
    public sealed class WaveformBuffer : IDisposable
    {
        internal IntPtr Data;
        internal readonly int Length;
        internal readonly ManualResetEvent Played = new ManualResetEvent(true);

        public WaveformBuffer(int sizeBytes)
        {
            Length = sizeBytes;
            Data = Marshal.AllocHGlobal(sizeBytes);
        }

        public byte this[int index]
        {
            set
            {
                if (Data == IntPtr.Zero) throw new ObjectDisposedException("WaveformBuffer");
                if (index < 0 || index >= Length) throw new IndexOutOfRangeException();
                Marshal.WriteByte(Data, index, value);
            }
        }

        /// <summary>Waits until the device has played the buffer, then frees it.</summary>
        public void Dispose()
        {
            Played.WaitOne();
            if (Data != IntPtr.Zero) Marshal.FreeHGlobal(Data);
            Data = IntPtr.Zero;
        }
    }

    /// <summary>A wave-out device opened for 16-bit or 8-bit PCM.</summary>
    public sealed class OutputDevice
    {
        [StructLayout(LayoutKind.Sequential)]
        struct WAVEFORMATEX { public short wFormatTag, nChannels; public int nSamplesPerSec, nAvgBytesPerSec; public short nBlockAlign, wBitsPerSample, cbSize; }

        // lpData, dwBufferLength, dwBytesRecorded, dwUser, dwFlags, dwLoops, lpNext, reserved.
        [StructLayout(LayoutKind.Sequential)]
        struct WAVEHDR { public IntPtr lpData; public int dwBufferLength, dwBytesRecorded, dwUser, dwFlags, dwLoops; public IntPtr lpNext; public int reserved; }

        [StructLayout(LayoutKind.Sequential)]
        struct MMTIME { public int wType, value, pad; }

        delegate void WaveProc(IntPtr h, int msg, int user, IntPtr hdr, int p2);

        [DllImport("winmm.dll")] static extern int waveOutOpen(out IntPtr h, int device, ref WAVEFORMATEX fmt, WaveProc cb, int user, int flags);
        [DllImport("winmm.dll")] static extern int waveOutPrepareHeader(IntPtr h, IntPtr hdr, int size);
        [DllImport("winmm.dll")] static extern int waveOutUnprepareHeader(IntPtr h, IntPtr hdr, int size);
        [DllImport("winmm.dll")] static extern int waveOutWrite(IntPtr h, IntPtr hdr, int size);
        [DllImport("winmm.dll")] static extern int waveOutGetPosition(IntPtr h, ref MMTIME time, int size);
        [DllImport("winmm.dll")] static extern int waveOutClose(IntPtr h);

        const int MM_WOM_DONE = 0x3BD, CALLBACK_FUNCTION = 0x30000;
        readonly IntPtr handle;
        readonly WaveProc callback;   // kept alive while the device may call it
        readonly object sync = new object();
        readonly System.Collections.Generic.Dictionary<IntPtr, WaveformBuffer> queued = new System.Collections.Generic.Dictionary<IntPtr, WaveformBuffer>();
        readonly System.Collections.Generic.List<IntPtr> headers = new System.Collections.Generic.List<IntPtr>();

        public OutputDevice(int device, int channels, int rate, int bits)
        {
            var fmt = new WAVEFORMATEX { wFormatTag = 1, nChannels = (short)channels, nSamplesPerSec = rate, wBitsPerSample = (short)bits,
                nBlockAlign = (short)(channels * bits / 8), nAvgBytesPerSec = rate * channels * bits / 8 };
            callback = Done;
            int r = waveOutOpen(out handle, device, ref fmt, callback, 0, CALLBACK_FUNCTION);
            if (r != 0) throw new InvalidOperationException("Wave-out device " + device + " could not be opened (error " + r + ").");
        }

        public LC.Timers.Time GetPosition(LC.Timers.TimeType type)
        {
            var t = new MMTIME { wType = (int)type };
            waveOutGetPosition(handle, ref t, Marshal.SizeOf(t));
            return new LC.Timers.Time { samples = t.value };
        }

        /// <summary>Queues the buffer and returns at once.</summary>
        public void Send(WaveformBuffer buffer)
        {
            IntPtr hdr = Marshal.AllocHGlobal(Marshal.SizeOf(typeof(WAVEHDR)));
            Marshal.StructureToPtr(new WAVEHDR { lpData = buffer.Data, dwBufferLength = buffer.Length }, hdr, false);
            waveOutPrepareHeader(handle, hdr, Marshal.SizeOf(typeof(WAVEHDR)));
            headers.Add(hdr);
            buffer.Played.Reset();
            lock (sync) queued[buffer.Data] = buffer;
            int r = waveOutWrite(handle, hdr, Marshal.SizeOf(typeof(WAVEHDR)));
            if (r != 0)
            {
                lock (sync) queued.Remove(buffer.Data);
                buffer.Played.Set();
                throw new InvalidOperationException("The buffer could not be sent (error " + r + ").");
            }
        }

        // Runs on the device's thread with the device's copy of the header.
        void Done(IntPtr h, int msg, int user, IntPtr hdr, int p2)
        {
            if (msg != MM_WOM_DONE) return;
            WaveformBuffer buffer;
            lock (sync)
            {
                if (!queued.TryGetValue(Marshal.ReadIntPtr(hdr), out buffer)) return;
                queued.Remove(buffer.Data);
            }
            buffer.Played.Set();
        }

        /// <summary>Lets the queued buffers play to their end, then closes the device.</summary>
        public void Close()
        {
            WaveformBuffer[] left;
            lock (sync) left = new System.Collections.Generic.List<WaveformBuffer>(queued.Values).ToArray();
            foreach (var b in left) b.Played.WaitOne();
            foreach (var hdr in headers)
            {
                waveOutUnprepareHeader(handle, hdr, Marshal.SizeOf(typeof(WAVEHDR)));
                Marshal.FreeHGlobal(hdr);
            }
            headers.Clear();
            waveOutClose(handle);
        }
    }
}

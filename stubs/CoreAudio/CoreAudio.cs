// Stand-in for the CoreAudio endpoint wrapper (not in the tree): the default render endpoint,
// whose master volume and mute are those of the sound card mixer's speakers line, reached through
// winmm's mixer functions.
using System;
using System.Runtime.InteropServices;

namespace CoreAudio
{
    public enum EDataFlow { eRender }

    public enum ERole { eMultimedia = 1 }

    public class MMDeviceEnumerator
    {
        public MMDevice GetDefaultAudioEndpoint(EDataFlow dataFlow, ERole role)
        {
            return new MMDevice();
        }
    }

    public class MMDevice
    {
        readonly AudioEndpointVolume volume = new AudioEndpointVolume();
        public AudioEndpointVolume AudioEndpointVolume { get { return volume; } }
    }

    public class AudioEndpointVolume
    {
        const int VOLUME = 0x50030001, MUTE = 0x20010002, DST_SPEAKERS = 4;

        [DllImport("winmm.dll")] static extern int mixerOpen(out int h, int id, IntPtr cb, IntPtr inst, int flags);
        [DllImport("winmm.dll")] static extern int mixerClose(int h);
        [DllImport("winmm.dll")] static extern int mixerGetLineInfoA(int h, IntPtr line, int flags);
        [DllImport("winmm.dll")] static extern int mixerGetLineControlsA(int h, IntPtr lineControls, int flags);
        [DllImport("winmm.dll")] static extern int mixerGetControlDetailsA(int h, IntPtr details, int flags);
        [DllImport("winmm.dll")] static extern int mixerSetControlDetails(int h, IntPtr details, int flags);

        /// <summary>0..1, the speakers volume over its 0..65535 range.</summary>
        public float MasterVolumeLevelScalar
        {
            get { return Value(VOLUME, null) / 65535f; }
            set { Value(VOLUME, (int)Math.Round(Math.Max(0f, Math.Min(1f, value)) * 65535)); }
        }

        public bool Mute
        {
            get { return Value(MUTE, null) != 0; }
            set { Value(MUTE, value ? 1 : 0); }
        }

        // Reads, or with a value sets, the speakers line's control of this type.
        static int Value(int controlType, int? set)
        {
            int h;
            if (mixerOpen(out h, 0, IntPtr.Zero, IntPtr.Zero, 0) != 0) throw new InvalidOperationException("No mixer.");
            IntPtr line = Marshal.AllocHGlobal(256), lc = Marshal.AllocHGlobal(32), ctrl = Marshal.AllocHGlobal(152), d = Marshal.AllocHGlobal(32), v = Marshal.AllocHGlobal(4);
            try
            {
                // MIXERLINE: cbStruct, then dwComponentType at 24 selects the line; dwLineID comes back at 12.
                Marshal.Copy(new byte[256], 0, line, 256);
                Marshal.WriteInt32(line, 0, 168);
                Marshal.WriteInt32(line, 24, DST_SPEAKERS);
                if (mixerGetLineInfoA(h, line, 3) != 0) throw new InvalidOperationException("No speakers line.");
                // MIXERLINECONTROLS: cbStruct, dwLineID, dwControlType, cControls, cbmxctrl, pamxctrl.
                Marshal.WriteInt32(lc, 0, 32);
                Marshal.WriteInt32(lc, 4, Marshal.ReadInt32(line, 12));
                Marshal.WriteInt32(lc, 8, controlType);
                Marshal.WriteInt32(lc, 12, 1);
                Marshal.WriteInt32(lc, 16, 152);
                Marshal.WriteIntPtr(lc, 24, ctrl);
                if (mixerGetLineControlsA(h, lc, 2) != 0) throw new InvalidOperationException("No such control.");
                // MIXERCONTROLDETAILS: cbStruct, dwControlID, cChannels, cMultipleItems, cbDetails, paDetails.
                Marshal.WriteInt32(d, 0, 32);
                Marshal.WriteInt32(d, 4, Marshal.ReadInt32(ctrl, 4));
                Marshal.WriteInt32(d, 8, 1);
                Marshal.WriteInt32(d, 12, 0);
                Marshal.WriteInt32(d, 16, 4);
                Marshal.WriteIntPtr(d, 24, v);
                if (set.HasValue)
                {
                    Marshal.WriteInt32(v, set.Value);
                    mixerSetControlDetails(h, d, 0);
                }
                else mixerGetControlDetailsA(h, d, 0);
                return Marshal.ReadInt32(v);
            }
            finally
            {
                foreach (IntPtr p in new[] { line, lc, ctrl, d, v }) Marshal.FreeHGlobal(p);
                mixerClose(h);
            }
        }
    }
}

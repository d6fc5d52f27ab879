// Stand-in for Managed DirectX DirectSound (Microsoft.DirectX.DirectSound), which is not to be had here.
// A plain sound device: it reads the WAV file (format, length), keeps the 3D positions and the
// deferred 3D settings, and plays nothing.
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using Microsoft.DirectX;

namespace Microsoft.DirectX.DirectSound
{
    public enum CooperativeLevel { Priority = 2 }

    [Flags]
    public enum BufferPlayFlags { Default = 0, Looping = 1 }

    public enum Mode3D { Normal = 0, HeadRelative = 1 }

    public static class DSoundHelper
    {
        public static readonly Guid Guid3DAlgorithmDefault = Guid.Empty;
        public static readonly Guid Guid3DAlgorithmHrtfFull = new Guid("5e0c3b1a-44d2-4f0e-9a55-0c5d2b7f3a11");
    }

    /// <summary>The sound device: the 3D settings waiting for a commit.</summary>
    public class Device
    {
        internal readonly List<Action> Deferred = new List<Action>();

        /// <summary>
        /// This is empty here, whereas Managed DirectX sets the device's sharing level for the
        /// given window.
        /// </summary>
        public void SetCooperativeLevel(IntPtr owner, CooperativeLevel level)
        {
        }

        public void SetCooperativeLevel(Control owner, CooperativeLevel level)
        {
            SetCooperativeLevel(owner.Handle, level);
        }

        // Sets a 3D value now, or keeps it for the next commit when the object is deferred.
        internal void Apply(bool deferred, Action change)
        {
            lock (Deferred)
            {
                if (deferred) Deferred.Add(change);
                else change();
            }
        }

        internal void Commit()
        {
            lock (Deferred)
            {
                foreach (Action change in Deferred) change();
                Deferred.Clear();
            }
        }
    }

    public class BufferDescription
    {
        public bool PrimaryBuffer;
        public bool Control3D;
        public bool ControlVolume;
        public bool ControlFrequency;
        public bool ControlPan;
        public Guid Guid3DAlgorithm;
    }

    /// <summary>A sound buffer.</summary>
    public class Buffer
    {
        internal readonly Device Device;

        public Buffer(BufferDescription description, Device device)
        {
            Device = device;
        }

        /// <summary>
        /// Volume is ignored, and Play, Stop and SetCurrentPosition have empty bodies, so nothing
        /// sounds, unlike Managed DirectX, where they control playback.
        /// </summary>
        public int Volume { set { } }

        public void Play(int priority, BufferPlayFlags flags)
        {
        }

        public void Stop()
        {
        }

        public void SetCurrentPosition(int newPosition)
        {
        }

        public void Dispose()
        {
        }
    }

    /// <summary>A buffer holding the sound of a WAV file.</summary>
    public class SecondaryBuffer : Buffer
    {
        public SecondaryBuffer(string fileName, Device device) : this(fileName, new BufferDescription(), device)
        {
        }

        /// <summary>
        /// Only the channel count and the data length are read, to check the file. No samples are
        /// loaded, unlike Managed DirectX, which fills the buffer with the sound.
        /// </summary>
        public SecondaryBuffer(string fileName, BufferDescription description, Device device) : base(description, device)
        {
            short channels = 0;
            int dataLength = 0;
            using (var reader = new BinaryReader(File.OpenRead(fileName)))
            {
                if (new string(reader.ReadChars(4)) != "RIFF") throw new InvalidDataException(fileName + " is not a RIFF file.");
                reader.ReadInt32();
                if (new string(reader.ReadChars(4)) != "WAVE") throw new InvalidDataException(fileName + " is not a WAVE file.");
                while (reader.BaseStream.Position + 8 <= reader.BaseStream.Length)
                {
                    string id = new string(reader.ReadChars(4));
                    int size = reader.ReadInt32();
                    long next = reader.BaseStream.Position + size + (size & 1);
                    if (id == "fmt ")
                    {
                        reader.ReadInt16();
                        channels = reader.ReadInt16();
                    }
                    else if (id == "data")
                    {
                        dataLength = (int)Math.Min(size, reader.BaseStream.Length - reader.BaseStream.Position);
                    }
                    reader.BaseStream.Position = next;
                }
            }
            if (channels == 0 || dataLength == 0) throw new InvalidDataException(fileName + " has no wave format or data.");
            if (description.Control3D && channels != 1) throw new ArgumentException("A buffer with 3D control needs mono wave data.");
        }
    }

    /// <summary>The 3D settings of a sound buffer.</summary>
    public class Buffer3D
    {
        private readonly Device device;
        private Vector3 position;

        public Buffer3D(SecondaryBuffer buffer)
        {
            device = buffer.Device;
        }

        public bool Deferred { get; set; }

        public Vector3 Position
        {
            get { return position; }
            set { device.Apply(Deferred, () => position = value); }
        }

        /// <summary>
        /// Mode, MinDistance, MaxDistance, and the listener's Orientation and DopplerFactor discard
        /// their values here, whereas in Managed DirectX they shape the 3D rendering.
        /// </summary>
        public Mode3D Mode { set { } }

        public float MinDistance { set { } }

        public float MaxDistance { set { } }
    }

    public struct Listener3DOrientation
    {
        public Vector3 Front;
        public Vector3 Top;
    }

    /// <summary>The listener, made from the primary buffer. Its commit applies every deferred 3D setting of the device.</summary>
    public class Listener3D
    {
        private readonly Device device;
        private Vector3 position;

        public Listener3D(Buffer primaryBuffer)
        {
            device = primaryBuffer.Device;
        }

        public bool Deferred { get; set; }

        public Vector3 Position
        {
            get { return position; }
            set { device.Apply(Deferred, () => position = value); }
        }

        public Listener3DOrientation Orientation { set { } }

        public float DopplerFactor { set { } }

        public void CommitDeferredSettings()
        {
            device.Commit();
        }
    }
}

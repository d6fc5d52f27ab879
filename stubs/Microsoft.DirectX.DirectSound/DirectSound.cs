// Stand-in for Managed DirectX DirectSound (Microsoft.DirectX.DirectSound), which is not to be had here.
// A plain sound device: it reads the WAV file (format, length), keeps play, loop, position, volume
// and 3D state, and plays nothing.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Windows.Forms;
using Microsoft.DirectX;

namespace Microsoft.DirectX.DirectSound
{
    public enum CooperativeLevel { Normal = 1, Priority = 2, WritePrimary = 3 }

    [Flags]
    public enum BufferPlayFlags { Default = 0, Looping = 1 }

    public enum Mode3D { Normal = 0, HeadRelative = 1, Disable = 2 }

    public static class DSoundHelper
    {
        public static readonly Guid Guid3DAlgorithmDefault = Guid.Empty;
        public static readonly Guid Guid3DAlgorithmHrtfFull = new Guid("5e0c3b1a-44d2-4f0e-9a55-0c5d2b7f3a11");
    }

    /// <summary>The sound device: its cooperative level and the 3D settings waiting for a commit.</summary>
    public class Device
    {
        internal readonly List<Action> Deferred = new List<Action>();

        private IntPtr owner;
        private CooperativeLevel level;

        public void SetCooperativeLevel(IntPtr owner, CooperativeLevel level)
        {
            this.owner = owner;
            this.level = level;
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

    public struct BufferStatus
    {
        public bool Playing;
        public bool Looping;
    }

    /// <summary>A sound buffer. Its play cursor runs with the clock while it plays, at the data's byte rate.</summary>
    public class Buffer
    {
        internal readonly Device Device;
        internal readonly BufferDescription Description;
        protected int DataLength;
        protected int BytesPerSecond;
        private int startPosition;
        private readonly Stopwatch clock = new Stopwatch();
        private bool looping;

        public Buffer(BufferDescription description, Device device)
        {
            Description = description;
            Device = device;
        }

        public int Volume { get; set; }

        public void Play(int priority, BufferPlayFlags flags)
        {
            startPosition = PlayPosition;
            looping = (flags & BufferPlayFlags.Looping) != 0;
            clock.Restart();
        }

        public void Stop()
        {
            startPosition = PlayPosition;
            clock.Reset();
        }

        public void SetCurrentPosition(int newPosition)
        {
            startPosition = newPosition;
            if (clock.IsRunning) clock.Restart();
        }

        public int PlayPosition
        {
            get
            {
                if (!clock.IsRunning || DataLength == 0) return startPosition;
                long pos = startPosition + clock.ElapsedMilliseconds * BytesPerSecond / 1000;
                if (looping) return (int)(pos % DataLength);
                if (pos < DataLength) return (int)pos;
                clock.Reset();
                startPosition = DataLength;
                return startPosition;
            }
        }

        public BufferStatus Status
        {
            get
            {
                _ = PlayPosition; // ends a play that has run out
                return new BufferStatus { Playing = clock.IsRunning, Looping = clock.IsRunning && looping };
            }
        }
    }

    /// <summary>A buffer holding the sound of a WAV file.</summary>
    public class SecondaryBuffer : Buffer
    {
        internal short Channels { get; private set; }
        internal int SamplesPerSecond { get; private set; }
        internal short BitsPerSample { get; private set; }

        public SecondaryBuffer(string fileName, Device device) : this(fileName, new BufferDescription(), device)
        {
        }

        public SecondaryBuffer(string fileName, BufferDescription description, Device device) : base(description, device)
        {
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
                        Channels = reader.ReadInt16();
                        SamplesPerSecond = reader.ReadInt32();
                        BytesPerSecond = reader.ReadInt32();
                        reader.ReadInt16();
                        BitsPerSample = reader.ReadInt16();
                    }
                    else if (id == "data")
                    {
                        DataLength = (int)Math.Min(size, reader.BaseStream.Length - reader.BaseStream.Position);
                    }
                    reader.BaseStream.Position = next;
                }
            }
            if (Channels == 0 || DataLength == 0) throw new InvalidDataException(fileName + " has no wave format or data.");
            if (description.Control3D && Channels != 1) throw new ArgumentException("A buffer with 3D control needs mono wave data.");
        }
    }

    /// <summary>The 3D settings of a sound buffer.</summary>
    public class Buffer3D
    {
        private readonly Device device;
        private Vector3 position;
        private Mode3D mode;
        private float minDistance = 1, maxDistance = 1e9f;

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

        public Mode3D Mode
        {
            get { return mode; }
            set { device.Apply(Deferred, () => mode = value); }
        }

        public float MinDistance
        {
            get { return minDistance; }
            set { device.Apply(Deferred, () => minDistance = value); }
        }

        public float MaxDistance
        {
            get { return maxDistance; }
            set { device.Apply(Deferred, () => maxDistance = value); }
        }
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
        private Listener3DOrientation orientation;
        private float dopplerFactor = 1;

        public Listener3D(Buffer primaryBuffer)
        {
            device = primaryBuffer.Device;
            orientation.Front = new Vector3(0, 0, 1);
            orientation.Top = new Vector3(0, 1, 0);
        }

        public bool Deferred { get; set; }

        public Vector3 Position
        {
            get { return position; }
            set { device.Apply(Deferred, () => position = value); }
        }

        public Listener3DOrientation Orientation
        {
            get { return orientation; }
            set { device.Apply(Deferred, () => orientation = value); }
        }

        public float DopplerFactor
        {
            get { return dopplerFactor; }
            set { device.Apply(Deferred, () => dopplerFactor = value); }
        }

        public void CommitDeferredSettings()
        {
            device.Commit();
        }
    }
}

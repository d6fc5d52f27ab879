// Stand-in for Concurrency.AudioClip (not in the tree): loads a mu-law Sun .au file and plays it through
// System.Media.SoundPlayer, which takes WAV, so the samples are rewritten as a 16-bit WAV in memory.
// Without a sound device the player stays silent.
using System;
using System.IO;
using System.Media;

namespace Concurrency
{
  public class AudioClip
  {
    private readonly SoundPlayer player;

    public AudioClip(string path)
    {
      player = new SoundPlayer(new MemoryStream(ToWave(File.ReadAllBytes(path))));
      player.Load();
    }

    public void Play()
    {
      try { player.Play(); } catch (Exception) { }
    }

    private static int BigEndian(byte[] b, int i)
    {
      return (b[i] << 24) | (b[i + 1] << 16) | (b[i + 2] << 8) | b[i + 3];
    }

    // .au: ".snd", data offset, data size, encoding (1 mu-law), rate, channels.
    private static byte[] ToWave(byte[] au)
    {
      if (au.Length < 24 || BigEndian(au, 0) != 0x2e736e64) throw new InvalidDataException("not a Sun .au file");
      int offset = BigEndian(au, 4), size = BigEndian(au, 8), encoding = BigEndian(au, 12);
      int rate = BigEndian(au, 16), channels = BigEndian(au, 20);
      if (size < 0 || offset + size > au.Length) size = au.Length - offset;
      if (encoding != 1) throw new InvalidDataException("unsupported .au encoding " + encoding);
      MemoryStream pcm = new MemoryStream();
      for (int i = offset; i < offset + size; i++)
      {
        short s = MuLaw(au[i]); pcm.WriteByte((byte)s); pcm.WriteByte((byte)(s >> 8));
      }
      MemoryStream wav = new MemoryStream();
      BinaryWriter w = new BinaryWriter(wav);
      int block = channels * 2;
      w.Write(0x46464952); w.Write(36 + (int)pcm.Length); w.Write(0x45564157);
      w.Write(0x20746d66); w.Write(16); w.Write((short)1); w.Write((short)channels);
      w.Write(rate); w.Write(rate * block); w.Write((short)block); w.Write((short)16);
      w.Write(0x61746164); w.Write((int)pcm.Length); w.Write(pcm.ToArray());
      return wav.ToArray();
    }

    private static short MuLaw(byte u)
    {
      u = (byte)~u;
      int t = (((u & 0x0F) << 3) + 0x84) << ((u & 0x70) >> 4);
      return (short)((u & 0x80) != 0 ? 0x84 - t : t - 0x84);
    }
  }
}

// Stand-in for the COM ADODB.Stream (there is no COM here): an opened stream that loads a file
// and hands its bytes out in pieces, over System.IO. The class's full name is its ProgId, ADODB.Stream.
using System;
using System.IO;

namespace ADODB
{
  public enum StreamTypeEnum
  {
    adTypeBinary = 1
  }

  public class Stream
  {
    private MemoryStream data;
    private StreamTypeEnum type;   // a new stream holds text

    public void Open()
    {
      if (data != null) throw new InvalidOperationException("The stream is already open.");
      data = new MemoryStream();
    }

    public StreamTypeEnum Type
    {
      set { type = value; }
    }

    // Replaces the contents with the file's bytes and goes back to the start.
    public void LoadFromFile(string fileName)
    {
      if (data == null) throw new InvalidOperationException("The stream is not open.");
      data.SetLength(0);
      byte[] bytes = System.IO.File.ReadAllBytes(fileName);
      data.Write(bytes, 0, bytes.Length);
      data.Position = 0;
    }

    // The next numBytes bytes (fewer at the end); only a binary stream reads bytes.
    public byte[] Read(int numBytes)
    {
      if (data == null) throw new InvalidOperationException("The stream is not open.");
      if (type != StreamTypeEnum.adTypeBinary) throw new InvalidOperationException("Read needs a binary stream.");
      byte[] buffer = new byte[Math.Max(0, Math.Min(numBytes, (int)(data.Length - data.Position)))];
      data.Read(buffer, 0, buffer.Length);
      return buffer;
    }

    // Lets go of the stream's contents; a closed stream can be opened again.
    public void Close()
    {
      if (data == null) throw new InvalidOperationException("The stream is not open.");
      data.Dispose();
      data = null;
    }
  }
}

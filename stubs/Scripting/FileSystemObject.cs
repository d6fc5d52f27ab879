// Stand-in for the COM Scripting runtime (there is no COM here): FileSystemObject.GetFile and
// File.Size over System.IO. The class's full name is its ProgId, Scripting.FileSystemObject.
using System.IO;

namespace Scripting
{
  public class FileSystemObject
  {
    // Like the COM object, a missing file is an error.
    public File GetFile(string filePath)
    {
      if (!System.IO.File.Exists(filePath)) throw new FileNotFoundException("File not found", filePath);
      return new File(filePath);
    }
  }

  public class File
  {
    private readonly string path;
    internal File(string path) { this.path = path; }

    // Size in bytes, read when asked.
    public long Size { get { return new FileInfo(path).Length; } }
  }
}

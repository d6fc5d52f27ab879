// Stand-in for System.Speech.Synthesis (not in Mono). SpeakAsync queues the text; each text is
// spoken in turn through espeak-ng where it is installed (the voice's espeak-ng variant), else
// "spoken" silently for 80 ms a character. SpeakCompleted is then raised on the thread that called
// SpeakAsync. The voices it has are the names in Voices below.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Threading;

namespace System.Speech.Synthesis
{
  public class SpeakCompletedEventArgs : EventArgs
  {
  }

  public class SpeechSynthesizer
  {
    private const int MillisecondsPerCharacter = 80;
    private static readonly Dictionary<string, string> Voices = new Dictionary<string, string>
    {
      { "Microsoft Anna", "en-us+f3" },
      { "Microsoft Mike", "en-us+m3" },
    };
    private readonly BlockingCollection<Tuple<string, SynchronizationContext>> queue =
      new BlockingCollection<Tuple<string, SynchronizationContext>>();
    private string voice = "Microsoft Anna";
    private Thread speaker;

    public event EventHandler<SpeakCompletedEventArgs> SpeakCompleted;

    public void SelectVoice(string name)
    {
      if (!Voices.ContainsKey(name))
        throw new ArgumentException("No voice named \"" + name + "\" is installed.", "name");
      voice = name;
    }

    public void SpeakAsync(string textToSpeak)
    {
      if (speaker == null)
      {
        speaker = new Thread(Speak) { IsBackground = true, Name = "speaker" };
        speaker.Start();
      }
      queue.Add(Tuple.Create(textToSpeak, SynchronizationContext.Current ?? new SynchronizationContext()));
    }

    private void Speak()
    {
      foreach (var item in queue.GetConsumingEnumerable())
      {
        if (!SpeakWithEspeak(item.Item1))
          Thread.Sleep(MillisecondsPerCharacter * item.Item1.Length);
        item.Item2.Post(_ =>
        {
          var handler = SpeakCompleted;
          if (handler != null) handler(this, new SpeakCompletedEventArgs());
        }, null);
      }
    }

    private bool SpeakWithEspeak(string text)
    {
      string program = (Environment.GetEnvironmentVariable("PATH") ?? "").Split(Path.PathSeparator)
        .Select(dir => Path.Combine(dir, "espeak-ng")).FirstOrDefault(File.Exists);
      if (program == null) return false;
      var start = new ProcessStartInfo(program, "-v " + Voices[voice])
      {
        UseShellExecute = false,
        RedirectStandardInput = true,
        RedirectStandardError = true, // without a sound card espeak-ng only reports that here
      };
      using (var process = Process.Start(start))
      {
        process.StandardInput.WriteLine(text);
        process.StandardInput.Close();
        process.StandardError.ReadToEnd();
        process.WaitForExit();
      }
      return true;
    }
  }
}

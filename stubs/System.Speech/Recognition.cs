// Stand-in for System.Speech.Recognition (not in Mono): a plain microphone. Each line typed on
// standard input, or read from the file that the environment variable SPEECH_INPUT_FILE names, is
// one spoken phrase. While a phrase is "spoken" (50 ms a character) the audio level is 60, then 0.
// A phrase is recognised when it matches, in any letter case and spacing, a choice of a loaded
// grammar; SpeechRecognized then gives the choice as the grammar holds it. Events are raised on the
// thread that enabled the recogniser (the form's thread).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;

namespace System.Speech.Recognition
{
  public class Choices
  {
    internal readonly string[] Phrases;
    public Choices(params string[] phrases) { Phrases = (string[])phrases.Clone(); }
  }

  public class GrammarBuilder
  {
    internal readonly Choices Choices;
    public GrammarBuilder(Choices alternateChoices) { Choices = alternateChoices; }
    public CultureInfo Culture { set { } }
  }

  public class Grammar
  {
    internal readonly string[] Phrases;
    public Grammar(GrammarBuilder builder) { Phrases = builder.Choices.Phrases; }
  }

  public class RecognitionResult
  {
    internal RecognitionResult(string text) { Text = text; }
    public string Text { get; private set; }
  }

  public class SpeechRecognizedEventArgs : EventArgs
  {
    internal SpeechRecognizedEventArgs(RecognitionResult result) { Result = result; }
    public RecognitionResult Result { get; private set; }
  }

  public class AudioLevelUpdatedEventArgs : EventArgs
  {
    internal AudioLevelUpdatedEventArgs(int level) { AudioLevel = level; }
    public int AudioLevel { get; private set; }
  }

  public class SpeechRecognizer
  {
    private const int SpeakingLevel = 60;
    private const int MillisecondsPerCharacter = 50;
    private readonly List<Grammar> grammars = new List<Grammar>();
    private SynchronizationContext context;
    private Thread microphone;
    private bool enabled;

    public event EventHandler<SpeechRecognizedEventArgs> SpeechRecognized;
    public event EventHandler<AudioLevelUpdatedEventArgs> AudioLevelUpdated;

    public void LoadGrammar(Grammar grammar) { grammars.Add(grammar); }

    public void UnloadAllGrammars() { grammars.Clear(); }

    public bool Enabled
    {
      set
      {
        enabled = value;
        if (!value || microphone != null) return;
        context = SynchronizationContext.Current ?? new SynchronizationContext();
        microphone = new Thread(Listen) { IsBackground = true, Name = "microphone" };
        microphone.Start();
      }
    }

    private void Listen()
    {
      string file = Environment.GetEnvironmentVariable("SPEECH_INPUT_FILE");
      using (TextReader input = string.IsNullOrEmpty(file) ? Console.In : new StreamReader(file))
      {
        string line;
        while ((line = input.ReadLine()) != null)
        {
          string heard = string.Join(" ", line.Split((char[])null, StringSplitOptions.RemoveEmptyEntries));
          if (heard.Length == 0) continue;
          try
          {
            context.Send(_ => Level(SpeakingLevel), null);
            Thread.Sleep(MillisecondsPerCharacter * heard.Length);
            context.Send(_ => { Recognize(heard); Level(0); }, null);
          }
          catch (InvalidOperationException)
          {
            return; // the thread that enabled the recogniser has gone (its window closed)
          }
        }
      }
    }

    private void Level(int level)
    {
      var handler = AudioLevelUpdated;
      if (enabled && handler != null) handler(this, new AudioLevelUpdatedEventArgs(level));
    }

    private void Recognize(string heard)
    {
      string phrase = grammars.SelectMany(g => g.Phrases)
        .FirstOrDefault(p => string.Equals(p, heard, StringComparison.OrdinalIgnoreCase));
      var handler = SpeechRecognized;
      if (enabled && phrase != null && handler != null)
        handler(this, new SpeechRecognizedEventArgs(new RecognitionResult(phrase)));
    }
  }
}

using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Windows.Forms;

/// <summary>
/// A language the code boxes colour: its display name and its keywords.
/// </summary>
internal sealed class SyntaxLanguage
{
	internal const string CSharpName = "C#";
	internal const string CPlusPlusName = "C++";

	internal static readonly SyntaxLanguage CSharp = new SyntaxLanguage(CSharpName,
		"abstract as base bool break byte case catch char checked class const continue decimal default delegate do double else enum event explicit extern false finally fixed float for foreach get goto if implicit in int interface internal is lock long namespace new null object operator out override params private protected public readonly ref return sbyte sealed set short sizeof stackalloc static string struct switch this throw true try typeof uint ulong unchecked unsafe ushort using var virtual void volatile where while yield");

	internal static readonly SyntaxLanguage CPlusPlus = new SyntaxLanguage(CPlusPlusName,
		"auto bool break case catch char class const const_cast continue default delete do double dynamic_cast else enum explicit extern false float for friend goto if inline int long mutable namespace new nullptr operator private protected public register reinterpret_cast return short signed sizeof static static_cast struct switch template this throw true try typedef typeid typename union unsigned using virtual void volatile wchar_t while gcnew generic property ref value interface delegate event");

	internal readonly string Name;
	internal readonly HashSet<string> Keywords;

	private SyntaxLanguage(string name, string keywords)
	{
		Name = name;
		Keywords = new HashSet<string>(keywords.Split(' '));
	}

	public override string ToString()
	{
		return Name;
	}
}

/// <summary>
/// Helpers of the windows: coloured code text and the help file.
/// </summary>
internal static class FormHelper
{
	private static HelpProvider helpProvider;
	private static Form helpForm;

	/// <summary>
	/// Puts code into the box; with colourCode set, keywords of the language are blue, comments
	/// (from commentStart to the line's end, and /* */ blocks) green and string and character
	/// literals brown.
	/// </summary>
	internal static void SetCodeText(RichTextBox box, string text, SyntaxLanguage language, SyntaxLanguage sourceLanguage, string commentStart, bool colourCode)
	{
		// Mono's RichTextBox takes no colour while it is read-only.
		bool readOnly = box.ReadOnly;
		box.ReadOnly = false;
		box.Text = text.Replace("\r\n", "\n");
		if (!colourCode)
		{
			box.ReadOnly = readOnly;
			return;
		}
		string code = box.Text;
		box.SuspendLayout();
		string pattern = Regex.Escape(commentStart) + "[^\n]*|/\\*[\\s\\S]*?\\*/|\"(?:\\\\.|[^\"\\\\\n])*\"|'(?:\\\\.|[^'\\\\\n])*'|\\b[A-Za-z_]\\w*\\b";
		foreach (Match match in Regex.Matches(code, pattern))
		{
			Color colour;
			if (match.Value.StartsWith(commentStart) || match.Value.StartsWith("/*"))
				colour = Color.Green;
			else if (match.Value[0] == '"' || match.Value[0] == '\'')
				colour = Color.Brown;
			else if (language.Keywords.Contains(match.Value))
				colour = Color.Blue;
			else
				continue;
			box.Select(match.Index, match.Length);
			box.SelectionColor = colour;
		}
		box.Select(0, 0);
		box.ResumeLayout();
		box.ReadOnly = readOnly;
	}

	/// <summary>
	/// Makes F1 on the form open the help file its provider names.
	/// </summary>
	internal static void SetHelp(HelpProvider provider, Form form)
	{
		helpProvider = provider;
		helpForm = form;
		provider.SetHelpNavigator(form, HelpNavigator.TableOfContents);
		provider.SetShowHelp(form, true);
	}

	/// <summary>
	/// Opens a topic (e.g. "html\hs50.htm") of the help file named by SetHelp.
	/// </summary>
	internal static void ShowHelpTopic(string topic)
	{
		Form owner = Form.ActiveForm ?? helpForm;
		string helpFile = helpProvider == null ? "" : helpProvider.HelpNamespace;
		Help.ShowHelp(owner, helpFile, HelpNavigator.Topic, topic);
	}
}

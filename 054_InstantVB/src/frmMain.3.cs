using System;
using System.IO;
using System.Text;
using Microsoft.Win32;
using System.Windows.Forms;
using System.ComponentModel;
using System.Diagnostics;
using CSharpCodeProvider=Microsoft.CSharp.CSharpCodeProvider;
using System.Collections.Generic;


partial class frmMain : Form {
	private static long z_b10=633565548761810000L;
	private static string z_b12="This is the Demo Edition of Instant VB.  We hope you enjoy our fully supported Demo Edition and find it useful.";
	
	private enum z_b17 {
		Project,
		Snippet,
		Folder,
		ASPSnippet,
	}
	
	///<summary>
	///Converts all the Visual Basic .NET files in a given directory.
	///</summary>
	private void z_b400(string folder) {
		// A missing folder only shows a message, and neither z_a36 call is made.
		if (Directory.Exists(folder)) {
			z_a36.Add();

			List<string> files = new List<string>();
			// All patterns append into one shared list in this order before a single z_a20 run
			// handles them all.
			z_a259.z_a260(folder, "*.vb", files);
			z_a259.z_a260(folder, "*.aspx", files);
			z_a259.z_a260(folder, "*.asax", files);
			z_a259.z_a260(folder, "*.ashx", files);
			z_a259.z_a260(folder, "*.asmx", files);
			z_a259.z_a260(folder, "*.ascx", files);
			
			new z_a20(this, files);

			z_a36.Remove();
		} else {
			MessageBox.Show(this, "The folder " + folder + " could not be found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
		}
	}
	
	///<summary>
	///Converts all the files in the selected folder item.
	///</summary>
	private void z_b401(object sender, EventArgs e) {
		if (z_b60.SelectedItems.Count > 0) {
			string folder = z_b60.SelectedItems[0].Text;
			z_b400(folder);
		}
	}
	
	///<summary>
	///Removes the selected folder item.
	///</summary>
	private void z_b402(object sender, EventArgs e) {
		if (z_b60.SelectedItems.Count > 0) {
			// Removes the entry, then calls z_a276 and z_a277 on z_b60.
			z_a266.z_a281(z_b60.SelectedItems[0].Text);
			z_a266.z_a276(z_b60);
			z_a266.z_a277(z_b60);
		}
	}
	
	///<summary>
	///Removes all the folder items.
	///</summary>
	private void z_b403(object sender, EventArgs e) {
		z_a36.Add();
		
		// Every entry is removed first and z_a276 refreshes the list once afterwards. Calling it
		// inside the loop would change z_b60.Items while indexing through it.
		for (int index=0; index<z_b60.Items.Count; index++) {
			z_a266.z_a281(z_b60.Items[index].Text);
		}
		
		z_a266.z_a276(z_b60);
		
		z_a36.Remove();
	}

	///<summary>
	///Adds ignore warning comment marks.
	///</summary>
	private void z_b404(string text) {
		z_a112.z_a135(z_b31, text, z_a282.z_a289, z_a282.z_a290, "'", false);
		
		z_b265();
	}
	
	private void z_b405(object sender, EventArgs e) {

	}

	///<summary>
	///gets .NET Framework Type Information.
	///</summary>
	private void z_b406() {
		if (!z_a282.z_a286) {
			// The wait dialog is shown only when the type information is not yet extracted. z_a17
			// is the delegate it is given.
			z_a34 waitForm=new z_a34("Extracting .NET Framework Type Information...", "Please wait for the extraction of .NET framework type information", new z_a34.WaitCompletedDelegate(z_a17));
			
			waitForm.ShowDialog(this);
		}
	}

	///<summary>
	///Checks if .NET Framework Type Information has been extracted.
	///</summary>
	internal bool z_a17() {
		return z_a282.z_a286;
	}

	///<summary>
	///Saves the converted code.
	///</summary>
	private void z_b407(object sender, EventArgs e) {
		z_b409();
	}

	///<summary>
	///Saves the converted code.
	///</summary>
	private void z_b408(object sender, EventArgs e) {
		z_b409();
	}

	///<summary>
	///Saves the converted code.
	///</summary>
	private void z_b409() {
		// Whitespace-only results count as nothing to save.
		if (z_b31.Text.Trim().Length == 0) {
			MessageBox.Show(this, "There are no conversion results to save at this time", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
		} else {
			SaveFileDialog dialog=new SaveFileDialog();
			
			dialog.DefaultExt=".vb";
			dialog.Title="Save Instant VB Results";
			
			dialog.Filter="VB Code Files (*.vb)|*.vb|All Files (*.*)|*.*";

			dialog.RestoreDirectory=true;
			
			dialog.AddExtension=true;
			dialog.OverwritePrompt=true;
			
			if (z_a266.z_a270.Length > 0) {
				dialog.InitialDirectory=z_a266.z_a270;
			}
			
			if (dialog.ShowDialog(this) == DialogResult.OK) {
				string fileName=dialog.FileName;
				
				// An existing file is never overwritten. The first backup is "name.bak", and later
				// ones take the lowest free numbered suffix. For example, with out.vb.bak and
				// out.vb.bak1 present, out.vb moves to out.vb.bak2.
				if (File.Exists(fileName)) {
					if (!File.Exists(fileName + ".bak")) {
						File.Move(fileName, fileName + ".bak");
					} else {
						int backupIndex=1;
						
						// The search starts at 1 because the plain ".bak" name counts as the first
						// backup.
						while (File.Exists(fileName + ".bak" + backupIndex.ToString())) {
							backupIndex++;
						}
						File.Move(fileName, fileName + ".bak" + backupIndex.ToString());
					}
				}

				// FileMode.Create truncates the file, but the old file has already been moved
				// aside by this point.
				FileStream f=new FileStream(fileName, FileMode.Create, FileAccess.Write);
				StreamWriter w=new StreamWriter(f, Encoding.Default);
				// The RichTextBox keeps line breaks as bare '\n', so each one becomes
				// z_a474.z_a480 before writing. Encoding.Default is the system ANSI code page, not
				// UTF-8.
				w.Write(z_b31.Text.Trim().Replace('\n'.ToString(), z_a474.z_a480));
				w.Close();
				
				FileInfo fileInfo=new FileInfo(fileName);
				// This folder becomes the InitialDirectory for the next save dialog.
				z_a266.z_a270=fileInfo.DirectoryName;
			}
		}
	}
	
	///<summary>
	///Shows the folder for a project file.
	///</summary>
	private void z_b410(string projectFile) {
		if (File.Exists(projectFile)) {
			FileInfo fileInfo=new FileInfo(projectFile);
			string folder=fileInfo.DirectoryName;
			
			if (Directory.Exists(folder)) {
				Process process=new Process();
				process.StartInfo=new ProcessStartInfo(folder);
				process.Start();
			} else {
				MessageBox.Show(this, "The path " + folder + " could not be found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
		} else {
			MessageBox.Show(this, "The project file " + projectFile + " could not be found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
		}
	}
	
	///<summary>
	///Shows the folder for a project file.
	///</summary>
	private void z_b411(object sender, EventArgs e) {
		if (z_b52.SelectedItems.Count > 0) {
			string projectFile=z_b52.SelectedItems[0].SubItems[0].Text;
			z_b410(projectFile);
		}
	}
	
	///<summary>
	///Shows the selected folder item.
	///</summary>
	private void z_b412(string folder) {
		if (Directory.Exists(folder)) {
			Process process=new Process();
			process.StartInfo=new ProcessStartInfo(folder);
			process.Start();
		} else {
			MessageBox.Show(this, "The path " + folder + " could not be found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
		}
	}
	
	///<summary>
	///Shows the selected folder item.
	///</summary>
	private void z_b413(object sender, EventArgs e) {
		if (z_b60.SelectedItems.Count > 0) {
			string folder=z_b60.SelectedItems[0].SubItems[0].Text;
			z_b412(folder);
		}
	}
	
	private void z_b414(object sender, EventArgs e) {
		if (z_b28.Text.Trim().Length == 0) {
			// The output name is filled only while empty, and only for an existing .csproj or .sln
			// file. For example, C:\Src\App.sln gives "C:\Src - VB".
			if (z_a474.z_a489(z_b27.Text.Trim(), ".csproj") || z_a474.z_a489(z_b27.Text.Trim(), ".sln")) {
				string projectFile=z_b27.Text.Trim();
				
				if (File.Exists(projectFile)) {
					FileInfo fileInfo=new FileInfo(projectFile);
					z_b28.Text=fileInfo.DirectoryName + " - VB";
				}
			}
		}
	}

	private void z_b415(object sender, EventArgs e) {
		// Same rule for folders. An existing input C:\Src with an empty output gives "C:\Src -
		// VB".
		if (z_b42.Text.Trim().Length == 0 && z_b41.Text.Trim().Length > 0 && Directory.Exists(z_b41.Text.Trim())) {
			z_b42.Text=z_b41.Text.Trim() + " - VB";
		}
	}
	
	private void z_b416(object sender, EventArgs e) {

	}

	private void z_b417(object sender, EventArgs e) {

	}

	private void z_b418(object sender, EventArgs e) {

	}
	
	private void z_b419(object sender, EventArgs e) {

	}

	private void z_b420(object sender, EventArgs e) {

	}

	private void z_b421(object sender, EventArgs e) {
		z_b32.Focus();
		z_b32.SelectAll();
		z_b32.Copy();
	}

	private void z_b422(object sender, EventArgs e) {
		z_b36.Focus();
		z_b36.SelectAll();
		z_b36.Copy();
	}

	private void z_b423(object sender, EventArgs e) {
		if (z_b31.Text.Length > 0 && z_b32.Text.Length > 0) {
			// Moves the caret in z_b32 to the same relative position as in z_b31. For example,
			// caret 250 of 1000 gives 0.25, so with 2000 characters the target is 500. Both
			// lengths must be non-zero, which keeps the division valid.
			double ratio=(double)z_b31.SelectionStart / (double)z_b31.Text.Length;

			z_b32.SelectionStart=(int)(Math.Floor(ratio * z_b32.Text.Length));

			z_b32.Focus();
			z_b32.ScrollToCaret();
		}
	}

	private void z_b424(object sender, LinkLabelLinkClickedEventArgs e) {
		z_b49.LinkVisited = true;
		
		new z_a0(this, z_b14, z_b15, z_a861.z_a865, z_a282.z_a289, "//", "'", z_a861.z_a866, z_a282.z_a290, true, false);
	}

	private void z_b425(object sender, LinkLabelLinkClickedEventArgs e) {
		z_b65.LinkVisited=true;
		string projectFile=z_b57.Tag.ToString();
		
		z_b410(projectFile);
	}

	private void z_b426(object sender, LinkLabelLinkClickedEventArgs e) {
		z_b66.LinkVisited=true;
		string projectFile=z_b57.Tag.ToString();
		
		z_b352(projectFile);
	}

	private void z_b427(object sender, LinkLabelLinkClickedEventArgs e) {
		z_b67.LinkVisited=true;
		
		z_b412(z_b16);
	}

	private void z_b428(object sender, LinkLabelLinkClickedEventArgs e) {
		z_b68.LinkVisited=true;
		
		z_b400(z_b16);
	}

	///<summary>
	///Finds all instances of search term.
	///</summary>
	internal void z_a2(string term, bool matchCase, bool wholeWord) {
		z_b429=term;
		z_b430=matchCase;
		z_b431=wholeWord;
		
		RichTextBoxFinds options;
		
		if (matchCase && wholeWord != false) {
			options=(RichTextBoxFinds.MatchCase | RichTextBoxFinds.WholeWord);
		} else if (matchCase) {
			options=RichTextBoxFinds.MatchCase;
		} else if (wholeWord) {
			options=RichTextBoxFinds.WholeWord;
		} else {
			options=RichTextBoxFinds.None;
		}
		
		int position=-1;
		
		// The search starts one character past the current selection, so Find Next does not land
		// on the match just found. It wraps to the start when nothing is found or the caret is at
		// the end.
		if (z_b432.SelectionStart + 1 < z_b432.Text.Length) {
			position=z_b432.Find(term, z_b432.SelectionStart + 1, options);
		}
		
		if (position == -1) {
			position=z_b432.Find(term, 0, options);
			
			// The message appears only after the wrapped search from position 0 also fails.
			if (position == -1) {
				MessageBox.Show(this, "The term \"" + term + "\" was not found.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
			}
		}
		
		// Find Next is enabled only while a non-empty term is stored.
		z_b84.Enabled=(z_b429.Length > 0);
	}

	///<summary>
	///Find in converted code.
	///</summary>
	private void z_b433(object sender, EventArgs e) {
		z_b440(z_b31);
	}
	
	///<summary>
	///Find in original code.
	///</summary>
	private void z_b434(object sender, EventArgs e) {
		z_b440(z_b32);
	}
	
	///<summary>
	///Find in original code.
	///</summary>
	private void z_b435(object sender, EventArgs e) {
		z_b440(z_b36);
	}
	
	///<summary>
	///Find in converted code.
	///</summary>
	private void z_b436(object sender, EventArgs e) {
		z_b440(z_b35);
	}

	private void z_b437(object sender, EventArgs e) {
		z_b432=z_b36;
	}

	private void z_b438(object sender, EventArgs e) {
		z_b432=z_b35;
	}

	private void z_b439(object sender, EventArgs e) {
		z_b432=z_b32;
	}
	
	///<summary>
	///Shows the find dialog for the current code.
	///</summary>
	private void z_b440(RichTextBox target) {
		// Only tabs 1 and 3 hold searchable text, and any other tab does nothing. With a null
		// target, the focused original-code box is searched, otherwise the converted box of that
		// tab.
		switch (z_b18.SelectedIndex) {
			case 1:
			case 3:
				if (target == null) {
					if (z_b18.SelectedIndex == 1) {
						if (z_b32.Focused) {
							z_b432=z_b32;
						} else {
							z_b432=z_b31;
						}
					} else if (z_b18.SelectedIndex == 3) {
						if (z_b36.Focused) {
							z_b432=z_b36;
						} else {
							z_b432=z_b35;
						}
					}
				} else {
					z_b432=target;
				}
				
				// Empty text shows a message and returns without opening the dialog. Focus still
				// moves to the chosen box.
				if (z_b432.Text.Trim().Length == 0) {
					if (z_b432 == z_b32 || z_b432 == z_b36) {
						MessageBox.Show(this, "There is no original code to search.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
					} else {
						MessageBox.Show(this, "There is no converted code to search.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
					}

					z_b432.Focus();
					return;
				}
				
				string title;
				
				if (z_b432 == z_b32 || z_b432 == z_b36) {
					title="Find in Original Code";
				} else {
					title="Find in Converted Code";
				}
				
				// The dialog opens with the last term and options, and every search calls back
				// into z_a2.
				z_a4 findForm=new z_a4(title, z_b429, z_b430, z_b431, new z_a4.SearchMethodDelegate(z_a2));			
				findForm.ShowDialog(this);
				
				break;
		}
	}

	///<summary>
	///Shows the find dialog for the current code.
	///</summary>
	private void z_b441(object sender, EventArgs e) {
		z_b440(null);
	}

	///<summary>
	///Finds next instance of search term.
	///</summary>
	private void z_b442(object sender, EventArgs e) {
		if (z_b429.Length > 0) {
			z_a2(z_b429, z_b430, z_b431);
		}
	}

	///<summary>
	///Shows help.
	///</summary>
	private void z_b443(object sender, EventArgs e) {
		Help.ShowHelp(this, z_b69.HelpNamespace);
	}
	
	///<summary>
	///Copies converted code to clipboard.
	///</summary>
	private void z_b444(object sender, EventArgs e) {
		z_b31.SelectAll();

		// SelectAll only highlights the text. The clipboard receives the full text with converted
		// line breaks, not the selection.
		Clipboard.SetDataObject(z_b31.Text.Replace('\n'.ToString(), z_a474.z_a480));
	}

	///<summary>
	///Copies selected text to clipboard.
	///</summary>
	private void z_b445(object sender, EventArgs e) {
		Clipboard.SetDataObject(z_b31.SelectedText.Replace('\n'.ToString(), z_a474.z_a480));
	}

	///<summary>
	///Enables or disables file context menu items.
	///</summary>
	private void z_b446(object sender, CancelEventArgs e) {
		bool hasSelection=(z_b52.SelectedItems.Count > 0);

		z_b136.Enabled=hasSelection;
		z_b133.Enabled=hasSelection;
		z_b135.Enabled=hasSelection;
		z_b134.Enabled=hasSelection;

		z_b137.Enabled=(z_b52.Items.Count > 0);
	}
	
	///<summary>
	///Enables or disables folder context menu items.
	///</summary>
	private void z_b447(object sender, CancelEventArgs e) {
		bool hasSelection=(z_b60.SelectedItems.Count > 0);

		z_b141.Enabled=hasSelection;
		z_b140.Enabled=hasSelection;
		z_b139.Enabled=hasSelection;

		z_b142.Enabled=(z_b60.Items.Count > 0);
	}

	///<summary>
	///Converts Snippet.
	///</summary>
	private void z_b448(object sender, EventArgs e) {
		z_b361();
	}
	
	private void z_b449(object sender, EventArgs e) {
		if (z_b18.SelectedIndex == 1) {
			z_b460();
			
			// The conversion runs only if the paste left any text.
			if (z_b32.Text.Length > 0) {
				z_b264();
			}
		}
	}

	private void z_b450(object sender, EventArgs e) {
		if (z_b18.SelectedIndex == 3) {
			z_b461();

			if (z_b36.Text.Length > 0) {
				z_b377();
			}
		}
	}

	private void z_b451(bool enabled) {
		z_b122.Enabled=enabled;
		z_b92.Enabled=enabled;
		z_b144.Enabled=enabled;
	}

	private void z_b452(bool enabled) {
		z_b122.Enabled=enabled;
		
		// While disabled, the convert button's caption reads "Cancel".
		if (enabled) {
			z_b37.Text="Con&vert";
		} else {
			z_b37.Text="Cancel";
		}

		z_b89.Enabled=enabled;
	}

	private void z_b453(bool enabled) {
		z_b122.Enabled=enabled;
		z_b40.Enabled=enabled;
		z_b91.Enabled=enabled;
	}

	private void z_b454(bool enabled) {
		z_b122.Enabled=enabled;
		z_b90.Enabled=enabled;
		z_b170.Enabled=enabled;
	}

	private void z_b455(object sender, EventArgs e) {
		z_b32.Undo();
	}

	private void z_b456(object sender, EventArgs e) {
		if (z_b18.SelectedIndex == 1) {
			z_b32.Undo();
		} else if (z_b18.SelectedIndex == 3) {
			z_b36.Undo();
		}
	}

	private void z_b457(object sender, EventArgs e) {
		z_b36.Undo();
	}

	private void z_b459(object sender, EventArgs e) {
		if (z_a218.z_a245) {
			if (MessageBox.Show(this, "Leave diagnostics mode?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes) {
				z_a218.z_a245=false;
			}
		} else if (z_b458) {
			if (MessageBox.Show(this, "Enter diagnostics mode? (running on .NET version: " + z_a282.z_a314 + ")", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes) {
				z_a218.z_a245=true;
			}
		} else {
			z_b458=true;
		}
	}

	private void z_b460() {
		// Pasting as Unicode text drops any rich formatting from the clipboard.
		DataFormats.Format format=DataFormats.GetFormat(DataFormats.UnicodeText);
		z_b32.Paste(format);
	}
	
	private void z_b461() {
		DataFormats.Format format=DataFormats.GetFormat(DataFormats.UnicodeText);
		z_b36.Paste(format);
	}

	private void z_b462(object sender, EventArgs e) {
		z_b463();
	}

	private static void z_b463() {
		new z_a6(z_a282.z_a316, Application.ProductName, z_b11, z_b9, "http://www.updates.example/Updates/Instant_VB_Update.htm", "http://www.updates.example/Order/Instant_VB/Order_Upgrade.htm");
	}

	///<summary>
	///Checks if software is registered and the trial period has expired.
	///</summary>
	internal static void z_a19(string value, bool checkForUpdates) {
		// The value is stored before the check because the update dialog in z_b463 reads z_b9.
		z_b9=value;
		
		// Updates are checked only when z_b277(true) passes. Otherwise the composed z_a555 message
		// is passed to z_a732.
		if (z_b277(true)) {
			if (checkForUpdates) {
				z_b463();
			}
		} else {
			z_a555.z_a732(z_a555.z_a727 + ". " + z_a555.z_a730 + ". " + z_a555.z_a728 + z_a555.z_a733);
		}
	}
}

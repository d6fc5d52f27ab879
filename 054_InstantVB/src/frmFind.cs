/*
 * Builds a fixed-size dialog that never searches by itself. Find Next passes the current term and
 * the two check box states to the delegate given at construction, and the button stays disabled
 * while the term box is empty.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// The find dialog of the snippet and ASP.NET tabs: each Find Next hands the term and its options
/// to the form's search method, which marks the next match in the box being searched.
/// </summary>
internal class frmFind : Form
{
	internal delegate void SearchMethodDelegate(string term, bool matchCase, bool wholeWord);

	private readonly SearchMethodDelegate m_oSearch;
	private TextBox txtFind;
	private CheckBox chkMatchCase;
	private CheckBox chkWholeWord;
	private Button cmdFindNext;
	private Button cmdClose;

	internal frmFind(string title, string term, bool matchCase, bool wholeWord, SearchMethodDelegate search)
	{
		m_oSearch = search;
		InitializeComponent();
		Text = title;
		txtFind.Text = term;
		chkMatchCase.Checked = matchCase;
		chkWholeWord.Checked = wholeWord;
		// Set here as well, because assigning an empty term to an already empty box raises no
		// TextChanged event.
		cmdFindNext.Enabled = term.Length > 0;
	}

	private void InitializeComponent()
	{
		Label lblFind = new Label();
		txtFind = new TextBox();
		chkMatchCase = new CheckBox();
		chkWholeWord = new CheckBox();
		cmdFindNext = new Button();
		cmdClose = new Button();
		SuspendLayout();
		lblFind.Text = "Fi&nd what:";
		lblFind.Location = new Point(8, 12);
		lblFind.Size = new Size(70, 16);
		txtFind.Name = "txtFind";
		txtFind.Location = new Point(80, 9);
		txtFind.Size = new Size(220, 20);
		txtFind.TextChanged += new EventHandler(txtFind_TextChanged);
		chkMatchCase.Name = "chkMatchCase";
		chkMatchCase.Text = "Match &case";
		chkMatchCase.Location = new Point(8, 40);
		chkMatchCase.Size = new Size(140, 20);
		chkWholeWord.Name = "chkWholeWord";
		chkWholeWord.Text = "Match &whole word";
		chkWholeWord.Location = new Point(8, 62);
		chkWholeWord.Size = new Size(140, 20);
		cmdFindNext.Name = "cmdFindNext";
		cmdFindNext.Text = "&Find Next";
		cmdFindNext.Location = new Point(310, 8);
		cmdFindNext.Size = new Size(80, 23);
		cmdFindNext.Click += new EventHandler(cmdFindNext_Click);
		cmdClose.Name = "cmdClose";
		cmdClose.Text = "Close";
		cmdClose.DialogResult = DialogResult.Cancel;
		cmdClose.Location = new Point(310, 38);
		cmdClose.Size = new Size(80, 23);
		AcceptButton = cmdFindNext;
		CancelButton = cmdClose;
		ClientSize = new Size(398, 90);
		Controls.AddRange(new Control[] { lblFind, txtFind, chkMatchCase, chkWholeWord, cmdFindNext, cmdClose });
		FormBorderStyle = FormBorderStyle.FixedDialog;
		MaximizeBox = false;
		MinimizeBox = false;
		ShowInTaskbar = false;
		StartPosition = FormStartPosition.CenterParent;
		ResumeLayout(false);
		PerformLayout();
	}

	private void txtFind_TextChanged(object sender, EventArgs e)
	{
		cmdFindNext.Enabled = txtFind.Text.Length > 0;
	}

	private void cmdFindNext_Click(object sender, EventArgs e)
	{
		if (txtFind.Text.Length > 0)
		{
			m_oSearch(txtFind.Text, chkMatchCase.Checked, chkWholeWord.Checked);
		}
	}
}

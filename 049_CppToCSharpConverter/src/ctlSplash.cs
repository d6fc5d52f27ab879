using System;
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// Product, version and edition of the splash and About windows. Its lower part (the about
/// section) is only seen in the About window: the splash cuts it off.
/// </summary>
internal class ctlSplash : UserControl
{
	private Label lblProduct = new Label();
	private Label lblVersion = new Label();
	private Label lblInfo = new Label();
	private Label lblRuntime = new Label();
	private Button cmdOK = new Button();

	internal ctlSplash()
	{
		lblProduct.SetBounds(0, 8, 502, 28);
		lblProduct.Font = new Font(Font.FontFamily, 14f, FontStyle.Bold);
		lblVersion.SetBounds(0, 44, 502, 20);
		lblInfo.SetBounds(0, 68, 502, 20);
		lblInfo.Name = "lblInfo";
		lblRuntime.SetBounds(0, AboutSectionTop + 8, 400, 40);
		cmdOK.SetBounds(420, AboutSectionTop + 28, 80, 24);
		cmdOK.Text = "OK";
		cmdOK.Click += delegate { FindForm().Close(); };
		Controls.AddRange(new Control[] { lblProduct, lblVersion, lblInfo, lblRuntime, cmdOK });
	}

	private const int AboutSectionTop = 120;

	/// <summary>
	/// Height of the about section, which the splash takes off its window.
	/// </summary>
	internal int AboutSectionHeight
	{
		get { return 184 - AboutSectionTop; }
	}

	internal void Initialize(Form form, bool isAbout, string info)
	{
		lblProduct.Text = Application.ProductName;
		lblVersion.Text = "Version " + Application.ProductVersion;
		lblInfo.Text = info;
		lblRuntime.Text = "Runtime " + Environment.Version + " on " + Environment.OSVersion;
		if (isAbout)
		{
			form.AcceptButton = cmdOK;
			form.CancelButton = cmdOK;
		}
	}
}

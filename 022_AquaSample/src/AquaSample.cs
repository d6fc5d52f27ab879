/*
 * Builds a fixed-size dialog with three custom buttons and a grouped description label, and runs
 * it from Main. Enter presses Open, which returns OK; Escape presses Cancel.
 */
using Wildgrape.Aqua.Controls;

namespace Aqua_Sample
{
	public class AquaSample : System.Windows.Forms.Form
	{
		private Wildgrape.Aqua.Controls.Button btnAddToFavorites;
		private Wildgrape.Aqua.Controls.Button btnCancel;
		private Wildgrape.Aqua.Controls.Button btnOpen;

		private System.Windows.Forms.GroupBox groupBox1;
		private System.Windows.Forms.Label lblDescription;

		private System.ComponentModel.Container components = null;
		
		public AquaSample()
		{
			InitializeComponent();
		}
		
		#region Code
		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}
		private void InitializeComponent()
		{
			btnAddToFavorites = new Wildgrape.Aqua.Controls.Button();
			btnCancel = new Wildgrape.Aqua.Controls.Button();
			btnOpen = new Wildgrape.Aqua.Controls.Button();
			groupBox1 = new System.Windows.Forms.GroupBox();
			lblDescription = new System.Windows.Forms.Label();
			groupBox1.SuspendLayout();
			SuspendLayout();
			btnAddToFavorites.Location = new System.Drawing.Point(16, 107);
			btnAddToFavorites.Name = "btnAddToFavorites";
			btnAddToFavorites.Size = new System.Drawing.Size(119, 30);
			btnAddToFavorites.TabIndex = 1;
			btnAddToFavorites.Text = "Add to Favorites";
			btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			btnCancel.Location = new System.Drawing.Point(168, 107);
			btnCancel.Name = "btnCancel";
			btnCancel.Size = new System.Drawing.Size(72, 30);
			btnCancel.TabIndex = 2;
			btnCancel.Text = "Cancel";
			btnOpen.DialogResult = System.Windows.Forms.DialogResult.OK;
			btnOpen.Location = new System.Drawing.Point(248, 107);
			btnOpen.Name = "btnOpen";
			btnOpen.Pulse = true;
			btnOpen.Size = new System.Drawing.Size(65, 30);
			btnOpen.TabIndex = 0;
			btnOpen.Text = "Open";
			groupBox1.BackColor = System.Drawing.Color.WhiteSmoke;
			groupBox1.Controls.AddRange(new System.Windows.Forms.Control[] {
				lblDescription});
			groupBox1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			groupBox1.Location = new System.Drawing.Point(16, 8);
			groupBox1.Name = "groupBox1";
			groupBox1.Size = new System.Drawing.Size(296, 88);
			groupBox1.TabIndex = 2;
			groupBox1.TabStop = false;
			groupBox1.Text = "Aqua Button";
			lblDescription.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			lblDescription.Location = new System.Drawing.Point(16, 16);
			lblDescription.Name = "lblDescription";
			lblDescription.Size = new System.Drawing.Size(272, 64);
			lblDescription.TabIndex = 3;
			lblDescription.Text = "A sample .NET custom button control with C# source. Demonstrates custom designe" +
				"rs, timers, image transparency, gamma, shadowed properties, bitmap resources, an" +
				"d other techniques you may find useful when writing your first custom control.";
			AcceptButton = btnOpen;
			AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			BackColor = System.Drawing.SystemColors.ControlLight;
			CancelButton = btnCancel;
			ClientSize = new System.Drawing.Size(330, 143);
			Controls.AddRange(new System.Windows.Forms.Control[] {
				groupBox1,
				btnOpen,
				btnCancel,
				btnAddToFavorites});
			FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			MaximizeBox = false;
			Name = "AquaSample";
			Text = "Aqua Sample";
			groupBox1.ResumeLayout(false);
			ResumeLayout(false);
		}
		#endregion	
		#region MainDriver
		/// <summary>
		/// A TypeLoadException raised while running the form only has its message written to the
		/// console, and then the program ends.
		/// </summary>
		[System.STAThread]
    	private static void Main() 
	    {
	    	try
			{
		    	System.Windows.Forms.Application.Run(new AquaSample());
			}
			catch(System.TypeLoadException tle)
			{
				System.Console.WriteLine(tle.Message);
			}
	    }
		
		#endregion		
	}
}

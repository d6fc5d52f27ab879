/*
 * A demo window for the BitmapButton control: a set of sample buttons plus checkboxes, colour
 * swatches, a font button and two alignment lists that change how those samples look. The
 * constructor collects the samples into CtrlArray and then sets each setting control from
 * bitmapButton1's starting values. Most handlers then write one property to every button in
 * CtrlArray and invalidate it. The alignment lists only drive btnAlignment. Each colour swatch
 * keeps its chosen colour in its own BackColor, and that colour is what gets pushed to the
 * samples.
 */
namespace bmtestapp {
    using System;
    using System.Drawing;
    using System.ComponentModel;
    using System.Windows.Forms;
    using XCtrls;

    /// <summary>
    /// Summary description for Form1.
    /// </summary>
    public class Form1 : System.Windows.Forms.Form {
        /// <summary>
        /// Full-width button whose click closes the form.
        /// </summary>
        private BitmapButton Exit;
        /// <summary>
        /// Created by the designer with AnyColor and FullOpen, but every colour handler replaces it
        /// with a fresh default ColorDialog before showing it.
        /// </summary>
        private System.Windows.Forms.ColorDialog colorDialog1;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.GroupBox groupBox1;
        private BitmapButton bitmapButton14;
        private BitmapButton bitmapButton13;
        private BitmapButton bitmapButton12;
        private BitmapButton bitmapButton11;
        private BitmapButton bitmapButton10;
        private BitmapButton bitmapButton9;
        private BitmapButton bitmapButton8;
        private BitmapButton bitmapButton7;
        private BitmapButton bitmapButton6;
        private BitmapButton bitmapButton5;
        private BitmapButton bitmapButton4;
        private BitmapButton bitmapButton3;
        private BitmapButton bitmapButton2;
        private BitmapButton bitmapButton1;
        private System.Windows.Forms.CheckBox checkBox_TextDropShadow;
        private System.Windows.Forms.CheckBox checkBox_ImageDropShadow;
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.ComboBox comboBox_TextContentAlignment;
        private System.Windows.Forms.ComboBox comboBox_ImageContentAlignment;
        /// <summary>
        /// The only target of the two alignment lists; it is not in CtrlArray, so the checkbox,
        /// colour and font settings never reach it.
        /// </summary>
        private BitmapButton btnAlignment;
        private System.Windows.Forms.CheckBox checkBox_ImageBorder;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.CheckBox checkBox_OffsetPressedContent;
        /// <summary>
        /// Swatch button: its BackColor holds the chosen background colour, and clicking it opens
        /// the colour picker. The other btn*Color swatches work the same way for their own
        /// property.
        /// </summary>
        private BitmapButton btn_Background;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label4;
        private BitmapButton btnBorderColor;
        private System.Windows.Forms.Label label5;
        private BitmapButton btn_InnerBorderColor;
        private System.Windows.Forms.Label label;
        private BitmapButton btn_InnerBorderColorFocus;
        private System.Windows.Forms.Label label7;
        private BitmapButton btn_InnerBorderColorMouseOver;
        private System.Windows.Forms.GroupBox groupBox4;
        /// <summary>
        /// The sample buttons that the checkbox, colour and font handlers change together. It stays
        /// null until the constructor fills it after InitializeComponent.
        /// </summary>
        private BitmapButton[] CtrlArray = null;
        private System.Windows.Forms.FontDialog fontDialog1;
        private BitmapButton btnFont;
        private BitmapButton btnForeColor;
        private System.Windows.Forms.Label label6;


        public Form1() {
            //
            // Required for Windows Form Designer support
            //
            InitializeComponent();
            // This array must exist before the checkboxes below are set. Setting Checked raises
            // CheckedChanged, and those handlers loop over CtrlArray. It holds 14 buttons: the
            // disabled bitmapButton6 and the stretched-image buttons 9 to 13 are included, but
            // Exit, btnAlignment and the swatches are not.
            this.CtrlArray = new BitmapButton[] { bitmapButton14,
                                                  bitmapButton13, 
                                                  bitmapButton12,
                                                  bitmapButton11,
                                                  bitmapButton10,
                                                  bitmapButton9,
                                                  bitmapButton8,
                                                  bitmapButton7,
                                                  bitmapButton6,
                                                  bitmapButton5,
                                                  bitmapButton4,
                                                  bitmapButton3,
                                                  bitmapButton2,
                                                  bitmapButton1};
            // A CheckBox starts unchecked and the designer gives bitmapButton1 true for these
            // flags, so each assignment here raises CheckedChanged. That pushes bitmapButton1's
            // value to all 14 samples.
            this.checkBox_TextDropShadow.Checked = this.bitmapButton1.TextDropShadow;
            this.checkBox_ImageDropShadow.Checked = this.bitmapButton1.ImageDropShadow;
            this.checkBox_ImageBorder.Checked = this.bitmapButton1.ImageBorderEnabled;
            this.checkBox_OffsetPressedContent.Checked = this.bitmapButton1.OffsetPressedContent;
            // The items are boxed ContentAlignment values, which the list shows by their enum
            // names. The change handlers unbox the selected item back to ContentAlignment.
            this.comboBox_TextContentAlignment.Items.Add(ContentAlignment.BottomCenter);
            this.comboBox_TextContentAlignment.Items.Add(ContentAlignment.BottomLeft);
            this.comboBox_TextContentAlignment.Items.Add(ContentAlignment.BottomRight);
            this.comboBox_TextContentAlignment.Items.Add(ContentAlignment.MiddleCenter);
            this.comboBox_TextContentAlignment.Items.Add(ContentAlignment.MiddleLeft);
            this.comboBox_TextContentAlignment.Items.Add(ContentAlignment.MiddleRight);
            this.comboBox_TextContentAlignment.Items.Add(ContentAlignment.TopCenter);
            this.comboBox_TextContentAlignment.Items.Add(ContentAlignment.TopLeft);
            this.comboBox_TextContentAlignment.Items.Add(ContentAlignment.TopRight);
            // Setting SelectedItem finds the matching boxed value and selects it. This raises
            // SelectedIndexChanged, which writes the same alignment back to btnAlignment.
            this.comboBox_TextContentAlignment.SelectedItem = this.btnAlignment.TextAlign;
            this.comboBox_ImageContentAlignment.Items.Add(ContentAlignment.BottomCenter);
            this.comboBox_ImageContentAlignment.Items.Add(ContentAlignment.BottomLeft);
            this.comboBox_ImageContentAlignment.Items.Add(ContentAlignment.BottomRight);
            this.comboBox_ImageContentAlignment.Items.Add(ContentAlignment.MiddleCenter);
            this.comboBox_ImageContentAlignment.Items.Add(ContentAlignment.MiddleLeft);
            this.comboBox_ImageContentAlignment.Items.Add(ContentAlignment.MiddleRight);
            this.comboBox_ImageContentAlignment.Items.Add(ContentAlignment.TopCenter);
            this.comboBox_ImageContentAlignment.Items.Add(ContentAlignment.TopLeft);
            this.comboBox_ImageContentAlignment.Items.Add(ContentAlignment.TopRight);
            // Same nine values as the text list, preselected to btnAlignment's current image
            // alignment.
            this.comboBox_ImageContentAlignment.SelectedItem = this.btnAlignment.ImageAlign;
            // Each swatch starts with bitmapButton1's value for its property, so before any pick a
            // swatch shows the samples' current colour.
            this.btn_Background.BackColor = this.bitmapButton1.BackColor;
            this.btnBorderColor.BackColor = this.bitmapButton1.BorderColor;
            this.btn_InnerBorderColor.BackColor = this.bitmapButton1.InnerBorderColor;
            this.btn_InnerBorderColorFocus.BackColor = this.bitmapButton1.InnerBorderColor_Focus;
            this.btn_InnerBorderColorMouseOver.BackColor = this.bitmapButton1.InnerBorderColor_MouseOver;
            this.btnForeColor.BackColor = this.bitmapButton1.ForeColor;
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing) {
            // Managed resources are released only on an explicit Dispose. InitializeComponent
            // never assigns components, so it stays null and this branch does nothing.
            if (disposing) {
                if (components != null) {
                    components.Dispose();
                }
            }
            // The base Form disposes the child controls it contains.
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Form1));
            this.Exit = new XCtrls.BitmapButton();
            this.colorDialog1 = new System.Windows.Forms.ColorDialog();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.label2 = new System.Windows.Forms.Label();
            this.comboBox_TextContentAlignment = new System.Windows.Forms.ComboBox();
            this.label1 = new System.Windows.Forms.Label();
            this.comboBox_ImageContentAlignment = new System.Windows.Forms.ComboBox();
            this.checkBox_TextDropShadow = new System.Windows.Forms.CheckBox();
            this.checkBox_ImageDropShadow = new System.Windows.Forms.CheckBox();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.checkBox_OffsetPressedContent = new System.Windows.Forms.CheckBox();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.bitmapButton13 = new XCtrls.BitmapButton();
            this.bitmapButton12 = new XCtrls.BitmapButton();
            this.bitmapButton11 = new XCtrls.BitmapButton();
            this.bitmapButton10 = new XCtrls.BitmapButton();
            this.bitmapButton9 = new XCtrls.BitmapButton();
            this.checkBox_ImageBorder = new System.Windows.Forms.CheckBox();
            this.bitmapButton14 = new XCtrls.BitmapButton();
            this.bitmapButton8 = new XCtrls.BitmapButton();
            this.bitmapButton7 = new XCtrls.BitmapButton();
            this.bitmapButton6 = new XCtrls.BitmapButton();
            this.bitmapButton5 = new XCtrls.BitmapButton();
            this.bitmapButton4 = new XCtrls.BitmapButton();
            this.bitmapButton3 = new XCtrls.BitmapButton();
            this.bitmapButton2 = new XCtrls.BitmapButton();
            this.bitmapButton1 = new XCtrls.BitmapButton();
            this.btnAlignment = new XCtrls.BitmapButton();
            this.btnFont = new XCtrls.BitmapButton();
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.label6 = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.btn_InnerBorderColorMouseOver = new XCtrls.BitmapButton();
            this.label7 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.btn_InnerBorderColor = new XCtrls.BitmapButton();
            this.btn_Background = new XCtrls.BitmapButton();
            this.btn_InnerBorderColorFocus = new XCtrls.BitmapButton();
            this.label = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.btnBorderColor = new XCtrls.BitmapButton();
            this.btnForeColor = new XCtrls.BitmapButton();
            this.fontDialog1 = new System.Windows.Forms.FontDialog();
            this.groupBox2.SuspendLayout();
            this.groupBox1.SuspendLayout();
            this.groupBox3.SuspendLayout();
            this.groupBox4.SuspendLayout();
            this.SuspendLayout();
            // 
            // Exit
            // 
            this.Exit.BorderColor = System.Drawing.Color.DarkBlue;
            this.Exit.FocusRectangleEnabled = true;
            this.Exit.Image = null;
            this.Exit.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.Exit.ImageBorderEnabled = true;
            this.Exit.ImageDropShadow = true;
            this.Exit.ImageFocused = null;
            this.Exit.ImageInactive = null;
            this.Exit.ImageMouseOver = null;
            this.Exit.ImageNormal = null;
            this.Exit.ImagePressed = null;
            this.Exit.InnerBorderColor = System.Drawing.Color.LightGray;
            this.Exit.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.Exit.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.Exit.Location = new System.Drawing.Point(16, 408);
            this.Exit.Name = "Exit";
            this.Exit.OffsetPressedContent = true;
            this.Exit.Padding = 5;
            this.Exit.Size = new System.Drawing.Size(480, 23);
            this.Exit.StretchImage = false;
            this.Exit.TabIndex = 14;
            this.Exit.Text = "Exit Demo";
            this.Exit.TextDropShadow = true;
            this.Exit.Click += new System.EventHandler(this.Exit_Click);
            // 
            // colorDialog1
            // 
            this.colorDialog1.AnyColor = true;
            this.colorDialog1.FullOpen = true;
            // 
            // btnAlignment
            // 
            this.btnAlignment.BorderColor = System.Drawing.Color.DarkBlue;
            this.btnAlignment.FocusRectangleEnabled = true;
            this.btnAlignment.Image = null;
            this.btnAlignment.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnAlignment.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.btnAlignment.ImageBorderEnabled = true;
            this.btnAlignment.ImageDropShadow = true;
            this.btnAlignment.ImageFocused = ((System.Drawing.Image)(resources.GetObject("btnAlignment.ImageFocused")));
            this.btnAlignment.ImageInactive = null;
            this.btnAlignment.ImageMouseOver = ((System.Drawing.Image)(resources.GetObject("btnAlignment.ImageMouseOver")));
            this.btnAlignment.ImageNormal = ((System.Drawing.Image)(resources.GetObject("btnAlignment.ImageNormal")));
            this.btnAlignment.ImagePressed = ((System.Drawing.Image)(resources.GetObject("btnAlignment.ImagePressed")));
            this.btnAlignment.InnerBorderColor = System.Drawing.Color.LightGray;
            this.btnAlignment.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.btnAlignment.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.btnAlignment.Location = new System.Drawing.Point(376, 16);
            this.btnAlignment.Name = "btnAlignment";
            this.btnAlignment.OffsetPressedContent = true;
            this.btnAlignment.Padding = 5;
            this.btnAlignment.Size = new System.Drawing.Size(88, 48);
            this.btnAlignment.StretchImage = false;
            this.btnAlignment.TabIndex = 17;
            this.btnAlignment.Text = "My Text";
            this.btnAlignment.TextDropShadow = true;
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.label2);
            this.groupBox2.Controls.Add(this.comboBox_TextContentAlignment);
            this.groupBox2.Controls.Add(this.label1);
            this.groupBox2.Controls.Add(this.comboBox_ImageContentAlignment);
            this.groupBox2.Controls.Add(this.btnAlignment);
            this.groupBox2.Location = new System.Drawing.Point(16, 328);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(480, 72);
            this.groupBox2.TabIndex = 24;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Content Alignment";
            this.groupBox2.Enter += new System.EventHandler(this.groupBox2_Enter);
            // 
            // label2
            // 
            this.label2.Location = new System.Drawing.Point(8, 40);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(144, 23);
            this.label2.TabIndex = 26;
            this.label2.Text = "Text Content Alignment";
            // 
            // comboBox_TextContentAlignment
            // 
            this.comboBox_TextContentAlignment.Location = new System.Drawing.Point(160, 40);
            this.comboBox_TextContentAlignment.Name = "comboBox_TextContentAlignment";
            this.comboBox_TextContentAlignment.Size = new System.Drawing.Size(120, 21);
            this.comboBox_TextContentAlignment.TabIndex = 25;
            this.comboBox_TextContentAlignment.SelectedIndexChanged += new System.EventHandler(this.comboBox_TextContentAlignment_SelectedIndexChanged);
            // 
            // label1
            // 
            this.label1.Location = new System.Drawing.Point(8, 16);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(136, 23);
            this.label1.TabIndex = 24;
            this.label1.Text = "Image Content Alignment";
            // 
            // comboBox_ImageContentAlignment
            // 
            this.comboBox_ImageContentAlignment.Location = new System.Drawing.Point(160, 16);
            this.comboBox_ImageContentAlignment.Name = "comboBox_ImageContentAlignment";
            this.comboBox_ImageContentAlignment.Size = new System.Drawing.Size(120, 21);
            this.comboBox_ImageContentAlignment.TabIndex = 23;
            this.comboBox_ImageContentAlignment.SelectedIndexChanged += new System.EventHandler(this.comboBox_ImageContentAlignment_SelectedIndexChanged);
            // 
            // checkBox_TextDropShadow
            // 
            this.checkBox_TextDropShadow.Location = new System.Drawing.Point(24, 64);
            this.checkBox_TextDropShadow.Name = "checkBox_TextDropShadow";
            this.checkBox_TextDropShadow.Size = new System.Drawing.Size(120, 24);
            this.checkBox_TextDropShadow.TabIndex = 16;
            this.checkBox_TextDropShadow.Text = "Text Drop Shadow";
            this.checkBox_TextDropShadow.CheckedChanged += new System.EventHandler(this.checkBox_TextDropShadow_CheckedChanged);
            // 
            // checkBox_ImageDropShadow
            // 
            this.checkBox_ImageDropShadow.Location = new System.Drawing.Point(24, 32);
            this.checkBox_ImageDropShadow.Name = "checkBox_ImageDropShadow";
            this.checkBox_ImageDropShadow.Size = new System.Drawing.Size(120, 32);
            this.checkBox_ImageDropShadow.TabIndex = 15;
            this.checkBox_ImageDropShadow.Text = "Image Drop Shadow";
            this.checkBox_ImageDropShadow.CheckedChanged += new System.EventHandler(this.checkBox_ImageDroppedShadow);
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.checkBox_OffsetPressedContent);
            this.groupBox1.Controls.Add(this.groupBox3);
            this.groupBox1.Controls.Add(this.checkBox_ImageBorder);
            this.groupBox1.Controls.Add(this.bitmapButton14);
            this.groupBox1.Controls.Add(this.bitmapButton8);
            this.groupBox1.Controls.Add(this.bitmapButton7);
            this.groupBox1.Controls.Add(this.bitmapButton6);
            this.groupBox1.Controls.Add(this.bitmapButton5);
            this.groupBox1.Controls.Add(this.bitmapButton4);
            this.groupBox1.Controls.Add(this.bitmapButton3);
            this.groupBox1.Controls.Add(this.bitmapButton2);
            this.groupBox1.Controls.Add(this.bitmapButton1);
            this.groupBox1.Controls.Add(this.checkBox_TextDropShadow);
            this.groupBox1.Controls.Add(this.checkBox_ImageDropShadow);
            this.groupBox1.Location = new System.Drawing.Point(16, 8);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(480, 200);
            this.groupBox1.TabIndex = 23;
            this.groupBox1.TabStop = false;
            // 
            // checkBox_OffsetPressedContent
            // 
            this.checkBox_OffsetPressedContent.Location = new System.Drawing.Point(24, 112);
            this.checkBox_OffsetPressedContent.Name = "checkBox_OffsetPressedContent";
            this.checkBox_OffsetPressedContent.Size = new System.Drawing.Size(120, 32);
            this.checkBox_OffsetPressedContent.TabIndex = 35;
            this.checkBox_OffsetPressedContent.Text = "Offset Pressed Content";
            this.checkBox_OffsetPressedContent.CheckedChanged += new System.EventHandler(this.checkBox_OffsetPressedContent_CheckedChanged);
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.bitmapButton13);
            this.groupBox3.Controls.Add(this.bitmapButton12);
            this.groupBox3.Controls.Add(this.bitmapButton11);
            this.groupBox3.Controls.Add(this.bitmapButton10);
            this.groupBox3.Controls.Add(this.bitmapButton9);
            this.groupBox3.Location = new System.Drawing.Point(400, 16);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(72, 176);
            this.groupBox3.TabIndex = 34;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Stretched";
            // 
            // bitmapButton13
            // 
            this.bitmapButton13.BorderColor = System.Drawing.Color.DarkBlue;
            this.bitmapButton13.FocusRectangleEnabled = true;
            this.bitmapButton13.Image = null;
            this.bitmapButton13.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.bitmapButton13.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.bitmapButton13.ImageBorderEnabled = true;
            this.bitmapButton13.ImageDropShadow = true;
            this.bitmapButton13.ImageFocused = ((System.Drawing.Image)(resources.GetObject("bitmapButton13.ImageFocused")));
            this.bitmapButton13.ImageInactive = null;
            this.bitmapButton13.ImageMouseOver = ((System.Drawing.Image)(resources.GetObject("bitmapButton13.ImageMouseOver")));
            this.bitmapButton13.ImageNormal = ((System.Drawing.Image)(resources.GetObject("bitmapButton13.ImageNormal")));
            this.bitmapButton13.ImagePressed = ((System.Drawing.Image)(resources.GetObject("bitmapButton13.ImagePressed")));
            this.bitmapButton13.InnerBorderColor = System.Drawing.Color.LightGray;
            this.bitmapButton13.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.bitmapButton13.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.bitmapButton13.Location = new System.Drawing.Point(24, 136);
            this.bitmapButton13.Name = "bitmapButton13";
            this.bitmapButton13.OffsetPressedContent = true;
            this.bitmapButton13.Padding = 5;
            this.bitmapButton13.Size = new System.Drawing.Size(24, 32);
            this.bitmapButton13.StretchImage = true;
            this.bitmapButton13.TabIndex = 32;
            this.bitmapButton13.TextDropShadow = true;
            // 
            // bitmapButton12
            // 
            this.bitmapButton12.BorderColor = System.Drawing.Color.DarkBlue;
            this.bitmapButton12.FocusRectangleEnabled = true;
            this.bitmapButton12.Image = null;
            this.bitmapButton12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.bitmapButton12.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.bitmapButton12.ImageBorderEnabled = true;
            this.bitmapButton12.ImageDropShadow = true;
            this.bitmapButton12.ImageFocused = ((System.Drawing.Image)(resources.GetObject("bitmapButton12.ImageFocused")));
            this.bitmapButton12.ImageInactive = null;
            this.bitmapButton12.ImageMouseOver = ((System.Drawing.Image)(resources.GetObject("bitmapButton12.ImageMouseOver")));
            this.bitmapButton12.ImageNormal = ((System.Drawing.Image)(resources.GetObject("bitmapButton12.ImageNormal")));
            this.bitmapButton12.ImagePressed = ((System.Drawing.Image)(resources.GetObject("bitmapButton12.ImagePressed")));
            this.bitmapButton12.InnerBorderColor = System.Drawing.Color.LightGray;
            this.bitmapButton12.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.bitmapButton12.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.bitmapButton12.Location = new System.Drawing.Point(8, 104);
            this.bitmapButton12.Name = "bitmapButton12";
            this.bitmapButton12.OffsetPressedContent = true;
            this.bitmapButton12.Padding = 5;
            this.bitmapButton12.Size = new System.Drawing.Size(56, 24);
            this.bitmapButton12.StretchImage = true;
            this.bitmapButton12.TabIndex = 31;
            this.bitmapButton12.TextDropShadow = true;
            // 
            // bitmapButton11
            // 
            this.bitmapButton11.BorderColor = System.Drawing.Color.DarkBlue;
            this.bitmapButton11.FocusRectangleEnabled = false;
            this.bitmapButton11.Image = null;
            this.bitmapButton11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.bitmapButton11.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.bitmapButton11.ImageBorderEnabled = true;
            this.bitmapButton11.ImageDropShadow = true;
            this.bitmapButton11.ImageFocused = ((System.Drawing.Image)(resources.GetObject("bitmapButton11.ImageFocused")));
            this.bitmapButton11.ImageInactive = null;
            this.bitmapButton11.ImageMouseOver = ((System.Drawing.Image)(resources.GetObject("bitmapButton11.ImageMouseOver")));
            this.bitmapButton11.ImageNormal = ((System.Drawing.Image)(resources.GetObject("bitmapButton11.ImageNormal")));
            this.bitmapButton11.ImagePressed = ((System.Drawing.Image)(resources.GetObject("bitmapButton11.ImagePressed")));
            this.bitmapButton11.InnerBorderColor = System.Drawing.Color.LightGray;
            this.bitmapButton11.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.bitmapButton11.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.bitmapButton11.Location = new System.Drawing.Point(28, 80);
            this.bitmapButton11.Name = "bitmapButton11";
            this.bitmapButton11.OffsetPressedContent = true;
            this.bitmapButton11.Padding = 5;
            this.bitmapButton11.Size = new System.Drawing.Size(16, 16);
            this.bitmapButton11.StretchImage = true;
            this.bitmapButton11.TabIndex = 30;
            this.bitmapButton11.TextDropShadow = true;
            // 
            // bitmapButton10
            // 
            this.bitmapButton10.BorderColor = System.Drawing.Color.DarkBlue;
            this.bitmapButton10.FocusRectangleEnabled = false;
            this.bitmapButton10.Image = null;
            this.bitmapButton10.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.bitmapButton10.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.bitmapButton10.ImageBorderEnabled = true;
            this.bitmapButton10.ImageDropShadow = true;
            this.bitmapButton10.ImageFocused = ((System.Drawing.Image)(resources.GetObject("bitmapButton10.ImageFocused")));
            this.bitmapButton10.ImageInactive = null;
            this.bitmapButton10.ImageMouseOver = ((System.Drawing.Image)(resources.GetObject("bitmapButton10.ImageMouseOver")));
            this.bitmapButton10.ImageNormal = ((System.Drawing.Image)(resources.GetObject("bitmapButton10.ImageNormal")));
            this.bitmapButton10.ImagePressed = ((System.Drawing.Image)(resources.GetObject("bitmapButton10.ImagePressed")));
            this.bitmapButton10.InnerBorderColor = System.Drawing.Color.LightGray;
            this.bitmapButton10.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.bitmapButton10.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.bitmapButton10.Location = new System.Drawing.Point(24, 48);
            this.bitmapButton10.Name = "bitmapButton10";
            this.bitmapButton10.OffsetPressedContent = true;
            this.bitmapButton10.Padding = 5;
            this.bitmapButton10.Size = new System.Drawing.Size(24, 24);
            this.bitmapButton10.StretchImage = true;
            this.bitmapButton10.TabIndex = 29;
            this.bitmapButton10.TextDropShadow = true;
            // 
            // bitmapButton9
            // 
            this.bitmapButton9.BorderColor = System.Drawing.Color.DarkBlue;
            this.bitmapButton9.FocusRectangleEnabled = false;
            this.bitmapButton9.Image = null;
            this.bitmapButton9.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.bitmapButton9.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.bitmapButton9.ImageBorderEnabled = true;
            this.bitmapButton9.ImageDropShadow = true;
            this.bitmapButton9.ImageFocused = ((System.Drawing.Image)(resources.GetObject("bitmapButton9.ImageFocused")));
            this.bitmapButton9.ImageInactive = null;
            this.bitmapButton9.ImageMouseOver = ((System.Drawing.Image)(resources.GetObject("bitmapButton9.ImageMouseOver")));
            this.bitmapButton9.ImageNormal = ((System.Drawing.Image)(resources.GetObject("bitmapButton9.ImageNormal")));
            this.bitmapButton9.ImagePressed = ((System.Drawing.Image)(resources.GetObject("bitmapButton9.ImagePressed")));
            this.bitmapButton9.InnerBorderColor = System.Drawing.Color.LightGray;
            this.bitmapButton9.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.bitmapButton9.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.bitmapButton9.Location = new System.Drawing.Point(24, 16);
            this.bitmapButton9.Name = "bitmapButton9";
            this.bitmapButton9.OffsetPressedContent = true;
            this.bitmapButton9.Padding = 5;
            this.bitmapButton9.Size = new System.Drawing.Size(24, 24);
            this.bitmapButton9.StretchImage = true;
            this.bitmapButton9.TabIndex = 28;
            this.bitmapButton9.TextDropShadow = true;
            // 
            // checkBox_ImageBorder
            // 
            this.checkBox_ImageBorder.Location = new System.Drawing.Point(24, 88);
            this.checkBox_ImageBorder.Name = "checkBox_ImageBorder";
            this.checkBox_ImageBorder.Size = new System.Drawing.Size(120, 24);
            this.checkBox_ImageBorder.TabIndex = 33;
            this.checkBox_ImageBorder.Text = "Image Border";
            this.checkBox_ImageBorder.CheckedChanged += new System.EventHandler(this.checkBox_ImageBorder_CheckedChanged);
            // 
            // bitmapButton14
            // 
            this.bitmapButton14.BorderColor = System.Drawing.Color.DarkBlue;
            this.bitmapButton14.FocusRectangleEnabled = true;
            this.bitmapButton14.Image = null;
            this.bitmapButton14.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.bitmapButton14.ImageBorderEnabled = true;
            this.bitmapButton14.ImageDropShadow = true;
            this.bitmapButton14.ImageFocused = null;
            this.bitmapButton14.ImageInactive = null;
            this.bitmapButton14.ImageMouseOver = null;
            this.bitmapButton14.ImageNormal = null;
            this.bitmapButton14.ImagePressed = null;
            this.bitmapButton14.InnerBorderColor = System.Drawing.Color.LightGray;
            this.bitmapButton14.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.bitmapButton14.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.bitmapButton14.Location = new System.Drawing.Point(152, 152);
            this.bitmapButton14.Name = "bitmapButton14";
            this.bitmapButton14.OffsetPressedContent = true;
            this.bitmapButton14.Padding = 5;
            this.bitmapButton14.StretchImage = false;
            this.bitmapButton14.TabIndex = 23;
            this.bitmapButton14.Text = "bitmapButton14";
            this.bitmapButton14.TextDropShadow = true;
            // 
            // bitmapButton8
            // 
            this.bitmapButton8.BorderColor = System.Drawing.Color.DarkBlue;
            this.bitmapButton8.FocusRectangleEnabled = true;
            this.bitmapButton8.Image = null;
            this.bitmapButton8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.bitmapButton8.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.bitmapButton8.ImageBorderEnabled = true;
            this.bitmapButton8.ImageDropShadow = true;
            this.bitmapButton8.ImageFocused = ((System.Drawing.Image)(resources.GetObject("bitmapButton8.ImageFocused")));
            this.bitmapButton8.ImageInactive = null;
            this.bitmapButton8.ImageMouseOver = ((System.Drawing.Image)(resources.GetObject("bitmapButton8.ImageMouseOver")));
            this.bitmapButton8.ImageNormal = ((System.Drawing.Image)(resources.GetObject("bitmapButton8.ImageNormal")));
            this.bitmapButton8.ImagePressed = ((System.Drawing.Image)(resources.GetObject("bitmapButton8.ImagePressed")));
            this.bitmapButton8.InnerBorderColor = System.Drawing.Color.LightGray;
            this.bitmapButton8.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.bitmapButton8.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.bitmapButton8.Location = new System.Drawing.Point(248, 144);
            this.bitmapButton8.Name = "bitmapButton8";
            this.bitmapButton8.OffsetPressedContent = true;
            this.bitmapButton8.Padding = 5;
            this.bitmapButton8.Size = new System.Drawing.Size(136, 32);
            this.bitmapButton8.StretchImage = false;
            this.bitmapButton8.TabIndex = 27;
            this.bitmapButton8.Text = "bitmapButton8";
            this.bitmapButton8.TextDropShadow = true;
            // 
            // bitmapButton7
            // 
            this.bitmapButton7.BorderColor = System.Drawing.Color.DarkBlue;
            this.bitmapButton7.FocusRectangleEnabled = true;
            this.bitmapButton7.Image = null;
            this.bitmapButton7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.bitmapButton7.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.bitmapButton7.ImageBorderEnabled = true;
            this.bitmapButton7.ImageDropShadow = true;
            this.bitmapButton7.ImageFocused = ((System.Drawing.Image)(resources.GetObject("bitmapButton7.ImageFocused")));
            this.bitmapButton7.ImageInactive = null;
            this.bitmapButton7.ImageMouseOver = ((System.Drawing.Image)(resources.GetObject("bitmapButton7.ImageMouseOver")));
            this.bitmapButton7.ImageNormal = ((System.Drawing.Image)(resources.GetObject("bitmapButton7.ImageNormal")));
            this.bitmapButton7.ImagePressed = ((System.Drawing.Image)(resources.GetObject("bitmapButton7.ImagePressed")));
            this.bitmapButton7.InnerBorderColor = System.Drawing.Color.LightGray;
            this.bitmapButton7.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.bitmapButton7.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.bitmapButton7.Location = new System.Drawing.Point(248, 104);
            this.bitmapButton7.Name = "bitmapButton7";
            this.bitmapButton7.OffsetPressedContent = true;
            this.bitmapButton7.Padding = 5;
            this.bitmapButton7.Size = new System.Drawing.Size(136, 32);
            this.bitmapButton7.StretchImage = false;
            this.bitmapButton7.TabIndex = 26;
            this.bitmapButton7.Text = "bitmapButton7";
            this.bitmapButton7.TextDropShadow = true;
            // 
            // bitmapButton6
            // 
            this.bitmapButton6.BorderColor = System.Drawing.Color.DarkBlue;
            this.bitmapButton6.Enabled = false;
            this.bitmapButton6.FocusRectangleEnabled = true;
            this.bitmapButton6.Image = null;
            this.bitmapButton6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.bitmapButton6.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.bitmapButton6.ImageBorderEnabled = true;
            this.bitmapButton6.ImageDropShadow = true;
            this.bitmapButton6.ImageFocused = ((System.Drawing.Image)(resources.GetObject("bitmapButton6.ImageFocused")));
            this.bitmapButton6.ImageInactive = null;
            this.bitmapButton6.ImageMouseOver = ((System.Drawing.Image)(resources.GetObject("bitmapButton6.ImageMouseOver")));
            this.bitmapButton6.ImageNormal = ((System.Drawing.Image)(resources.GetObject("bitmapButton6.ImageNormal")));
            this.bitmapButton6.ImagePressed = ((System.Drawing.Image)(resources.GetObject("bitmapButton6.ImagePressed")));
            this.bitmapButton6.InnerBorderColor = System.Drawing.Color.LightGray;
            this.bitmapButton6.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.bitmapButton6.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.bitmapButton6.Location = new System.Drawing.Point(248, 64);
            this.bitmapButton6.Name = "bitmapButton6";
            this.bitmapButton6.OffsetPressedContent = true;
            this.bitmapButton6.Padding = 5;
            this.bitmapButton6.Size = new System.Drawing.Size(136, 32);
            this.bitmapButton6.StretchImage = false;
            this.bitmapButton6.TabIndex = 25;
            this.bitmapButton6.Text = "Disabled Button";
            this.bitmapButton6.TextDropShadow = true;
            // 
            // bitmapButton5
            // 
            this.bitmapButton5.BorderColor = System.Drawing.Color.DarkBlue;
            this.bitmapButton5.FocusRectangleEnabled = true;
            this.bitmapButton5.Image = null;
            this.bitmapButton5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.bitmapButton5.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.bitmapButton5.ImageBorderEnabled = true;
            this.bitmapButton5.ImageDropShadow = true;
            this.bitmapButton5.ImageFocused = ((System.Drawing.Image)(resources.GetObject("bitmapButton5.ImageFocused")));
            this.bitmapButton5.ImageInactive = null;
            this.bitmapButton5.ImageMouseOver = ((System.Drawing.Image)(resources.GetObject("bitmapButton5.ImageMouseOver")));
            this.bitmapButton5.ImageNormal = ((System.Drawing.Image)(resources.GetObject("bitmapButton5.ImageNormal")));
            this.bitmapButton5.ImagePressed = ((System.Drawing.Image)(resources.GetObject("bitmapButton5.ImagePressed")));
            this.bitmapButton5.InnerBorderColor = System.Drawing.Color.LightGray;
            this.bitmapButton5.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.bitmapButton5.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.bitmapButton5.Location = new System.Drawing.Point(248, 24);
            this.bitmapButton5.Name = "bitmapButton5";
            this.bitmapButton5.OffsetPressedContent = true;
            this.bitmapButton5.Padding = 5;
            this.bitmapButton5.Size = new System.Drawing.Size(136, 32);
            this.bitmapButton5.StretchImage = false;
            this.bitmapButton5.TabIndex = 24;
            this.bitmapButton5.Text = "bitmapButton5";
            this.bitmapButton5.TextDropShadow = true;
            // 
            // bitmapButton4
            // 
            this.bitmapButton4.BorderColor = System.Drawing.Color.DarkBlue;
            this.bitmapButton4.FocusRectangleEnabled = true;
            this.bitmapButton4.Image = null;
            this.bitmapButton4.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.bitmapButton4.ImageBorderEnabled = true;
            this.bitmapButton4.ImageDropShadow = true;
            this.bitmapButton4.ImageFocused = null;
            this.bitmapButton4.ImageInactive = null;
            this.bitmapButton4.ImageMouseOver = null;
            this.bitmapButton4.ImageNormal = null;
            this.bitmapButton4.ImagePressed = null;
            this.bitmapButton4.InnerBorderColor = System.Drawing.Color.LightGray;
            this.bitmapButton4.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.bitmapButton4.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.bitmapButton4.Location = new System.Drawing.Point(152, 120);
            this.bitmapButton4.Name = "bitmapButton4";
            this.bitmapButton4.OffsetPressedContent = true;
            this.bitmapButton4.Padding = 5;
            this.bitmapButton4.StretchImage = false;
            this.bitmapButton4.TabIndex = 22;
            this.bitmapButton4.Text = "bitmapButton4";
            this.bitmapButton4.TextDropShadow = true;
            // 
            // bitmapButton3
            // 
            this.bitmapButton3.BorderColor = System.Drawing.Color.DarkBlue;
            this.bitmapButton3.FocusRectangleEnabled = true;
            this.bitmapButton3.Image = null;
            this.bitmapButton3.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.bitmapButton3.ImageBorderEnabled = true;
            this.bitmapButton3.ImageDropShadow = true;
            this.bitmapButton3.ImageFocused = null;
            this.bitmapButton3.ImageInactive = null;
            this.bitmapButton3.ImageMouseOver = null;
            this.bitmapButton3.ImageNormal = null;
            this.bitmapButton3.ImagePressed = null;
            this.bitmapButton3.InnerBorderColor = System.Drawing.Color.LightGray;
            this.bitmapButton3.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.bitmapButton3.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.bitmapButton3.Location = new System.Drawing.Point(152, 88);
            this.bitmapButton3.Name = "bitmapButton3";
            this.bitmapButton3.OffsetPressedContent = true;
            this.bitmapButton3.Padding = 5;
            this.bitmapButton3.StretchImage = false;
            this.bitmapButton3.TabIndex = 21;
            this.bitmapButton3.Text = "bitmapButton3";
            this.bitmapButton3.TextDropShadow = true;
            // 
            // bitmapButton2
            // 
            this.bitmapButton2.BorderColor = System.Drawing.Color.DarkBlue;
            this.bitmapButton2.FocusRectangleEnabled = true;
            this.bitmapButton2.Image = null;
            this.bitmapButton2.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.bitmapButton2.ImageBorderEnabled = true;
            this.bitmapButton2.ImageDropShadow = true;
            this.bitmapButton2.ImageFocused = null;
            this.bitmapButton2.ImageInactive = null;
            this.bitmapButton2.ImageMouseOver = null;
            this.bitmapButton2.ImageNormal = null;
            this.bitmapButton2.ImagePressed = null;
            this.bitmapButton2.InnerBorderColor = System.Drawing.Color.LightGray;
            this.bitmapButton2.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.bitmapButton2.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.bitmapButton2.Location = new System.Drawing.Point(152, 56);
            this.bitmapButton2.Name = "bitmapButton2";
            this.bitmapButton2.OffsetPressedContent = true;
            this.bitmapButton2.Padding = 5;
            this.bitmapButton2.StretchImage = false;
            this.bitmapButton2.TabIndex = 20;
            this.bitmapButton2.Text = "bitmapButton2";
            this.bitmapButton2.TextDropShadow = true;
            // 
            // bitmapButton1
            // 
            this.bitmapButton1.BorderColor = System.Drawing.Color.DarkBlue;
            this.bitmapButton1.FocusRectangleEnabled = true;
            this.bitmapButton1.Image = null;
            this.bitmapButton1.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.bitmapButton1.ImageBorderEnabled = true;
            this.bitmapButton1.ImageDropShadow = true;
            this.bitmapButton1.ImageFocused = null;
            this.bitmapButton1.ImageInactive = null;
            this.bitmapButton1.ImageMouseOver = null;
            this.bitmapButton1.ImageNormal = null;
            this.bitmapButton1.ImagePressed = null;
            this.bitmapButton1.InnerBorderColor = System.Drawing.Color.LightGray;
            this.bitmapButton1.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.bitmapButton1.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.bitmapButton1.Location = new System.Drawing.Point(152, 24);
            this.bitmapButton1.Name = "bitmapButton1";
            this.bitmapButton1.OffsetPressedContent = true;
            this.bitmapButton1.Padding = 5;
            this.bitmapButton1.StretchImage = false;
            this.bitmapButton1.TabIndex = 19;
            this.bitmapButton1.Text = "bitmapButton1";
            this.bitmapButton1.TextDropShadow = true;
            // 
            // btnFont
            // 
            this.btnFont.BorderColor = System.Drawing.Color.DarkBlue;
            this.btnFont.FocusRectangleEnabled = true;
            this.btnFont.Image = null;
            this.btnFont.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.btnFont.ImageBorderEnabled = true;
            this.btnFont.ImageDropShadow = true;
            this.btnFont.ImageFocused = null;
            this.btnFont.ImageInactive = null;
            this.btnFont.ImageMouseOver = null;
            this.btnFont.ImageNormal = null;
            this.btnFont.ImagePressed = null;
            this.btnFont.InnerBorderColor = System.Drawing.Color.LightGray;
            this.btnFont.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.btnFont.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.btnFont.Location = new System.Drawing.Point(8, 80);
            this.btnFont.Name = "btnFont";
            this.btnFont.OffsetPressedContent = true;
            this.btnFont.Padding = 5;
            this.btnFont.Size = new System.Drawing.Size(56, 23);
            this.btnFont.StretchImage = false;
            this.btnFont.TabIndex = 47;
            this.btnFont.Text = "Font...";
            this.btnFont.TextDropShadow = true;
            this.btnFont.Click += new System.EventHandler(this.btnFont_Click);
            // 
            // groupBox4
            // 
            this.groupBox4.Controls.Add(this.label6);
            this.groupBox4.Controls.Add(this.label3);
            this.groupBox4.Controls.Add(this.btn_InnerBorderColorMouseOver);
            this.groupBox4.Controls.Add(this.label7);
            this.groupBox4.Controls.Add(this.label5);
            this.groupBox4.Controls.Add(this.btn_InnerBorderColor);
            this.groupBox4.Controls.Add(this.btn_Background);
            this.groupBox4.Controls.Add(this.btn_InnerBorderColorFocus);
            this.groupBox4.Controls.Add(this.label);
            this.groupBox4.Controls.Add(this.label4);
            this.groupBox4.Controls.Add(this.btnBorderColor);
            this.groupBox4.Controls.Add(this.btnForeColor);
            this.groupBox4.Controls.Add(this.btnFont);
            this.groupBox4.Location = new System.Drawing.Point(16, 208);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new System.Drawing.Size(480, 112);
            this.groupBox4.TabIndex = 46;
            this.groupBox4.TabStop = false;
            // 
            // label6
            // 
            this.label6.Location = new System.Drawing.Point(8, 48);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(64, 16);
            this.label6.TabIndex = 49;
            this.label6.Text = "ForeColor";
            // 
            // label3
            // 
            this.label3.Location = new System.Drawing.Point(8, 16);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(64, 16);
            this.label3.TabIndex = 37;
            this.label3.Text = "BackColor";
            // 
            // btn_InnerBorderColorMouseOver
            // 
            this.btn_InnerBorderColorMouseOver.BorderColor = System.Drawing.Color.DarkBlue;
            this.btn_InnerBorderColorMouseOver.FocusRectangleEnabled = true;
            this.btn_InnerBorderColorMouseOver.Image = null;
            this.btn_InnerBorderColorMouseOver.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.btn_InnerBorderColorMouseOver.ImageBorderEnabled = true;
            this.btn_InnerBorderColorMouseOver.ImageDropShadow = true;
            this.btn_InnerBorderColorMouseOver.ImageFocused = null;
            this.btn_InnerBorderColorMouseOver.ImageInactive = null;
            this.btn_InnerBorderColorMouseOver.ImageMouseOver = null;
            this.btn_InnerBorderColorMouseOver.ImageNormal = null;
            this.btn_InnerBorderColorMouseOver.ImagePressed = null;
            this.btn_InnerBorderColorMouseOver.InnerBorderColor = System.Drawing.Color.LightGray;
            this.btn_InnerBorderColorMouseOver.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.btn_InnerBorderColorMouseOver.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.btn_InnerBorderColorMouseOver.Location = new System.Drawing.Point(432, 16);
            this.btn_InnerBorderColorMouseOver.Name = "btn_InnerBorderColorMouseOver";
            this.btn_InnerBorderColorMouseOver.OffsetPressedContent = true;
            this.btn_InnerBorderColorMouseOver.Padding = 5;
            this.btn_InnerBorderColorMouseOver.Size = new System.Drawing.Size(24, 16);
            this.btn_InnerBorderColorMouseOver.StretchImage = false;
            this.btn_InnerBorderColorMouseOver.TabIndex = 44;
            this.btn_InnerBorderColorMouseOver.TextDropShadow = true;
            this.btn_InnerBorderColorMouseOver.Click += new System.EventHandler(this.btn_InnerBorderColorMouseOver_Click);
            // 
            // label7
            // 
            this.label7.Location = new System.Drawing.Point(328, 16);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(96, 32);
            this.label7.TabIndex = 45;
            this.label7.Text = "Inner BorderColor Mouse Over";
            // 
            // label5
            // 
            this.label5.Location = new System.Drawing.Point(144, 48);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(120, 16);
            this.label5.TabIndex = 41;
            this.label5.Text = "Inner BorderColor";
            // 
            // btn_InnerBorderColor
            // 
            this.btn_InnerBorderColor.BorderColor = System.Drawing.Color.DarkBlue;
            this.btn_InnerBorderColor.FocusRectangleEnabled = true;
            this.btn_InnerBorderColor.Image = null;
            this.btn_InnerBorderColor.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.btn_InnerBorderColor.ImageBorderEnabled = true;
            this.btn_InnerBorderColor.ImageDropShadow = true;
            this.btn_InnerBorderColor.ImageFocused = null;
            this.btn_InnerBorderColor.ImageInactive = null;
            this.btn_InnerBorderColor.ImageMouseOver = null;
            this.btn_InnerBorderColor.ImageNormal = null;
            this.btn_InnerBorderColor.ImagePressed = null;
            this.btn_InnerBorderColor.InnerBorderColor = System.Drawing.Color.LightGray;
            this.btn_InnerBorderColor.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.btn_InnerBorderColor.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.btn_InnerBorderColor.Location = new System.Drawing.Point(280, 48);
            this.btn_InnerBorderColor.Name = "btn_InnerBorderColor";
            this.btn_InnerBorderColor.OffsetPressedContent = true;
            this.btn_InnerBorderColor.Padding = 5;
            this.btn_InnerBorderColor.Size = new System.Drawing.Size(24, 16);
            this.btn_InnerBorderColor.StretchImage = false;
            this.btn_InnerBorderColor.TabIndex = 40;
            this.btn_InnerBorderColor.TextDropShadow = true;
            this.btn_InnerBorderColor.Click += new System.EventHandler(this.btn_InnerBorderColor_Click);
            // 
            // btn_Background
            // 
            this.btn_Background.BorderColor = System.Drawing.Color.DarkBlue;
            this.btn_Background.FocusRectangleEnabled = true;
            this.btn_Background.Image = null;
            this.btn_Background.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.btn_Background.ImageBorderEnabled = true;
            this.btn_Background.ImageDropShadow = true;
            this.btn_Background.ImageFocused = null;
            this.btn_Background.ImageInactive = null;
            this.btn_Background.ImageMouseOver = null;
            this.btn_Background.ImageNormal = null;
            this.btn_Background.ImagePressed = null;
            this.btn_Background.InnerBorderColor = System.Drawing.Color.LightGray;
            this.btn_Background.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.btn_Background.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.btn_Background.Location = new System.Drawing.Point(88, 16);
            this.btn_Background.Name = "btn_Background";
            this.btn_Background.OffsetPressedContent = true;
            this.btn_Background.Padding = 5;
            this.btn_Background.Size = new System.Drawing.Size(24, 16);
            this.btn_Background.StretchImage = false;
            this.btn_Background.TabIndex = 36;
            this.btn_Background.TextDropShadow = true;
            this.btn_Background.Click += new System.EventHandler(this.btn_Background_Click);
            // 
            // btn_InnerBorderColorFocus
            // 
            this.btn_InnerBorderColorFocus.BorderColor = System.Drawing.Color.DarkBlue;
            this.btn_InnerBorderColorFocus.FocusRectangleEnabled = true;
            this.btn_InnerBorderColorFocus.Image = null;
            this.btn_InnerBorderColorFocus.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.btn_InnerBorderColorFocus.ImageBorderEnabled = true;
            this.btn_InnerBorderColorFocus.ImageDropShadow = true;
            this.btn_InnerBorderColorFocus.ImageFocused = null;
            this.btn_InnerBorderColorFocus.ImageInactive = null;
            this.btn_InnerBorderColorFocus.ImageMouseOver = null;
            this.btn_InnerBorderColorFocus.ImageNormal = null;
            this.btn_InnerBorderColorFocus.ImagePressed = null;
            this.btn_InnerBorderColorFocus.InnerBorderColor = System.Drawing.Color.LightGray;
            this.btn_InnerBorderColorFocus.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.btn_InnerBorderColorFocus.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.btn_InnerBorderColorFocus.Location = new System.Drawing.Point(432, 48);
            this.btn_InnerBorderColorFocus.Name = "btn_InnerBorderColorFocus";
            this.btn_InnerBorderColorFocus.OffsetPressedContent = true;
            this.btn_InnerBorderColorFocus.Padding = 5;
            this.btn_InnerBorderColorFocus.Size = new System.Drawing.Size(24, 16);
            this.btn_InnerBorderColorFocus.StretchImage = false;
            this.btn_InnerBorderColorFocus.TabIndex = 42;
            this.btn_InnerBorderColorFocus.TextDropShadow = true;
            this.btn_InnerBorderColorFocus.Click += new System.EventHandler(this.btn_InnerBorderColorFocus_Click);
            // 
            // label
            // 
            this.label.Location = new System.Drawing.Point(328, 48);
            this.label.Name = "label";
            this.label.Size = new System.Drawing.Size(96, 32);
            this.label.TabIndex = 43;
            this.label.Text = "Inner BorderColor Focus";
            // 
            // label4
            // 
            this.label4.Location = new System.Drawing.Point(144, 16);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(80, 16);
            this.label4.TabIndex = 39;
            this.label4.Text = "BorderColor";
            // 
            // btnBorderColor
            // 
            this.btnBorderColor.BorderColor = System.Drawing.Color.DarkBlue;
            this.btnBorderColor.FocusRectangleEnabled = true;
            this.btnBorderColor.Image = null;
            this.btnBorderColor.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.btnBorderColor.ImageBorderEnabled = true;
            this.btnBorderColor.ImageDropShadow = true;
            this.btnBorderColor.ImageFocused = null;
            this.btnBorderColor.ImageInactive = null;
            this.btnBorderColor.ImageMouseOver = null;
            this.btnBorderColor.ImageNormal = null;
            this.btnBorderColor.ImagePressed = null;
            this.btnBorderColor.InnerBorderColor = System.Drawing.Color.LightGray;
            this.btnBorderColor.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.btnBorderColor.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.btnBorderColor.Location = new System.Drawing.Point(280, 16);
            this.btnBorderColor.Name = "btnBorderColor";
            this.btnBorderColor.OffsetPressedContent = true;
            this.btnBorderColor.Padding = 5;
            this.btnBorderColor.Size = new System.Drawing.Size(24, 16);
            this.btnBorderColor.StretchImage = false;
            this.btnBorderColor.TabIndex = 38;
            this.btnBorderColor.TextDropShadow = true;
            this.btnBorderColor.Click += new System.EventHandler(this.btnBorderColor_Click);
            // 
            // btnForeColor
            // 
            this.btnForeColor.BorderColor = System.Drawing.Color.DarkBlue;
            this.btnForeColor.FocusRectangleEnabled = true;
            this.btnForeColor.Image = null;
            this.btnForeColor.ImageBorderColor = System.Drawing.Color.Chocolate;
            this.btnForeColor.ImageBorderEnabled = true;
            this.btnForeColor.ImageDropShadow = true;
            this.btnForeColor.ImageFocused = null;
            this.btnForeColor.ImageInactive = null;
            this.btnForeColor.ImageMouseOver = null;
            this.btnForeColor.ImageNormal = null;
            this.btnForeColor.ImagePressed = null;
            this.btnForeColor.InnerBorderColor = System.Drawing.Color.LightGray;
            this.btnForeColor.InnerBorderColor_Focus = System.Drawing.Color.LightBlue;
            this.btnForeColor.InnerBorderColor_MouseOver = System.Drawing.Color.Gold;
            this.btnForeColor.Location = new System.Drawing.Point(88, 48);
            this.btnForeColor.Name = "btnForeColor";
            this.btnForeColor.OffsetPressedContent = true;
            this.btnForeColor.Padding = 5;
            this.btnForeColor.Size = new System.Drawing.Size(24, 16);
            this.btnForeColor.StretchImage = false;
            this.btnForeColor.TabIndex = 48;
            this.btnForeColor.TextDropShadow = true;
            this.btnForeColor.Click += new System.EventHandler(this.btnForeColor_Click);
            // 
            // Form1
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(512, 462);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.Exit);
            this.Controls.Add(this.groupBox4);
            this.Name = "Form1";
            this.Text = "Form1";
            this.Load += new System.EventHandler(this.Form1_Load);
            this.groupBox2.ResumeLayout(false);
            this.groupBox1.ResumeLayout(false);
            this.groupBox3.ResumeLayout(false);
            this.groupBox4.ResumeLayout(false);
            this.ResumeLayout(false);

        }
        #endregion

        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [STAThread]
        static void Main() {
            // Blocks in the message loop until the form closes, so Exit_Click ends the program.
            Application.Run(new Form1());
        }

        private void bitmapButton1_Click(object sender, System.EventArgs e) {


        }

        private void Form1_Load(object sender, System.EventArgs e) {

        }

        private void bitmapButton1_Click_1(object sender, System.EventArgs e) {
        }

        private void bitmapButton1_Click_2(object sender, System.EventArgs e) {
        }

        private void bitmapButton3_Click(object sender, System.EventArgs e) {
        }

        /// <summary>
        /// Handles checkBox_ImageDropShadow.CheckedChanged. Each sample takes the checkbox state
        /// and is invalidated so it repaints with the new setting.
        /// </summary>
        private void checkBox_ImageDroppedShadow(object sender, System.EventArgs e) {
            foreach (BitmapButton ctrl in this.CtrlArray) {
                ctrl.ImageDropShadow = this.checkBox_ImageDropShadow.Checked;
                ctrl.Invalidate();
            }
        }

        #region Shadow
        /// <summary>
        /// Same loop as the image shadow handler, but for TextDropShadow.
        /// </summary>
        private void checkBox_TextDropShadow_CheckedChanged(object sender, System.EventArgs e) {
            foreach (BitmapButton ctrl in this.CtrlArray) {
                ctrl.TextDropShadow = this.checkBox_TextDropShadow.Checked;
                ctrl.Invalidate();
            }
        }
        #endregion

        private void groupBox2_Enter(object sender, System.EventArgs e) {

        }

        #region Allignment
        /// <summary>
        /// Only btnAlignment changes. The selected item is unboxed back to the ContentAlignment
        /// that the constructor added.
        /// </summary>
        private void comboBox_ImageContentAlignment_SelectedIndexChanged(object sender, System.EventArgs e) {
            ContentAlignment align = (ContentAlignment)comboBox_ImageContentAlignment.SelectedItem;
            this.btnAlignment.ImageAlign = align;
        }

        /// <summary>
        /// Text counterpart of the image alignment handler, also applied only to btnAlignment.
        /// </summary>
        private void comboBox_TextContentAlignment_SelectedIndexChanged(object sender, System.EventArgs e) {
            ContentAlignment align = (ContentAlignment)comboBox_TextContentAlignment.SelectedItem;
            this.btnAlignment.TextAlign = align;
        }
        #endregion

        #region Image
        /// <summary>
        /// Turns the image border on or off for every sample. The buttons without images also
        /// receive the flag.
        /// </summary>
        private void checkBox_ImageBorder_CheckedChanged(object sender, System.EventArgs e) {
            foreach (BitmapButton ctrl in this.CtrlArray) {
                ctrl.ImageBorderEnabled = this.checkBox_ImageBorder.Checked;
                ctrl.Invalidate();
            }
        }
        #endregion

        #region misc
        /// <summary>
        /// Sets whether each sample's content is offset while it is pressed.
        /// </summary>
        private void checkBox_OffsetPressedContent_CheckedChanged(object sender, System.EventArgs e) {
            foreach (BitmapButton ctrl in this.CtrlArray) {
                ctrl.OffsetPressedContent = this.checkBox_OffsetPressedContent.Checked;
                ctrl.Invalidate();
            }
        }
        #endregion

        #region Colors
        /// <summary>
        /// The picker opens on the swatch's current colour. The loop runs whatever the dialog
        /// returns, so on Cancel the swatch keeps its old colour and that colour is still written
        /// to every sample. The four colour handlers below follow the same pattern.
        /// </summary>
        private void btn_Background_Click(object sender, System.EventArgs e) {
            this.colorDialog1 = new ColorDialog();
            this.colorDialog1.Color = this.btn_Background.BackColor;
            if (this.colorDialog1.ShowDialog() == DialogResult.OK) {
                this.btn_Background.BackColor = this.colorDialog1.Color;
            }
            foreach (BitmapButton ctrl in this.CtrlArray) {
                ctrl.BackColor = this.btn_Background.BackColor;
                ctrl.Invalidate();
            }
        }

        /// <summary>
        /// Outer border colour, held in btnBorderColor's BackColor.
        /// </summary>
        private void btnBorderColor_Click(object sender, System.EventArgs e) {
            this.colorDialog1 = new ColorDialog();
            this.colorDialog1.Color = this.btnBorderColor.BackColor;
            if (this.colorDialog1.ShowDialog() == DialogResult.OK) {
                this.btnBorderColor.BackColor = this.colorDialog1.Color;
            }
            foreach (BitmapButton ctrl in this.CtrlArray) {
                ctrl.BorderColor = this.btnBorderColor.BackColor;
                ctrl.Invalidate();
            }
        }

        /// <summary>
        /// Inner border colour for the normal state.
        /// </summary>
        private void btn_InnerBorderColor_Click(object sender, System.EventArgs e) {
            this.colorDialog1 = new ColorDialog();
            this.colorDialog1.Color = this.btn_InnerBorderColor.BackColor;
            if (this.colorDialog1.ShowDialog() == DialogResult.OK) {
                this.btn_InnerBorderColor.BackColor = this.colorDialog1.Color;
            }
            foreach (BitmapButton ctrl in this.CtrlArray) {
                ctrl.InnerBorderColor = this.btn_InnerBorderColor.BackColor;
                ctrl.Invalidate();
            }
        }

        /// <summary>
        /// Inner border colour used while a sample has focus.
        /// </summary>
        private void btn_InnerBorderColorFocus_Click(object sender, System.EventArgs e) {
            this.colorDialog1 = new ColorDialog();
            this.colorDialog1.Color = this.btn_InnerBorderColorFocus.BackColor;
            if (this.colorDialog1.ShowDialog() == DialogResult.OK) {
                this.btn_InnerBorderColorFocus.BackColor = this.colorDialog1.Color;
            }
            foreach (BitmapButton ctrl in this.CtrlArray) {
                ctrl.InnerBorderColor_Focus = this.btn_InnerBorderColorFocus.BackColor;
                ctrl.Invalidate();
            }
        }

        /// <summary>
        /// Inner border colour used while the mouse is over a sample.
        /// </summary>
        private void btn_InnerBorderColorMouseOver_Click(object sender, System.EventArgs e) {
            this.colorDialog1 = new ColorDialog();
            this.colorDialog1.Color = this.btn_InnerBorderColorMouseOver.BackColor;
            if (this.colorDialog1.ShowDialog() == DialogResult.OK) {
                this.btn_InnerBorderColorMouseOver.BackColor = this.colorDialog1.Color;
            }
            foreach (BitmapButton ctrl in this.CtrlArray) {
                ctrl.InnerBorderColor_MouseOver = this.btn_InnerBorderColorMouseOver.BackColor;
                ctrl.Invalidate();
            }
        }
        /// <summary>
        /// Unlike the colour handlers, the font is applied only when the user confirms with OK. The
        /// dialog starts from bitmapButton1's font, and no swatch stores the choice.
        /// </summary>
        private void btnFont_Click(object sender, System.EventArgs e) {
            this.fontDialog1 = new FontDialog();
            this.fontDialog1.Font = this.bitmapButton1.Font;
            if (this.fontDialog1.ShowDialog() == DialogResult.OK) {
                foreach (BitmapButton ctrl in this.CtrlArray) {
                    ctrl.Font = this.fontDialog1.Font;
                    ctrl.Invalidate();
                }
            }
        }
        #endregion

        /// <summary>
        /// The chosen text colour is kept in the swatch's BackColor, not its ForeColor, and then
        /// written to each sample's ForeColor.
        /// </summary>
        private void btnForeColor_Click(object sender, System.EventArgs e) {
            this.colorDialog1 = new ColorDialog();
            this.colorDialog1.Color = this.btnForeColor.BackColor;
            if (this.colorDialog1.ShowDialog() == DialogResult.OK) {
                this.btnForeColor.BackColor = this.colorDialog1.Color;
            }
            foreach (BitmapButton ctrl in this.CtrlArray) {
                ctrl.ForeColor = this.btnForeColor.BackColor;
                ctrl.Invalidate();
            }
        }

        /// <summary>
        /// Closing the main form ends Application.Run in Main.
        /// </summary>
        private void Exit_Click(object sender, System.EventArgs e) { this.Close(); }



    }
}

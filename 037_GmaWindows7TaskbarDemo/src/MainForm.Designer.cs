namespace Gma.Windows7.TaskbarDemo
{
    using System.Windows.Forms;
    partial class MainForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.groupBoxProgressIndication = new System.Windows.Forms.GroupBox();
            this.comboBoxState = new System.Windows.Forms.ComboBox();
            this.trackBarProgress = new System.Windows.Forms.TrackBar();
            this.timerAnimation = new System.Windows.Forms.Timer(this.components);
            this.groupBoxOverlayIcons = new System.Windows.Forms.GroupBox();
            this.listViewIcons = new System.Windows.Forms.ListView();
            this.buttonOpenNewWindow = new System.Windows.Forms.Button();
            System.Windows.Forms.Label label1 = new System.Windows.Forms.Label();
            this.groupBoxProgressIndication.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarProgress)).BeginInit();
            this.groupBoxOverlayIcons.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBoxProgressIndication
            // 
            this.groupBoxProgressIndication.Controls.Add(label1);
            this.groupBoxProgressIndication.Controls.Add(this.comboBoxState);
            this.groupBoxProgressIndication.Controls.Add(this.trackBarProgress);
            this.groupBoxProgressIndication.Location = new System.Drawing.Point(12, 39);
            this.groupBoxProgressIndication.Name = "groupBoxProgressIndication";
            this.groupBoxProgressIndication.Size = new System.Drawing.Size(326, 147);
            this.groupBoxProgressIndication.TabIndex = 0;
            this.groupBoxProgressIndication.TabStop = false;
            this.groupBoxProgressIndication.Text = "Progress Indication";
            // 
            // comboBoxState
            // 
            this.comboBoxState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxState.FormattingEnabled = true;
            this.comboBoxState.ImeMode = System.Windows.Forms.ImeMode.On;
            this.comboBoxState.Location = new System.Drawing.Point(61, 26);
            this.comboBoxState.Name = "comboBoxState";
            this.comboBoxState.Size = new System.Drawing.Size(155, 21);
            this.comboBoxState.TabIndex = 3;
            this.comboBoxState.SelectedIndexChanged += new System.EventHandler(this.comboBoxState_SelectedIndexChanged);
            // 
            // trackBarProgress
            // 
            this.trackBarProgress.Location = new System.Drawing.Point(6, 69);
            this.trackBarProgress.Maximum = 30;
            this.trackBarProgress.Name = "trackBarProgress";
            this.trackBarProgress.Size = new System.Drawing.Size(312, 45);
            this.trackBarProgress.TabIndex = 2;
            this.trackBarProgress.TickStyle = System.Windows.Forms.TickStyle.Both;
            this.trackBarProgress.Scroll += new System.EventHandler(this.trackBarProgress_Scroll);
            // 
            // groupBoxOverlayIcons
            // 
            this.groupBoxOverlayIcons.Controls.Add(this.listViewIcons);
            this.groupBoxOverlayIcons.Location = new System.Drawing.Point(344, 39);
            this.groupBoxOverlayIcons.Name = "groupBoxOverlayIcons";
            this.groupBoxOverlayIcons.Size = new System.Drawing.Size(148, 147);
            this.groupBoxOverlayIcons.TabIndex = 1;
            this.groupBoxOverlayIcons.TabStop = false;
            this.groupBoxOverlayIcons.Text = "Overlay Icons";
            // 
            // listViewIcons
            // 
            this.listViewIcons.Activation = System.Windows.Forms.ItemActivation.OneClick;
            this.listViewIcons.Location = new System.Drawing.Point(6, 19);
            this.listViewIcons.MultiSelect = false;
            this.listViewIcons.Name = "listViewIcons";
            this.listViewIcons.Size = new System.Drawing.Size(121, 122);
            this.listViewIcons.TabIndex = 0;
            this.listViewIcons.UseCompatibleStateImageBehavior = false;
            this.listViewIcons.View = System.Windows.Forms.View.List;
            this.listViewIcons.SelectedIndexChanged += new System.EventHandler(this.listViewIcons_SelectedIndexChanged);
            // 
            // buttonOpenNewWindow
            // 
            this.buttonOpenNewWindow.Location = new System.Drawing.Point(12, 10);
            this.buttonOpenNewWindow.Name = "buttonOpenNewWindow";
            this.buttonOpenNewWindow.Size = new System.Drawing.Size(113, 23);
            this.buttonOpenNewWindow.TabIndex = 3;
            this.buttonOpenNewWindow.Text = "Open new window";
            this.buttonOpenNewWindow.UseVisualStyleBackColor = true;
            this.buttonOpenNewWindow.Click += new System.EventHandler(this.buttonOpenNewWindow_Click);
            // 
            // label1
            // 
            label1.AutoSize = true;
            label1.Location = new System.Drawing.Point(20, 29);
            label1.Name = "label1";
            label1.Size = new System.Drawing.Size(35, 13);
            label1.TabIndex = 4;
            label1.Text = "State:";
            // 
            // MainForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(504, 198);
            this.Controls.Add(this.buttonOpenNewWindow);
            this.Controls.Add(this.groupBoxOverlayIcons);
            this.Controls.Add(this.groupBoxProgressIndication);
            this.Name = "MainForm";
            this.Text = "Windows 7 Taskbar Demo";
            this.Load += new System.EventHandler(this.MainForm_Load);
            this.groupBoxProgressIndication.ResumeLayout(false);
            this.groupBoxProgressIndication.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarProgress)).EndInit();
            this.groupBoxOverlayIcons.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.GroupBox groupBoxProgressIndication;
        private System.Windows.Forms.Timer timerAnimation;
        private System.Windows.Forms.ComboBox comboBoxState;
        private System.Windows.Forms.TrackBar trackBarProgress;
        private System.Windows.Forms.GroupBox groupBoxOverlayIcons;
        private System.Windows.Forms.ListView listViewIcons;
        private Button buttonOpenNewWindow;
    }
}

namespace Braretia
{
    partial class frmClient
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
            this.pnlTitle = new System.Windows.Forms.Panel();
            this.picLogo = new System.Windows.Forms.PictureBox();
            this.pnlNaming = new System.Windows.Forms.Panel();
            this.lblName = new System.Windows.Forms.Label();
            this.txtName = new System.Windows.Forms.TextBox();
            this.btnOK = new System.Windows.Forms.Button();
            this.pnlGame = new System.Windows.Forms.Panel();
            this.mazePanel = new Braretia.MazePanel();
            this.lblStats = new System.Windows.Forms.Label();
            this.txtProgram = new System.Windows.Forms.RichTextBox();
            this.btnRun = new System.Windows.Forms.Button();
            this.btnSwitch = new System.Windows.Forms.Button();
            this.runTimer = new System.Windows.Forms.Timer(this.components);
            this.pnlTitle.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.picLogo)).BeginInit();
            this.pnlNaming.SuspendLayout();
            this.pnlGame.SuspendLayout();
            this.SuspendLayout();
            //
            // pnlTitle
            //
            this.pnlTitle.Controls.Add(this.picLogo);
            this.pnlTitle.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlTitle.Name = "pnlTitle";
            //
            // picLogo
            //
            this.picLogo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.picLogo.Name = "picLogo";
            this.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            //
            // pnlNaming
            //
            this.pnlNaming.Controls.Add(this.lblName);
            this.pnlNaming.Controls.Add(this.txtName);
            this.pnlNaming.Controls.Add(this.btnOK);
            this.pnlNaming.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlNaming.Name = "pnlNaming";
            this.pnlNaming.Visible = false;
            //
            // lblName
            //
            this.lblName.AutoSize = true;
            this.lblName.Font = new System.Drawing.Font("Calibri", 24F);
            this.lblName.Location = new System.Drawing.Point(300, 300);
            this.lblName.Name = "lblName";
            this.lblName.Text = "Your name:";
            //
            // txtName
            //
            this.txtName.Font = new System.Drawing.Font("Calibri", 24F);
            this.txtName.Location = new System.Drawing.Point(300, 350);
            this.txtName.MaxLength = 20;
            this.txtName.Name = "txtName";
            this.txtName.Size = new System.Drawing.Size(300, 47);
            this.txtName.TabIndex = 0;
            //
            // btnOK
            //
            this.btnOK.Font = new System.Drawing.Font("Calibri", 18F);
            this.btnOK.Location = new System.Drawing.Point(610, 350);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(90, 47);
            this.btnOK.TabIndex = 1;
            this.btnOK.Text = "OK";
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            //
            // pnlGame
            //
            this.pnlGame.Controls.Add(this.mazePanel);
            this.pnlGame.Controls.Add(this.lblStats);
            this.pnlGame.Controls.Add(this.txtProgram);
            this.pnlGame.Controls.Add(this.btnRun);
            this.pnlGame.Controls.Add(this.btnSwitch);
            this.pnlGame.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlGame.Name = "pnlGame";
            this.pnlGame.Visible = false;
            //
            // mazePanel
            //
            this.mazePanel.Location = new System.Drawing.Point(10, 10);
            this.mazePanel.Name = "mazePanel";
            this.mazePanel.Size = new System.Drawing.Size(780, 780);
            this.mazePanel.TabIndex = 0;
            //
            // lblStats
            //
            this.lblStats.Font = new System.Drawing.Font("Calibri", 18F);
            this.lblStats.Location = new System.Drawing.Point(810, 10);
            this.lblStats.Name = "lblStats";
            this.lblStats.Size = new System.Drawing.Size(180, 80);
            //
            // txtProgram
            //
            this.txtProgram.Font = new System.Drawing.Font("Consolas", 14F);
            this.txtProgram.HideSelection = false;
            this.txtProgram.Location = new System.Drawing.Point(810, 10);
            this.txtProgram.Name = "txtProgram";
            this.txtProgram.Size = new System.Drawing.Size(180, 640);
            this.txtProgram.TabIndex = 1;
            this.txtProgram.Text = "";
            this.txtProgram.Visible = false;
            //
            // btnRun
            //
            this.btnRun.Font = new System.Drawing.Font("Calibri", 18F);
            this.btnRun.Location = new System.Drawing.Point(810, 660);
            this.btnRun.Name = "btnRun";
            this.btnRun.Size = new System.Drawing.Size(180, 50);
            this.btnRun.TabIndex = 2;
            this.btnRun.Text = "Run";
            this.btnRun.Visible = false;
            this.btnRun.Click += new System.EventHandler(this.btnRun_Click);
            //
            // btnSwitch
            //
            this.btnSwitch.Font = new System.Drawing.Font("Calibri", 18F);
            this.btnSwitch.Location = new System.Drawing.Point(810, 730);
            this.btnSwitch.Name = "btnSwitch";
            this.btnSwitch.Size = new System.Drawing.Size(180, 50);
            this.btnSwitch.TabIndex = 3;
            this.btnSwitch.Text = "Switch";
            this.btnSwitch.Visible = false;
            this.btnSwitch.Click += new System.EventHandler(this.btnSwitch_Click);
            //
            // runTimer
            //
            this.runTimer.Interval = 300;
            this.runTimer.Tick += new System.EventHandler(this.runTimer_Tick);
            //
            // frmClient
            //
            this.AcceptButton = this.btnOK;
            this.ClientSize = new System.Drawing.Size(1000, 800);
            this.Controls.Add(this.pnlGame);
            this.Controls.Add(this.pnlNaming);
            this.Controls.Add(this.pnlTitle);
            this.Name = "frmClient";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Braretia";
            this.Load += new System.EventHandler(this.frmClient_Load);
            this.pnlTitle.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.picLogo)).EndInit();
            this.pnlNaming.ResumeLayout(false);
            this.pnlNaming.PerformLayout();
            this.pnlGame.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion

        internal System.Windows.Forms.Panel pnlTitle;
        internal System.Windows.Forms.PictureBox picLogo;
        internal System.Windows.Forms.Panel pnlNaming;
        internal System.Windows.Forms.Label lblName;
        internal System.Windows.Forms.TextBox txtName;
        internal System.Windows.Forms.Button btnOK;
        internal System.Windows.Forms.Panel pnlGame;
        internal MazePanel mazePanel;
        internal System.Windows.Forms.Label lblStats;
        internal System.Windows.Forms.RichTextBox txtProgram;
        internal System.Windows.Forms.Button btnRun;
        internal System.Windows.Forms.Button btnSwitch;
        internal System.Windows.Forms.Timer runTimer;
    }
}

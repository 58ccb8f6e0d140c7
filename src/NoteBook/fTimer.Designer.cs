namespace Notebook
{
    partial class fTimer
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(fTimer));
            System.Windows.Forms.ListViewItem listViewItem1 = new System.Windows.Forms.ListViewItem("dfdfgdfgdfgdf");
            this.lvTimer = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.bStart = new System.Windows.Forms.Button();
            this.bReset = new System.Windows.Forms.Button();
            this.timer1 = new System.Windows.Forms.Timer(this.components);
            this.SuspendLayout();
            // 
            // lvTimer
            // 
            this.lvTimer.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.lvTimer.AutoArrange = false;
            this.lvTimer.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("lvTimer.BackgroundImage")));
            this.lvTimer.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1});
            this.lvTimer.Enabled = false;
            this.lvTimer.Font = new System.Drawing.Font("Microsoft Sans Serif", 20F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.lvTimer.FullRowSelect = true;
            this.lvTimer.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.lvTimer.HideSelection = false;
            this.lvTimer.Items.AddRange(new System.Windows.Forms.ListViewItem[] {
            listViewItem1});
            this.lvTimer.Location = new System.Drawing.Point(12, 12);
            this.lvTimer.MultiSelect = false;
            this.lvTimer.Name = "lvTimer";
            this.lvTimer.ShowGroups = false;
            this.lvTimer.Size = new System.Drawing.Size(210, 354);
            this.lvTimer.TabIndex = 0;
            this.lvTimer.TabStop = false;
            this.lvTimer.UseCompatibleStateImageBehavior = false;
            this.lvTimer.View = System.Windows.Forms.View.Details;
            // 
            // columnHeader1
            // 
            this.columnHeader1.Text = "00:00:00.00";
            this.columnHeader1.Width = 380;
            // 
            // bStart
            // 
            this.bStart.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.bStart.Font = new System.Drawing.Font("Microsoft Sans Serif", 14F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.bStart.ForeColor = System.Drawing.Color.Red;
            this.bStart.Location = new System.Drawing.Point(12, 411);
            this.bStart.Name = "bStart";
            this.bStart.Size = new System.Drawing.Size(210, 34);
            this.bStart.TabIndex = 1;
            this.bStart.Text = "Старт";
            this.bStart.UseVisualStyleBackColor = true;
            this.bStart.Click += new System.EventHandler(this.bStart_Click);
            this.bStart.KeyUp += new System.Windows.Forms.KeyEventHandler(this.fTimer_KeyUp);
            // 
            // bReset
            // 
            this.bReset.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.bReset.Font = new System.Drawing.Font("Microsoft Sans Serif", 14F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.bReset.ForeColor = System.Drawing.Color.MediumBlue;
            this.bReset.Location = new System.Drawing.Point(12, 372);
            this.bReset.Name = "bReset";
            this.bReset.Size = new System.Drawing.Size(210, 33);
            this.bReset.TabIndex = 0;
            this.bReset.Text = "Сброс";
            this.bReset.UseVisualStyleBackColor = true;
            this.bReset.Click += new System.EventHandler(this.bReset_Click);
            this.bReset.KeyUp += new System.Windows.Forms.KeyEventHandler(this.fTimer_KeyUp);
            // 
            // timer1
            // 
            this.timer1.Enabled = true;
            this.timer1.Interval = 10;
            this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
            // 
            // fTimer
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(234, 457);
            this.Controls.Add(this.bReset);
            this.Controls.Add(this.bStart);
            this.Controls.Add(this.lvTimer);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.Name = "fTimer";
            this.Text = "Секундомер";
            this.KeyUp += new System.Windows.Forms.KeyEventHandler(this.fTimer_KeyUp);
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.ListView lvTimer;
        private System.Windows.Forms.Button bStart;
        private System.Windows.Forms.Button bReset;
        private System.Windows.Forms.Timer timer1;
        private System.Windows.Forms.ColumnHeader columnHeader1;
    }
}

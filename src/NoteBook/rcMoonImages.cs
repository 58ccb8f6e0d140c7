/*
 * A Windows Forms window pairs a month calendar with moon-phase output. When the selected date
 * changes, a new cMoon gets that date, and its Image64, PhaseName and AG values fill the picture
 * box and the two labels. InitializeComponent loads three public image lists from the form's
 * resources.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Notebook {
  /// <summary>
  /// Summary description for rcMoonImages.
  /// </summary>
  public class rcMoonImages : System.Windows.Forms.Form {
    /// <summary>
    /// Required designer variable.
    /// </summary>
    private System.ComponentModel.IContainer components;
    /// <summary>
    /// Public fields, so code outside the form can read these lists; each has 23 images keyed
    /// "01.gif" to "23.gif".
    /// </summary>
    public System.Windows.Forms.ImageList ilMoon16;
    private System.Windows.Forms.MonthCalendar monthCalendar1;
    private System.Windows.Forms.PictureBox pictureBox1;
    private System.Windows.Forms.Label label1;
    public System.Windows.Forms.ImageList ilMoon32;
    public System.Windows.Forms.ImageList ilMoon64;
    private System.Windows.Forms.Label label2;

    /// <summary>
    /// Clean up any resources being used.
    /// </summary>
    protected override void Dispose(bool disposing) {
      // Only an explicit dispose releases the container, which owns the three image lists.
      if(disposing && components != null) {
        components.Dispose();
      }
      base.Dispose(disposing);
    }

    #region Windows Form Designer generated code
    /// <summary>
    /// Required method for Designer support - do not modify
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent() {
      this.components = new System.ComponentModel.Container();
      System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(rcMoonImages));
      this.ilMoon16 = new System.Windows.Forms.ImageList(this.components);
      this.monthCalendar1 = new System.Windows.Forms.MonthCalendar();
      this.pictureBox1 = new System.Windows.Forms.PictureBox();
      this.label1 = new System.Windows.Forms.Label();
      this.ilMoon32 = new System.Windows.Forms.ImageList(this.components);
      this.ilMoon64 = new System.Windows.Forms.ImageList(this.components);
      this.label2 = new System.Windows.Forms.Label();
      ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
      this.SuspendLayout();
      // 
      // ilMoon16
      // 
      this.ilMoon16.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ilMoon16.ImageStream")));
      this.ilMoon16.TransparentColor = System.Drawing.Color.Transparent;
      this.ilMoon16.Images.SetKeyName(0, "01.gif");
      this.ilMoon16.Images.SetKeyName(1, "02.gif");
      this.ilMoon16.Images.SetKeyName(2, "03.gif");
      this.ilMoon16.Images.SetKeyName(3, "04.gif");
      this.ilMoon16.Images.SetKeyName(4, "05.gif");
      this.ilMoon16.Images.SetKeyName(5, "06.gif");
      this.ilMoon16.Images.SetKeyName(6, "07.gif");
      this.ilMoon16.Images.SetKeyName(7, "08.gif");
      this.ilMoon16.Images.SetKeyName(8, "09.gif");
      this.ilMoon16.Images.SetKeyName(9, "10.gif");
      this.ilMoon16.Images.SetKeyName(10, "11.gif");
      this.ilMoon16.Images.SetKeyName(11, "12.gif");
      this.ilMoon16.Images.SetKeyName(12, "13.gif");
      this.ilMoon16.Images.SetKeyName(13, "14.gif");
      this.ilMoon16.Images.SetKeyName(14, "15.gif");
      this.ilMoon16.Images.SetKeyName(15, "16.gif");
      this.ilMoon16.Images.SetKeyName(16, "17.gif");
      this.ilMoon16.Images.SetKeyName(17, "18.gif");
      this.ilMoon16.Images.SetKeyName(18, "19.gif");
      this.ilMoon16.Images.SetKeyName(19, "20.gif");
      this.ilMoon16.Images.SetKeyName(20, "21.gif");
      this.ilMoon16.Images.SetKeyName(21, "22.gif");
      this.ilMoon16.Images.SetKeyName(22, "23.gif");
      // 
      // monthCalendar1
      // 
      this.monthCalendar1.Location = new System.Drawing.Point(18, 18);
      this.monthCalendar1.Name = "monthCalendar1";
      this.monthCalendar1.TabIndex = 0;
      this.monthCalendar1.DateChanged += new System.Windows.Forms.DateRangeEventHandler(this.monthCalendar1_DateChanged);
      // 
      // pictureBox1
      // 
      this.pictureBox1.Location = new System.Drawing.Point(187, 18);
      this.pictureBox1.Name = "pictureBox1";
      this.pictureBox1.Size = new System.Drawing.Size(164, 155);
      this.pictureBox1.TabIndex = 1;
      this.pictureBox1.TabStop = false;
      // 
      // label1
      // 
      this.label1.AutoSize = true;
      this.label1.Location = new System.Drawing.Point(142, 196);
      this.label1.Name = "label1";
      this.label1.Size = new System.Drawing.Size(35, 13);
      this.label1.TabIndex = 2;
      this.label1.Text = "label1";
      // 
      // ilMoon32
      // 
      this.ilMoon32.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ilMoon32.ImageStream")));
      this.ilMoon32.TransparentColor = System.Drawing.Color.Transparent;
      this.ilMoon32.Images.SetKeyName(0, "01.gif");
      this.ilMoon32.Images.SetKeyName(1, "02.gif");
      this.ilMoon32.Images.SetKeyName(2, "03.gif");
      this.ilMoon32.Images.SetKeyName(3, "04.gif");
      this.ilMoon32.Images.SetKeyName(4, "05.gif");
      this.ilMoon32.Images.SetKeyName(5, "06.gif");
      this.ilMoon32.Images.SetKeyName(6, "07.gif");
      this.ilMoon32.Images.SetKeyName(7, "08.gif");
      this.ilMoon32.Images.SetKeyName(8, "09.gif");
      this.ilMoon32.Images.SetKeyName(9, "10.gif");
      this.ilMoon32.Images.SetKeyName(10, "11.gif");
      this.ilMoon32.Images.SetKeyName(11, "12.gif");
      this.ilMoon32.Images.SetKeyName(12, "13.gif");
      this.ilMoon32.Images.SetKeyName(13, "14.gif");
      this.ilMoon32.Images.SetKeyName(14, "15.gif");
      this.ilMoon32.Images.SetKeyName(15, "16.gif");
      this.ilMoon32.Images.SetKeyName(16, "17.gif");
      this.ilMoon32.Images.SetKeyName(17, "18.gif");
      this.ilMoon32.Images.SetKeyName(18, "19.gif");
      this.ilMoon32.Images.SetKeyName(19, "20.gif");
      this.ilMoon32.Images.SetKeyName(20, "21.gif");
      this.ilMoon32.Images.SetKeyName(21, "22.gif");
      this.ilMoon32.Images.SetKeyName(22, "23.gif");
      // 
      // ilMoon64
      // 
      this.ilMoon64.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ilMoon64.ImageStream")));
      this.ilMoon64.TransparentColor = System.Drawing.Color.Transparent;
      this.ilMoon64.Images.SetKeyName(0, "01.gif");
      this.ilMoon64.Images.SetKeyName(1, "02.gif");
      this.ilMoon64.Images.SetKeyName(2, "03.gif");
      this.ilMoon64.Images.SetKeyName(3, "04.gif");
      this.ilMoon64.Images.SetKeyName(4, "05.gif");
      this.ilMoon64.Images.SetKeyName(5, "06.gif");
      this.ilMoon64.Images.SetKeyName(6, "07.gif");
      this.ilMoon64.Images.SetKeyName(7, "08.gif");
      this.ilMoon64.Images.SetKeyName(8, "09.gif");
      this.ilMoon64.Images.SetKeyName(9, "10.gif");
      this.ilMoon64.Images.SetKeyName(10, "11.gif");
      this.ilMoon64.Images.SetKeyName(11, "12.gif");
      this.ilMoon64.Images.SetKeyName(12, "13.gif");
      this.ilMoon64.Images.SetKeyName(13, "14.gif");
      this.ilMoon64.Images.SetKeyName(14, "15.gif");
      this.ilMoon64.Images.SetKeyName(15, "16.gif");
      this.ilMoon64.Images.SetKeyName(16, "17.gif");
      this.ilMoon64.Images.SetKeyName(17, "18.gif");
      this.ilMoon64.Images.SetKeyName(18, "19.gif");
      this.ilMoon64.Images.SetKeyName(19, "20.gif");
      this.ilMoon64.Images.SetKeyName(20, "21.gif");
      this.ilMoon64.Images.SetKeyName(21, "22.gif");
      this.ilMoon64.Images.SetKeyName(22, "23.gif");
      // 
      // label2
      // 
      this.label2.AutoSize = true;
      this.label2.Location = new System.Drawing.Point(142, 231);
      this.label2.Name = "label2";
      this.label2.Size = new System.Drawing.Size(35, 13);
      this.label2.TabIndex = 3;
      this.label2.Text = "label2";
      // 
      // rcMoonImages
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.ClientSize = new System.Drawing.Size(584, 300);
      this.Controls.Add(this.label2);
      this.Controls.Add(this.label1);
      this.Controls.Add(this.pictureBox1);
      this.Controls.Add(this.monthCalendar1);
      this.Name = "rcMoonImages";
      this.Text = "rcMoonImages";
      ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
      this.ResumeLayout(false);
      this.PerformLayout();

    }
    #endregion


    public rcMoonImages() {
      //
      // Required for Windows Form Designer support
      //
      InitializeComponent();
    }

    /// <summary>
    /// Until the user picks a date, the picture box stays empty and the labels show their
    /// placeholder text.
    /// </summary>
    private void monthCalendar1_DateChanged(object sender, System.Windows.Forms.DateRangeEventArgs e) {
      cMoon m = new cMoon();
      // A selected range uses only its first day.
      m.Date = monthCalendar1.SelectionStart;
      pictureBox1.Image = m.Image64;
      label1.Text = m.PhaseName;
      label2.Text = m.AG.ToString();
    }
  }
}

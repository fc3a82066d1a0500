/*
 * Shows PDF export settings and keeps them in one GaldaVan.PdfOptions object, which Options hands
 * out. The constructor puts defaults in the controls and copies them into that object. After that,
 * fillData moves values one way or the other. With true it reads the controls into the object, on
 * OK. With false it writes the object back to the controls, on Cancel and each time the form
 * becomes visible. The JPG quality box is held between 1 and 100 whenever its text parses as a
 * number, and a user's click on the JPG compression box enables or disables it.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace CSReport
{
    /// <summary>
    /// Settings dialog for PDF export. A user's close only hides it, so one instance and its
    /// _pdfOptions carry over from one showing to the next.
    /// </summary>
    public class PdfOptionDlg : Form
    {
        private System.ComponentModel.IContainer components = null;
        private TextBox _edtTitlete;
        private Label label1;
        private Label label2;
        private Label label3;
        private Label label4;
        private Label label5;
        private TextBox _edtSubject;
        private TextBox _edtAuther;
        private TextBox _edtKeywords;
        private ComboBox _cmbVersion;
        private GroupBox groupBox1;
        private CheckBox _chkCompressPDF;
        private CheckBox _chkCompressJPG;
        private GroupBox groupBox3;
        private ComboBox _cmbPagemode;
        private Label label8;
        private Label label7;
        private Label label6;
        private GroupBox groupBox4;
        private CheckBox _chkWindowsUI;
        private CheckBox _chkMenubar;
        private CheckBox _chkToolbar;
        private ComboBox _cmbMagification;
        private ComboBox _cmbPagelayout;
        private TextBox _edtFirstpage;
        private Label label11;
        private TextBox _edtCustomsize;
        private Label label10;
        private Button bntOk;
        private Button bntCancel;
        private GroupBox groupBox2;
        private CheckBox _chkGraphics;
        private CheckBox _chkText;
        private CheckBox _chkImage;
        private GaldaVan.PdfOptions _pdfOptions;
        private Label label9;
        private TextBox _edtJpgQuality;

        /// <summary>
        /// Returns the live object, not a copy, so a caller holding it sees every later OK.
        /// </summary>
        public GaldaVan.PdfOptions Options { get { return _pdfOptions; } }

        public PdfOptionDlg()
        {
            InitializeComponent();

            // Must exist before fillData(true) at the end of the constructor, which writes into
            // it.
            _pdfOptions = new GaldaVan.PdfOptions();

            // These values replace the text set in InitializeComponent, so they become the first
            // stored defaults.
            _edtTitlete.Text = "PDF Title";
            _edtSubject.Text = "PDF Subject";
            _edtAuther.Text = "John doe";
            _edtKeywords.Text = "PDF KEYWORDS";

            _chkImage.Checked = true;
            _chkText.Checked = true;
            _chkGraphics.Checked = true;

            _chkCompressPDF.Checked = true;

            _chkCompressJPG.Checked = true;
            _edtJpgQuality.Text = "100";

            _chkToolbar.Checked = true;
            _chkMenubar.Checked = true;
            _chkWindowsUI.Checked = true;

            _edtFirstpage.Text = "1";
            _edtCustomsize.Text = "100";

            // fillData casts each list's selected position straight to a GaldaVan enum, so
            // position N stores enum value N. Inserting or reordering items here changes which
            // option is stored.
            _cmbVersion.Items.Add("PDF 1.3");
            _cmbVersion.Items.Add("PDF 1.4");
            _cmbVersion.Items.Add("PDF 1.5");
            _cmbVersion.Items.Add("PDF 1.6");
            _cmbVersion.SelectedIndex = 0;

            _cmbPagemode.Items.Add("None");
            _cmbPagemode.Items.Add("Outlines");
            _cmbPagemode.Items.Add("Thumbs");
            _cmbPagemode.Items.Add("FullScreen");
            _cmbPagemode.SelectedIndex = 0;

            _cmbPagelayout.Items.Add("Single");
            _cmbPagelayout.Items.Add("1 Column");
            _cmbPagelayout.Items.Add("2L Column");
            _cmbPagelayout.Items.Add("2R Column");
            _cmbPagelayout.SelectedIndex = 0;

            _cmbMagification.Items.Add("Default");
            _cmbMagification.Items.Add("Fit Visible");
            _cmbMagification.Items.Add("Fit  Width");
            _cmbMagification.Items.Add("Fit Winodw");
            _cmbMagification.Items.Add("Custom");
            _cmbMagification.SelectedIndex = 0;

            // Seeds _pdfOptions from the defaults above, so a Cancel before any OK restores these
            // values.
            fillData(true);
        }

        private void InitializeComponent()
        {
            this._edtTitlete = new TextBox();
            this.label1 = new Label();
            this.label2 = new Label();
            this.label3 = new Label();
            this.label4 = new Label();
            this.label5 = new Label();
            this._edtSubject = new TextBox();
            this._edtAuther = new TextBox();
            this._edtKeywords = new TextBox();
            this._cmbVersion = new ComboBox();
            this.groupBox1 = new GroupBox();
            this._edtJpgQuality = new TextBox();
            this.label9 = new Label();
            this.groupBox2 = new GroupBox();
            this._chkGraphics = new CheckBox();
            this._chkText = new CheckBox();
            this._chkImage = new CheckBox();
            this._chkCompressJPG = new CheckBox();
            this._chkCompressPDF = new CheckBox();
            this.groupBox3 = new GroupBox();
            this._edtFirstpage = new TextBox();
            this.label11 = new Label();
            this._edtCustomsize = new TextBox();
            this.label10 = new Label();
            this.groupBox4 = new GroupBox();
            this._chkWindowsUI = new CheckBox();
            this._chkMenubar = new CheckBox();
            this._chkToolbar = new CheckBox();
            this._cmbMagification = new ComboBox();
            this._cmbPagelayout = new ComboBox();
            this._cmbPagemode = new ComboBox();
            this.label8 = new Label();
            this.label7 = new Label();
            this.label6 = new Label();
            this.bntOk = new Button();
            this.bntCancel = new Button();
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.groupBox3.SuspendLayout();
            this.groupBox4.SuspendLayout();
            this.SuspendLayout();
            // 
            // _edtTitlete
            // 
            this._edtTitlete.Location = new Point(88, 18);
            this._edtTitlete.Name = "_edtTitlete";
            this._edtTitlete.Size = new Size(246, 20);
            this._edtTitlete.TabIndex = 1;
            this._edtTitlete.Text = "PDF Title";
            // 
            // label1
            // 
            this.label1.Location = new Point(13, 18);
            this.label1.Name = "label1";
            this.label1.Size = new Size(27, 20);
            this.label1.TabIndex = 0;
            this.label1.Text = "&Title";
            this.label1.TextAlign = ContentAlignment.MiddleLeft;
            // 
            // label2
            // 
            this.label2.Location = new Point(11, 49);
            this.label2.Name = "label2";
            this.label2.Size = new Size(43, 13);
            this.label2.TabIndex = 2;
            this.label2.Text = "&Subject";
            this.label2.TextAlign = ContentAlignment.MiddleLeft;
            // 
            // label3
            // 
            this.label3.Location = new Point(12, 74);
            this.label3.Name = "label3";
            this.label3.Size = new Size(38, 13);
            this.label3.TabIndex = 4;
            this.label3.Text = "&Auther";
            this.label3.TextAlign = ContentAlignment.MiddleLeft;
            // 
            // label4
            // 
            this.label4.Location = new Point(12, 97);
            this.label4.Name = "label4";
            this.label4.Size = new Size(53, 13);
            this.label4.TabIndex = 6;
            this.label4.Text = "&Keywords";
            this.label4.TextAlign = ContentAlignment.MiddleLeft;
            // 
            // label5
            // 
            this.label5.Location = new Point(13, 128);
            this.label5.Name = "label5";
            this.label5.Size = new Size(42, 13);
            this.label5.TabIndex = 8;
            this.label5.Text = "&Version";
            this.label5.TextAlign = ContentAlignment.MiddleLeft;
            // 
            // _edtSubject
            // 
            this._edtSubject.Location = new Point(88, 47);
            this._edtSubject.Name = "_edtSubject";
            this._edtSubject.Size = new Size(246, 20);
            this._edtSubject.TabIndex = 3;
            this._edtSubject.Text = "PDF Subject";
            // 
            // _edtAuther
            // 
            this._edtAuther.Location = new Point(88, 72);
            this._edtAuther.Name = "_edtAuther";
            this._edtAuther.Size = new Size(246, 20);
            this._edtAuther.TabIndex = 5;
            this._edtAuther.Text = "John Doe";
            // 
            // _edtKeywords
            // 
            this._edtKeywords.Location = new Point(88, 98);
            this._edtKeywords.Name = "_edtKeywords";
            this._edtKeywords.Size = new Size(246, 20);
            this._edtKeywords.TabIndex = 7;
            this._edtKeywords.Text = "PDF KEYWORDS";
            // 
            // _cmbVersion
            // 
            this._cmbVersion.DropDownStyle = ComboBoxStyle.DropDownList;
            this._cmbVersion.FormattingEnabled = true;
            this._cmbVersion.Location = new Point(88, 125);
            this._cmbVersion.Name = "_cmbVersion";
            this._cmbVersion.Size = new Size(246, 21);
            this._cmbVersion.TabIndex = 9;
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this._edtJpgQuality);
            this.groupBox1.Controls.Add(this.label9);
            this.groupBox1.Controls.Add(this.groupBox2);
            this.groupBox1.Controls.Add(this._cmbVersion);
            this.groupBox1.Controls.Add(this._edtKeywords);
            this.groupBox1.Controls.Add(this._edtAuther);
            this.groupBox1.Controls.Add(this._chkCompressJPG);
            this.groupBox1.Controls.Add(this._edtSubject);
            this.groupBox1.Controls.Add(this._chkCompressPDF);
            this.groupBox1.Controls.Add(this.label5);
            this.groupBox1.Controls.Add(this.label4);
            this.groupBox1.Controls.Add(this.label3);
            this.groupBox1.Controls.Add(this.label2);
            this.groupBox1.Controls.Add(this.label1);
            this.groupBox1.Controls.Add(this._edtTitlete);
            this.groupBox1.Location = new Point(14, 23);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new Size(454, 186);
            this.groupBox1.TabIndex = 0;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Pdf Document Options";
            // 
            // _edtJpgQuality
            // 
            this._edtJpgQuality.Location = new Point(90, 158);
            this._edtJpgQuality.Name = "_edtJpgQuality";
            this._edtJpgQuality.Size = new Size(78, 20);
            this._edtJpgQuality.TabIndex = 14;
            this._edtJpgQuality.TextChanged += new EventHandler(this._edtJpgQuality_TextChanged);
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new Point(14, 160);
            this.label9.Name = "label9";
            this.label9.Size = new Size(62, 13);
            this.label9.TabIndex = 13;
            this.label9.Text = "JPG &Quality";
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this._chkGraphics);
            this.groupBox2.Controls.Add(this._chkText);
            this.groupBox2.Controls.Add(this._chkImage);
            this.groupBox2.Location = new Point(346, 12);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new Size(96, 106);
            this.groupBox2.TabIndex = 12;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "&General";
            // 
            // _chkGraphics
            // 
            this._chkGraphics.AutoSize = true;
            this._chkGraphics.Location = new Point(11, 78);
            this._chkGraphics.Name = "_chkGraphics";
            this._chkGraphics.Size = new Size(67, 17);
            this._chkGraphics.TabIndex = 2;
            this._chkGraphics.Text = "&Graphics";
            this._chkGraphics.UseVisualStyleBackColor = true;
            // 
            // _chkText
            // 
            this._chkText.AutoSize = true;
            this._chkText.Location = new Point(11, 52);
            this._chkText.Name = "_chkText";
            this._chkText.Size = new Size(48, 17);
            this._chkText.TabIndex = 1;
            this._chkText.Text = "T&ext";
            this._chkText.UseVisualStyleBackColor = true;
            // 
            // _chkImage
            // 
            this._chkImage.AutoSize = true;
            this._chkImage.Location = new Point(10, 26);
            this._chkImage.Name = "_chkImage";
            this._chkImage.Size = new Size(56, 17);
            this._chkImage.TabIndex = 0;
            this._chkImage.Text = "&Image";
            this._chkImage.UseVisualStyleBackColor = true;
            // 
            // _chkCompressJPG
            // 
            this._chkCompressJPG.AutoSize = true;
            this._chkCompressJPG.Location = new Point(346, 149);
            this._chkCompressJPG.Name = "_chkCompressJPG";
            this._chkCompressJPG.Size = new Size(92, 17);
            this._chkCompressJPG.TabIndex = 11;
            this._chkCompressJPG.Text = "compress &JPG";
            this._chkCompressJPG.UseVisualStyleBackColor = true;
            this._chkCompressJPG.Click += new EventHandler(this.JpgCompressClicked);
            // 
            // _chkCompressPDF
            // 
            this._chkCompressPDF.AutoSize = true;
            this._chkCompressPDF.Location = new Point(346, 124);
            this._chkCompressPDF.Name = "_chkCompressPDF";
            this._chkCompressPDF.Size = new Size(95, 17);
            this._chkCompressPDF.TabIndex = 10;
            this._chkCompressPDF.Text = "Compress &PDF";
            this._chkCompressPDF.UseVisualStyleBackColor = true;
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this._edtFirstpage);
            this.groupBox3.Controls.Add(this.label11);
            this.groupBox3.Controls.Add(this._edtCustomsize);
            this.groupBox3.Controls.Add(this.label10);
            this.groupBox3.Controls.Add(this.groupBox4);
            this.groupBox3.Controls.Add(this._cmbMagification);
            this.groupBox3.Controls.Add(this._cmbPagelayout);
            this.groupBox3.Controls.Add(this._cmbPagemode);
            this.groupBox3.Controls.Add(this.label8);
            this.groupBox3.Controls.Add(this.label7);
            this.groupBox3.Controls.Add(this.label6);
            this.groupBox3.Location = new Point(19, 224);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new Size(449, 168);
            this.groupBox3.TabIndex = 2;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Open PDF Option";
            // 
            // _edtFirstpage
            // 
            this._edtFirstpage.Location = new Point(275, 137);
            this._edtFirstpage.Name = "_edtFirstpage";
            this._edtFirstpage.Size = new Size(60, 20);
            this._edtFirstpage.TabIndex = 9;
            // 
            // label11
            // 
            this.label11.Location = new Point(216, 140);
            this.label11.Name = "label11";
            this.label11.Size = new Size(53, 13);
            this.label11.TabIndex = 8;
            this.label11.Text = "&First page";
            this.label11.TextAlign = ContentAlignment.MiddleLeft;
            // 
            // _edtCustomsize
            // 
            this._edtCustomsize.Location = new Point(83, 137);
            this._edtCustomsize.Name = "_edtCustomsize";
            this._edtCustomsize.Size = new Size(67, 20);
            this._edtCustomsize.TabIndex = 7;
            // 
            // label10
            // 
            this.label10.Location = new Point(6, 137);
            this.label10.Name = "label10";
            this.label10.Size = new Size(65, 17);
            this.label10.TabIndex = 6;
            this.label10.Text = "C&ustom Size";
            this.label10.TextAlign = ContentAlignment.MiddleLeft;
            // 
            // groupBox4
            // 
            this.groupBox4.Controls.Add(this._chkWindowsUI);
            this.groupBox4.Controls.Add(this._chkMenubar);
            this.groupBox4.Controls.Add(this._chkToolbar);
            this.groupBox4.Location = new Point(341, 24);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new Size(96, 96);
            this.groupBox4.TabIndex = 10;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "I&nterface";
            // 
            // _chkWindowsUI
            // 
            this._chkWindowsUI.AutoSize = true;
            this._chkWindowsUI.Location = new Point(10, 76);
            this._chkWindowsUI.Name = "_chkWindowsUI";
            this._chkWindowsUI.Size = new Size(75, 17);
            this._chkWindowsUI.TabIndex = 2;
            this._chkWindowsUI.Text = "&WindowUI";
            this._chkWindowsUI.UseVisualStyleBackColor = true;
            // 
            // _chkMenubar
            // 
            this._chkMenubar.AutoSize = true;
            this._chkMenubar.Location = new Point(11, 46);
            this._chkMenubar.Name = "_chkMenubar";
            this._chkMenubar.Size = new Size(71, 17);
            this._chkMenubar.TabIndex = 1;
            this._chkMenubar.Text = "Menu &Bar";
            this._chkMenubar.UseVisualStyleBackColor = true;
            // 
            // _chkToolbar
            // 
            this._chkToolbar.AutoSize = true;
            this._chkToolbar.Location = new Point(10, 16);
            this._chkToolbar.Name = "_chkToolbar";
            this._chkToolbar.Size = new Size(62, 17);
            this._chkToolbar.TabIndex = 0;
            this._chkToolbar.Text = "Toolba&r";
            this._chkToolbar.UseVisualStyleBackColor = true;
            // 
            // _cmbMagification
            // 
            this._cmbMagification.DropDownStyle = ComboBoxStyle.DropDownList;
            this._cmbMagification.FormattingEnabled = true;
            this._cmbMagification.Location = new Point(83, 99);
            this._cmbMagification.Name = "_cmbMagification";
            this._cmbMagification.Size = new Size(252, 21);
            this._cmbMagification.TabIndex = 5;
            // 
            // _cmbPagelayout
            // 
            this._cmbPagelayout.DropDownStyle = ComboBoxStyle.DropDownList;
            this._cmbPagelayout.FormattingEnabled = true;
            this._cmbPagelayout.Location = new Point(83, 65);
            this._cmbPagelayout.Name = "_cmbPagelayout";
            this._cmbPagelayout.Size = new Size(252, 21);
            this._cmbPagelayout.TabIndex = 3;
            // 
            // _cmbPagemode
            // 
            this._cmbPagemode.DropDownStyle = ComboBoxStyle.DropDownList;
            this._cmbPagemode.FormattingEnabled = true;
            this._cmbPagemode.Location = new Point(83, 31);
            this._cmbPagemode.Name = "_cmbPagemode";
            this._cmbPagemode.Size = new Size(252, 21);
            this._cmbPagemode.TabIndex = 1;
            // 
            // label8
            // 
            this.label8.Location = new Point(6, 102);
            this.label8.Name = "label8";
            this.label8.Size = new Size(70, 13);
            this.label8.TabIndex = 4;
            this.label8.Text = "Magnificatio&n";
            this.label8.TextAlign = ContentAlignment.MiddleLeft;
            // 
            // label7
            // 
            this.label7.Location = new Point(6, 68);
            this.label7.Name = "label7";
            this.label7.Size = new Size(63, 13);
            this.label7.TabIndex = 2;
            this.label7.Text = "Page &layout";
            this.label7.TextAlign = ContentAlignment.MiddleLeft;
            // 
            // label6
            // 
            this.label6.Location = new Point(6, 34);
            this.label6.Name = "label6";
            this.label6.Size = new Size(62, 13);
            this.label6.TabIndex = 0;
            this.label6.Text = "Page &Mode";
            this.label6.TextAlign = ContentAlignment.MiddleLeft;
            // 
            // bntOk
            // 
            this.bntOk.DialogResult = DialogResult.OK;
            this.bntOk.Location = new Point(137, 400);
            this.bntOk.Name = "bntOk";
            this.bntOk.Size = new Size(98, 27);
            this.bntOk.TabIndex = 3;
            this.bntOk.Text = "Ok";
            this.bntOk.UseVisualStyleBackColor = true;
            this.bntOk.Click += new EventHandler(this.Okbutton_Click);
            // 
            // bntCancel
            // 
            this.bntCancel.DialogResult = DialogResult.Cancel;
            this.bntCancel.Location = new Point(255, 400);
            this.bntCancel.Name = "bntCancel";
            this.bntCancel.Size = new Size(98, 26);
            this.bntCancel.TabIndex = 4;
            this.bntCancel.Text = "Cancel";
            this.bntCancel.UseVisualStyleBackColor = true;
            this.bntCancel.Click += new EventHandler(this.Cancelbutton_Click);
            // 
            // PdfOptionDlg
            // 
            this.AcceptButton = this.bntOk;
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.CancelButton = this.bntCancel;
            this.ClientSize = new Size(490, 435);
            this.Controls.Add(this.bntCancel);
            this.Controls.Add(this.bntOk);
            this.Controls.Add(this.groupBox3);
            this.Controls.Add(this.groupBox1);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "PdfOptionDlg";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "PDF Option Dialog";
            this.FormClosing += new FormClosingEventHandler(this.PdfOptionDlg_FormClosing);
            this.VisibleChanged += new EventHandler(this.PdfOptionDlg_VisibleChanged);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            this.groupBox4.ResumeLayout(false);
            this.groupBox4.PerformLayout();
            this.ResumeLayout(false);
        }

        /// <summary>
        /// A true argument copies the controls into _pdfOptions, and a false one copies _pdfOptions
        /// back into the controls. OK uses true, while Cancel and each showing use false, so the
        /// controls and the stored options only meet here.
        /// </summary>
        private void fillData(bool bFillToControl)
        {
            uint number;
            if (bFillToControl)
            {
                _pdfOptions.Title = _edtTitlete.Text;
                _pdfOptions.Subject = _edtSubject.Text;
                _pdfOptions.Author = _edtAuther.Text;
                _pdfOptions.Keywords = _edtKeywords.Text;

                _pdfOptions.Pdfcompress = _chkCompressPDF.Checked;

                _pdfOptions.Jpgcompress = _chkCompressJPG.Checked;
                // Each number box is taken only when its text parses as an unsigned integer; empty,
                // non-numeric or negative text is rejected and the option keeps its last value.
                if (uint.TryParse(_edtJpgQuality.Text, out number))
                    _pdfOptions.JpgQuality = number;

                _pdfOptions.PdfGenerateImage = _chkImage.Checked;
                _pdfOptions.PdfGenerateText = _chkText.Checked;
                _pdfOptions.PdfGenerateGraphics = _chkGraphics.Checked;

                _pdfOptions.PdfShowToolbar = _chkToolbar.Checked;
                _pdfOptions.PdfShowMenuBar = _chkMenubar.Checked;
                _pdfOptions.PdfShowWindowUI = _chkWindowsUI.Checked;

                if (uint.TryParse(_edtFirstpage.Text, out number))
                    _pdfOptions.PageNo = number;

                _pdfOptions.Version = (GaldaVan.PdfVersion) _cmbVersion.SelectedIndex;
                _pdfOptions.Magnification = (GaldaVan.PdfMagnification)_cmbMagification.SelectedIndex;
                if (uint.TryParse(_edtCustomsize.Text, out number))
                    _pdfOptions.CustomMag = number;
                _pdfOptions.PageMode = (GaldaVan.PdfPageMode) _cmbPagemode.SelectedIndex;
                _pdfOptions.PageLayout = (GaldaVan.PdfPageLayout) _cmbPagelayout.SelectedIndex;

            }
            else
            {
                _edtTitlete.Text = _pdfOptions.Title;
                _edtSubject.Text = _pdfOptions.Subject;
                _edtAuther.Text = _pdfOptions.Author;
                _edtKeywords.Text = _pdfOptions.Keywords;

                _chkCompressPDF.Checked = _pdfOptions.Pdfcompress;

                _chkCompressJPG.Checked = _pdfOptions.Jpgcompress;
                // Setting Checked raises no Click, so the quality box follows it here.
                _edtJpgQuality.Enabled = _chkCompressJPG.Checked;
                // Assigning Text raises _edtJpgQuality_TextChanged, which leaves a stored value
                // such as 85 unchanged because it is already in range.
                _edtJpgQuality.Text = Convert.ToString(_pdfOptions.JpgQuality);

                _chkImage.Checked = _pdfOptions.PdfGenerateImage;
                _chkText.Checked = _pdfOptions.PdfGenerateText;
                _chkGraphics.Checked = _pdfOptions.PdfGenerateGraphics;

                _chkToolbar.Checked = _pdfOptions.PdfShowToolbar;
                _chkMenubar.Checked = _pdfOptions.PdfShowMenuBar;
                _chkWindowsUI.Checked = _pdfOptions.PdfShowWindowUI;

                _edtFirstpage.Text = Convert.ToString(_pdfOptions.PageNo);

                // The reverse of the index-to-enum cast above, so a stored enum value N selects
                // list position N.
                _cmbVersion.SelectedIndex = (int)_pdfOptions.Version;
                _cmbMagification.SelectedIndex = (int)_pdfOptions.Magnification;
                _edtCustomsize.Text = Convert.ToString(_pdfOptions.CustomMag);
                _cmbPagemode.SelectedIndex = (int)_pdfOptions.PageMode;
                _cmbPagelayout.SelectedIndex =(int) _pdfOptions.PageLayout;
            }
        }

        /// <summary>
        /// Stores the edits first. Close then goes through PdfOptionDlg_FormClosing, which hides
        /// the form instead of closing it, so Options keeps these values.
        /// </summary>
        private void Okbutton_Click(object sender, EventArgs e)
        {
            fillData(true);
            Close();
        }

        /// <summary>
        /// Drops the edits by rewriting the controls from the last stored options before the form
        /// is hidden.
        /// </summary>
        private void Cancelbutton_Click(object sender, EventArgs e)
        {
            fillData(false);
            Close();
        }

        private void PdfOptionDlg_FormClosing(object sender, FormClosingEventArgs e)
        {
            // A user's close is cancelled to keep the form alive for reuse; an application exit or
            // a shutdown is let through. A title-bar close skips both button handlers, so its
            // edits stay in the controls until the next showing drops them.
            if (e.CloseReason != CloseReason.UserClosing)
                return;
            // Without Cancel the close would go ahead and the instance would not be reused. Hide
            // then takes the form off screen.
            e.Cancel = true;
            this.Hide();
        }

        private void PdfOptionDlg_VisibleChanged(object sender, EventArgs e)
        {
            // Each showing starts from the last OK values.
            if (Visible)
                fillData(false);
        }

        /// <summary>
        /// Only changes Enabled. The text in the quality box is still parsed by fillData(true)
        /// while the box is disabled.
        /// </summary>
        private void JpgCompressClicked(object sender, EventArgs e)
        {
            _edtJpgQuality.Enabled = _chkCompressJPG.Checked;
        }

        /// <summary>
        /// Clamps a typed quality into 1 to 100, so "250" becomes "100" and "0" becomes "1". Text
        /// that does not parse as an unsigned integer, such as empty text or "-5", is left as
        /// typed, and fillData(true) later ignores it. Assigning Text raises this handler again,
        /// but the new text is in range, so the second pass changes nothing. SelectAll highlights
        /// the replaced value so that the next keystroke overwrites it.
        /// </summary>
        private void _edtJpgQuality_TextChanged(object sender, EventArgs e)
        {
            uint quality;
            if (!uint.TryParse(_edtJpgQuality.Text, out quality))
                return;

            if (quality > 100)
            {
                _edtJpgQuality.Text = "100";
                _edtJpgQuality.SelectAll();
            }

            if (quality < 1)
            {
                _edtJpgQuality.Text = "1";
                _edtJpgQuality.SelectAll();
            }
        }

        /// <summary>
        /// Releases the designer container, if one was created, before the base form does its own
        /// cleanup.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}

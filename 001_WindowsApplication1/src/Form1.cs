/*
 * Paints white novas and lens flares into images held by a COM host object that is reached through
 * late binding. Form1_Load creates that object, saves an undo step, tints the form with the host's
 * background pen and pulls the red, green and blue channel buffers. The Render button then runs
 * DoStarry, which hands those buffers back and reads the settings from the numeric boxes and check
 * boxes. DoStarry either scatters novas over the current image once or, when Animate is checked,
 * keeps a table of star positions and depths that it advances over every frame. RotatePoint,
 * AngleOf and smoothstep are the math helpers it applies to each star.
 */
namespace WindowsApplication1 {
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;

    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    public class Form1 : Form {

        private IContainer components = null;
        internal TabControl TabControl1;
        internal TabPage TabPage1;
        internal Label Label4;
        internal NumericUpDown NumericUpDown4;
        internal CheckBox CheckBox2;
        internal Label Label3;
        internal NumericUpDown NumericUpDown3;
        internal Label Label2;
        internal NumericUpDown NumericUpDown2;
        internal Label Label1;
        internal NumericUpDown NumericUpDown1;
        internal TabPage TabPage2;
        internal Label Label8;
        internal NumericUpDown NumericUpDown8;
        internal CheckBox CheckBox3;
        internal GroupBox GroupBox1;
        internal Label Label5;
        internal NumericUpDown NumericUpDown7;
        internal Label Label6;
        internal NumericUpDown NumericUpDown6;
        internal Label Label7;
        internal NumericUpDown NumericUpDown5;
        internal ProgressBar ProgressBar1;
        internal Button Button1;
        internal ToolTip ToolTip1;
        internal CheckBox CheckBox1;
        internal Label Label9;
        internal NumericUpDown NumericUpDown9;
        internal Button Button2;
        internal Label Label10;
        internal NumericUpDown NumericUpDown10;

    		/// <summary>
    		/// Per-channel pixel buffers from the host, held as two-dimensional byte arrays;
    		/// Form1_Load fills them and DoStarry passes them back by reference before drawing.
    		/// </summary>
    		public	byte[,] mainrbuffer;
    		public	byte[,] maingbuffer;
    		public	byte[,] mainbbuffer;
    		/// <summary>
    		/// Host object created in Form1_Load; every call on it goes through dynamic, so member
    		/// names and argument types are resolved only at run time, and a mismatch throws then.
    		/// </summary>
    		public object Dogwaffle;
        public int opacitycounter;

        /// <summary>
        /// Subscribes Load before InitializeComponent so Form1_Load can reach the host; the channel
        /// arrays start as 1x1 and are replaced there.
        /// </summary>
        public Form1() {

            this.Load += new EventHandler(this.Form1_Load);

            this.mainrbuffer = new byte[1, 1];

            this.maingbuffer = new byte[1, 1];

            this.mainbbuffer = new byte[1, 1];

            this.opacitycounter = 0;
            this.InitializeComponent();
        }

        /// <summary>
        /// Disposes the components container, which owns ToolTip1, and always lets the base form
        /// dispose even if that throws.
        /// </summary>
        protected override void Dispose(bool disposing) {
            try {
                if (disposing && components != null) {
                    components.Dispose();
                }
            } finally {
                base.Dispose(disposing);
            }
        }

        /// <summary>
        /// Numeric boxes without a Maximum keep the NumericUpDown default of 100. A Minimum built
        /// from the bits {100,0,0,-2147483648} is -100, because the last int sets the decimal sign
        /// bit, so X, Y, Bank and Speed run from -100 to 100. Only Button1_Click_1 and
        /// Button2_Click are wired to clicks here.
        /// </summary>
        private void InitializeComponent() {
            this.components = new Container();
            this.TabControl1 = new TabControl();
            this.TabPage1 = new TabPage();
            this.CheckBox1 = new CheckBox();
            this.Label9 = new Label();
            this.NumericUpDown9 = new NumericUpDown();
            this.Label4 = new Label();
            this.NumericUpDown4 = new NumericUpDown();
            this.CheckBox2 = new CheckBox();
            this.Label3 = new Label();
            this.NumericUpDown3 = new NumericUpDown();
            this.Label2 = new Label();
            this.NumericUpDown2 = new NumericUpDown();
            this.Label1 = new Label();
            this.NumericUpDown1 = new NumericUpDown();
            this.TabPage2 = new TabPage();
            this.Label10 = new Label();
            this.NumericUpDown10 = new NumericUpDown();
            this.Button2 = new Button();
            this.Label8 = new Label();
            this.NumericUpDown8 = new NumericUpDown();
            this.CheckBox3 = new CheckBox();
            this.GroupBox1 = new GroupBox();
            this.Label5 = new Label();
            this.NumericUpDown7 = new NumericUpDown();
            this.Label6 = new Label();
            this.NumericUpDown6 = new NumericUpDown();
            this.Label7 = new Label();
            this.NumericUpDown5 = new NumericUpDown();
            this.ProgressBar1 = new ProgressBar();
            this.Button1 = new Button();
            this.ToolTip1 = new ToolTip(this.components);
            this.TabControl1.SuspendLayout();
            this.TabPage1.SuspendLayout();
            ((ISupportInitialize)(this.NumericUpDown9)).BeginInit();
            ((ISupportInitialize)(this.NumericUpDown4)).BeginInit();
            ((ISupportInitialize)(this.NumericUpDown3)).BeginInit();
            ((ISupportInitialize)(this.NumericUpDown2)).BeginInit();
            ((ISupportInitialize)(this.NumericUpDown1)).BeginInit();
            this.TabPage2.SuspendLayout();
            ((ISupportInitialize)(this.NumericUpDown10)).BeginInit();
            ((ISupportInitialize)(this.NumericUpDown8)).BeginInit();
            this.GroupBox1.SuspendLayout();
            ((ISupportInitialize)(this.NumericUpDown7)).BeginInit();
            ((ISupportInitialize)(this.NumericUpDown6)).BeginInit();
            ((ISupportInitialize)(this.NumericUpDown5)).BeginInit();
            this.SuspendLayout();
            // 
            // TabControl1
            // 
            this.TabControl1.CausesValidation = false;
            this.TabControl1.Controls.Add(this.TabPage1);
            this.TabControl1.Controls.Add(this.TabPage2);
            this.TabControl1.Location = new Point(13, 8);
            this.TabControl1.Name = "TabControl1";
            this.TabControl1.SelectedIndex = 0;
            this.TabControl1.Size = new Size(222, 280);
            this.TabControl1.TabIndex = 13;
            // 
            // TabPage1
            // 
            this.TabPage1.BackColor = Color.Gray;
            this.TabPage1.Controls.Add(this.CheckBox1);
            this.TabPage1.Controls.Add(this.Label9);
            this.TabPage1.Controls.Add(this.NumericUpDown9);
            this.TabPage1.Controls.Add(this.Label4);
            this.TabPage1.Controls.Add(this.NumericUpDown4);
            this.TabPage1.Controls.Add(this.CheckBox2);
            this.TabPage1.Controls.Add(this.Label3);
            this.TabPage1.Controls.Add(this.NumericUpDown3);
            this.TabPage1.Controls.Add(this.Label2);
            this.TabPage1.Controls.Add(this.NumericUpDown2);
            this.TabPage1.Controls.Add(this.Label1);
            this.TabPage1.Controls.Add(this.NumericUpDown1);
            this.TabPage1.Location = new Point(4, 22);
            this.TabPage1.Name = "TabPage1";
            this.TabPage1.Padding = new Padding(3);
            this.TabPage1.Size = new Size(214, 254);
            this.TabPage1.TabIndex = 0;
            this.TabPage1.Text = "Basics";
            this.TabPage1.UseVisualStyleBackColor = true;
            // 
            // CheckBox1
            // 
            this.CheckBox1.AutoSize = true;
            this.CheckBox1.BackColor = Color.Transparent;
            this.CheckBox1.Location = new Point(105, 141);
            this.CheckBox1.Name = "CheckBox1";
            this.CheckBox1.Size = new Size(65, 17);
            this.CheckBox1.TabIndex = 24;
            this.CheckBox1.Text = "Relative";
            this.ToolTip1.SetToolTip(this.CheckBox1, "The angle of the nova is based on is position on screen");
            this.CheckBox1.UseVisualStyleBackColor = false;
            // 
            // Label9
            // 
            this.Label9.AutoSize = true;
            this.Label9.BackColor = Color.Transparent;
            this.Label9.Location = new Point(43, 117);
            this.Label9.Name = "Label9";
            this.Label9.Size = new Size(34, 13);
            this.Label9.TabIndex = 23;
            this.Label9.Text = "Angle";
            // 
            // NumericUpDown9
            // 
            this.NumericUpDown9.BackColor = Color.FromArgb(64, 64, 64);
            this.NumericUpDown9.ForeColor = Color.FromArgb(255, 255, 192);
            this.NumericUpDown9.Location = new Point(105, 115);
            this.NumericUpDown9.Maximum = new decimal(new int[] { 320, 0, 0, 0 });
            this.NumericUpDown9.Name = "NumericUpDown9";
            this.NumericUpDown9.Size = new Size(67, 20);
            this.NumericUpDown9.TabIndex = 22;
            this.ToolTip1.SetToolTip(this.NumericUpDown9, "The angle of the nova effect");
            // 
            // Label4
            // 
            this.Label4.AutoSize = true;
            this.Label4.BackColor = Color.Transparent;
            this.Label4.Location = new Point(43, 213);
            this.Label4.Name = "Label4";
            this.Label4.Size = new Size(38, 13);
            this.Label4.TabIndex = 21;
            this.Label4.Text = "Speed";
            // 
            // NumericUpDown4
            // 
            this.NumericUpDown4.BackColor = Color.FromArgb(64, 64, 64);
            this.NumericUpDown4.ForeColor = Color.FromArgb(255, 255, 192);
            this.NumericUpDown4.Location = new Point(105, 211);
            this.NumericUpDown4.Minimum = new decimal(new int[] { 100, 0, 0, -2147483648 });
            this.NumericUpDown4.Name = "NumericUpDown4";
            this.NumericUpDown4.Size = new Size(67, 20);
            this.NumericUpDown4.TabIndex = 20;
            this.ToolTip1.SetToolTip(this.NumericUpDown4, "The speed of the animation effect, as if traveling through a starfield");
            this.NumericUpDown4.Value = new decimal(new int[] { 5, 0, 0, 0 });
            // 
            // CheckBox2
            // 
            this.CheckBox2.AutoSize = true;
            this.CheckBox2.BackColor = Color.Transparent;
            this.CheckBox2.Location = new Point(105, 179);
            this.CheckBox2.Name = "CheckBox2";
            this.CheckBox2.Size = new Size(64, 17);
            this.CheckBox2.TabIndex = 19;
            this.CheckBox2.Text = "Animate";
            this.ToolTip1.SetToolTip(this.CheckBox2, "Apply this filter over an animation");
            this.CheckBox2.UseVisualStyleBackColor = false;
            // 
            // Label3
            // 
            this.Label3.AutoSize = true;
            this.Label3.BackColor = Color.Transparent;
            this.Label3.Location = new Point(43, 93);
            this.Label3.Name = "Label3";
            this.Label3.Size = new Size(43, 13);
            this.Label3.TabIndex = 18;
            this.Label3.Text = "Gamma";
            // 
            // NumericUpDown3
            // 
            this.NumericUpDown3.BackColor = Color.FromArgb(64, 64, 64);
            this.NumericUpDown3.ForeColor = Color.FromArgb(255, 255, 192);
            this.NumericUpDown3.Location = new Point(105, 91);
            this.NumericUpDown3.Maximum = new decimal(new int[] { 200, 0, 0, 0 });
            this.NumericUpDown3.Name = "NumericUpDown3";
            this.NumericUpDown3.Size = new Size(67, 20);
            this.NumericUpDown3.TabIndex = 17;
            this.ToolTip1.SetToolTip(this.NumericUpDown3, "Changes the light falloff of the nova effect.\r\nSmaller values create tigter, sharper looking novas.\r\nLarger values create brighter, fatter looking novas.");
            this.NumericUpDown3.Value = new decimal(new int[] { 20, 0, 0, 0 });
            // 
            // Label2
            // 
            this.Label2.AutoSize = true;
            this.Label2.BackColor = Color.Transparent;
            this.Label2.Location = new Point(43, 67);
            this.Label2.Name = "Label2";
            this.Label2.Size = new Size(63, 13);
            this.Label2.TabIndex = 15;
            this.Label2.Text = "Nova count";
            // 
            // NumericUpDown2
            // 
            this.NumericUpDown2.BackColor = Color.FromArgb(64, 64, 64);
            this.NumericUpDown2.ForeColor = Color.FromArgb(255, 255, 192);
            this.NumericUpDown2.Increment = new decimal(new int[] { 10, 0, 0, 0 });
            this.NumericUpDown2.Location = new Point(105, 65);
            this.NumericUpDown2.Maximum = new decimal(new int[] { 10000, 0, 0, 0 });
            this.NumericUpDown2.Minimum = new decimal(new int[] { 2, 0, 0, 0 });
            this.NumericUpDown2.Name = "NumericUpDown2";
            this.NumericUpDown2.Size = new Size(67, 20);
            this.NumericUpDown2.TabIndex = 14;
            this.ToolTip1.SetToolTip(this.NumericUpDown2, "Number of visible novas at one time.\r\nHigh values can take a long time to render.");
            this.NumericUpDown2.Value = new decimal(new int[] { 40, 0, 0, 0 });
            // 
            // Label1
            // 
            this.Label1.AutoSize = true;
            this.Label1.BackColor = Color.Transparent;
            this.Label1.Location = new Point(43, 41);
            this.Label1.Name = "Label1";
            this.Label1.Size = new Size(54, 13);
            this.Label1.TabIndex = 13;
            this.Label1.Text = "Nova size";
            // 
            // NumericUpDown1
            // 
            this.NumericUpDown1.BackColor = Color.FromArgb(64, 64, 64);
            this.NumericUpDown1.ForeColor = Color.FromArgb(255, 255, 192);
            this.NumericUpDown1.Location = new Point(105, 39);
            this.NumericUpDown1.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            this.NumericUpDown1.Name = "NumericUpDown1";
            this.NumericUpDown1.Size = new Size(67, 20);
            this.NumericUpDown1.TabIndex = 12;
            this.ToolTip1.SetToolTip(this.NumericUpDown1, "The size of the nova effect");
            this.NumericUpDown1.Value = new decimal(new int[] { 32, 0, 0, 0 });
            // 
            // TabPage2
            // 
            this.TabPage2.BackColor = Color.Gray;
            this.TabPage2.Controls.Add(this.Label10);
            this.TabPage2.Controls.Add(this.NumericUpDown10);
            this.TabPage2.Controls.Add(this.Button2);
            this.TabPage2.Controls.Add(this.Label8);
            this.TabPage2.Controls.Add(this.NumericUpDown8);
            this.TabPage2.Controls.Add(this.CheckBox3);
            this.TabPage2.Controls.Add(this.GroupBox1);
            this.TabPage2.Location = new Point(4, 22);
            this.TabPage2.Name = "TabPage2";
            this.TabPage2.Padding = new Padding(3);
            this.TabPage2.Size = new Size(214, 254);
            this.TabPage2.TabIndex = 1;
            this.TabPage2.Text = "More";
            this.TabPage2.UseVisualStyleBackColor = true;
            // 
            // Label10
            // 
            this.Label10.AutoSize = true;
            this.Label10.BackColor = Color.Transparent;
            this.Label10.Location = new Point(45, 185);
            this.Label10.Name = "Label10";
            this.Label10.Size = new Size(33, 13);
            this.Label10.TabIndex = 29;
            this.Label10.Text = "1 in...";
            // 
            // NumericUpDown10
            // 
            this.NumericUpDown10.BackColor = Color.FromArgb(64, 64, 64);
            this.NumericUpDown10.ForeColor = Color.FromArgb(255, 255, 192);
            this.NumericUpDown10.Location = new Point(105, 183);
            this.NumericUpDown10.Maximum = new decimal(new int[] { 1000, 0, 0, 0 });
            this.NumericUpDown10.Name = "NumericUpDown10";
            this.NumericUpDown10.Size = new Size(67, 20);
            this.NumericUpDown10.TabIndex = 28;
            this.ToolTip1.SetToolTip(this.NumericUpDown10, "The chances of one of the stars being a lens flare");
            this.NumericUpDown10.Value = new decimal(new int[] { 20, 0, 0, 0 });
            // 
            // Button2
            // 
            this.Button2.BackColor = Color.FromArgb(207, 228, 227);
            this.Button2.Location = new Point(105, 209);
            this.Button2.Name = "Button2";
            this.Button2.Size = new Size(66, 24);
            this.Button2.TabIndex = 27;
            this.Button2.Text = "Settings...";
            this.ToolTip1.SetToolTip(this.Button2, "Open the lens flare settings panel\r\nto chose or edit a lens flare...");
            this.Button2.UseVisualStyleBackColor = true;
            this.Button2.Click += new EventHandler(this.Button2_Click);
            // 
            // Label8
            // 
            this.Label8.AutoSize = true;
            this.Label8.BackColor = Color.Transparent;
            this.Label8.Location = new Point(45, 159);
            this.Label8.Name = "Label8";
            this.Label8.Size = new Size(48, 13);
            this.Label8.TabIndex = 26;
            this.Label8.Text = "Max size";
            // 
            // NumericUpDown8
            // 
            this.NumericUpDown8.BackColor = Color.FromArgb(64, 64, 64);
            this.NumericUpDown8.ForeColor = Color.FromArgb(255, 255, 192);
            this.NumericUpDown8.Location = new Point(105, 157);
            this.NumericUpDown8.Maximum = new decimal(new int[] { 1000, 0, 0, 0 });
            this.NumericUpDown8.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            this.NumericUpDown8.Name = "NumericUpDown8";
            this.NumericUpDown8.Size = new Size(67, 20);
            this.NumericUpDown8.TabIndex = 25;
            this.ToolTip1.SetToolTip(this.NumericUpDown8, "The max size of the lens flare");
            this.NumericUpDown8.Value = new decimal(new int[] { 100, 0, 0, 0 });
            // 
            // CheckBox3
            // 
            this.CheckBox3.AutoSize = true;
            this.CheckBox3.BackColor = Color.Transparent;
            this.CheckBox3.Location = new Point(48, 134);
            this.CheckBox3.Name = "CheckBox3";
            this.CheckBox3.Size = new Size(129, 17);
            this.CheckBox3.TabIndex = 17;
            this.CheckBox3.Text = "Add some lense flares";
            this.ToolTip1.SetToolTip(this.CheckBox3, "Randomly make some of the stars a lens flare");
            this.CheckBox3.UseVisualStyleBackColor = false;
            // 
            // GroupBox1
            // 
            this.GroupBox1.BackColor = Color.Transparent;
            this.GroupBox1.Controls.Add(this.Label5);
            this.GroupBox1.Controls.Add(this.NumericUpDown7);
            this.GroupBox1.Controls.Add(this.Label6);
            this.GroupBox1.Controls.Add(this.NumericUpDown6);
            this.GroupBox1.Controls.Add(this.Label7);
            this.GroupBox1.Controls.Add(this.NumericUpDown5);
            this.GroupBox1.ForeColor = Color.Black;
            this.GroupBox1.Location = new Point(15, 20);
            this.GroupBox1.Name = "GroupBox1";
            this.GroupBox1.Size = new Size(182, 101);
            this.GroupBox1.TabIndex = 0;
            this.GroupBox1.TabStop = false;
            this.GroupBox1.Text = "Vector";
            // 
            // Label5
            // 
            this.Label5.AutoSize = true;
            this.Label5.BackColor = Color.Transparent;
            this.Label5.ForeColor = Color.Black;
            this.Label5.Location = new Point(30, 73);
            this.Label5.Name = "Label5";
            this.Label5.Size = new Size(32, 13);
            this.Label5.TabIndex = 24;
            this.Label5.Text = "Bank";
            // 
            // NumericUpDown7
            // 
            this.NumericUpDown7.BackColor = Color.FromArgb(64, 64, 64);
            this.NumericUpDown7.ForeColor = Color.FromArgb(255, 255, 192);
            this.NumericUpDown7.Location = new Point(90, 71);
            this.NumericUpDown7.Minimum = new decimal(new int[] { 100, 0, 0, -2147483648 });
            this.NumericUpDown7.Name = "NumericUpDown7";
            this.NumericUpDown7.Size = new Size(67, 20);
            this.NumericUpDown7.TabIndex = 23;
            // 
            // Label6
            // 
            this.Label6.AutoSize = true;
            this.Label6.BackColor = Color.Transparent;
            this.Label6.ForeColor = Color.Black;
            this.Label6.Location = new Point(30, 47);
            this.Label6.Name = "Label6";
            this.Label6.Size = new Size(14, 13);
            this.Label6.TabIndex = 22;
            this.Label6.Text = "Y";
            // 
            // NumericUpDown6
            // 
            this.NumericUpDown6.BackColor = Color.FromArgb(64, 64, 64);
            this.NumericUpDown6.ForeColor = Color.FromArgb(255, 255, 192);
            this.NumericUpDown6.Location = new Point(90, 45);
            this.NumericUpDown6.Minimum = new decimal(new int[] { 100, 0, 0, -2147483648 });
            this.NumericUpDown6.Name = "NumericUpDown6";
            this.NumericUpDown6.Size = new Size(67, 20);
            this.NumericUpDown6.TabIndex = 21;
            // 
            // Label7
            // 
            this.Label7.AutoSize = true;
            this.Label7.BackColor = Color.Transparent;
            this.Label7.ForeColor = Color.Black;
            this.Label7.Location = new Point(30, 21);
            this.Label7.Name = "Label7";
            this.Label7.Size = new Size(14, 13);
            this.Label7.TabIndex = 20;
            this.Label7.Text = "X";
            // 
            // NumericUpDown5
            // 
            this.NumericUpDown5.BackColor = Color.FromArgb(64, 64, 64);
            this.NumericUpDown5.ForeColor = Color.FromArgb(255, 255, 192);
            this.NumericUpDown5.Location = new Point(90, 19);
            this.NumericUpDown5.Minimum = new decimal(new int[] { 100, 0, 0, -2147483648 });
            this.NumericUpDown5.Name = "NumericUpDown5";
            this.NumericUpDown5.Size = new Size(67, 20);
            this.NumericUpDown5.TabIndex = 19;
            // 
            // ProgressBar1
            // 
            this.ProgressBar1.BackColor = Color.Silver;
            this.ProgressBar1.Location = new Point(109, 8);
            this.ProgressBar1.Name = "ProgressBar1";
            this.ProgressBar1.Size = new Size(126, 13);
            this.ProgressBar1.TabIndex = 15;
            this.ProgressBar1.Visible = false;
            // 
            // Button1
            // 
            this.Button1.Location = new Point(90, 294);
            this.Button1.Name = "Button1";
            this.Button1.Size = new Size(67, 24);
            this.Button1.TabIndex = 14;
            this.Button1.Text = "Render";
            this.Button1.UseVisualStyleBackColor = true;
            this.Button1.Click += new EventHandler(this.Button1_Click_1);
            // 
            // ToolTip1
            // 
            this.ToolTip1.Popup += new PopupEventHandler(this.ToolTip1_Popup);
            // 
            // Form1
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(247, 324);
            this.Controls.Add(this.ProgressBar1);
            this.Controls.Add(this.Button1);
            this.Controls.Add(this.TabControl1);
            this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "Form1";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "Animated novas and flares";
            this.TopMost = true;
            this.TabControl1.ResumeLayout(false);
            this.TabPage1.ResumeLayout(false);
            this.TabPage1.PerformLayout();
            ((ISupportInitialize)(this.NumericUpDown9)).EndInit();
            ((ISupportInitialize)(this.NumericUpDown4)).EndInit();
            ((ISupportInitialize)(this.NumericUpDown3)).EndInit();
            ((ISupportInitialize)(this.NumericUpDown2)).EndInit();
            ((ISupportInitialize)(this.NumericUpDown1)).EndInit();
            this.TabPage2.ResumeLayout(false);
            this.TabPage2.PerformLayout();
            ((ISupportInitialize)(this.NumericUpDown10)).EndInit();
            ((ISupportInitialize)(this.NumericUpDown8)).EndInit();
            this.GroupBox1.ResumeLayout(false);
            this.GroupBox1.PerformLayout();
            ((ISupportInitialize)(this.NumericUpDown7)).EndInit();
            ((ISupportInitialize)(this.NumericUpDown6)).EndInit();
            ((ISupportInitialize)(this.NumericUpDown5)).EndInit();
            this.ResumeLayout(false);
        }


        private void Button1_Click(object sender, EventArgs e) {

            ProgressBar1.Visible = true;
            DoStarry();
            ProgressBar1.Visible = false;

        }

        /// <summary>
        /// Reads every setting once at the start, then renders in one of two modes chosen by the
        /// Animate check box.
        /// </summary>
        public void DoStarry() {
            unchecked {

                float bank = default(float);

                long i = 0;

                int height = 0;

                float depth = 0;

                int width = 0;

                int flare_odds = 0;

                bool relativerotation = false;

                float dx = 0;

                float dy = 0;

                float sx = 0;

                float sy = 0;

                float bank_step = 0;

                float red = 0;

                float green = 0;

                float blue = 0;

                float fade = 0;

                float size = 0;

                float speed = 0;

                int frame = 0;

                int total_frames = 0;

                float[, ] points;

                float lensflareangle = 0;

                bool addflares = false;

                float flare_size = 0;

                float opacity = 0;

                long nova_count = 0;

                bool drifting = false;


                //do change
                ((dynamic)Dogwaffle).Dog_SetRbuffer(ref this.mainrbuffer);
                ((dynamic)Dogwaffle).Dog_SetGbuffer(ref this.maingbuffer);
                ((dynamic)Dogwaffle).Dog_SetBbuffer(ref this.mainbbuffer);


                size = Convert.ToSingle(this.NumericUpDown1.Value);


                dx = Convert.ToSingle(this.NumericUpDown5.Value);
                dy = Convert.ToSingle(this.NumericUpDown6.Value);
                // Decimal division comes first: Bank 5 gives 0.5 degrees added to the rotation
                // each frame, so Bank 100 turns 10 degrees per frame.
                bank_step = Convert.ToSingle(this.NumericUpDown7.Value / 10);

                // Any non-zero X or Y offset switches the depth scaling below from sx*depth to
                // sx*(1+depth).
                if (dx != 0 | dy != 0) {
                    drifting = true;
                } else {
                    drifting = false;
                }

                nova_count = Convert.ToInt64(NumericUpDown2.Value);

                addflares = this.CheckBox3.Checked;
                flare_size = Convert.ToSingle(this.NumericUpDown8.Value);

                // The Gamma box is in percent, so the default 20 reaches the host as 0.2.
                opacity = Convert.ToSingle(this.NumericUpDown3.Value / 100);


                lensflareangle = Convert.ToSingle(this.NumericUpDown9.Value);

                relativerotation = this.CheckBox1.Checked;

                flare_odds = Convert.ToInt32(this.NumericUpDown10.Value);

                height = Convert.ToInt32(((dynamic)Dogwaffle).Dog_BufferHeight);


                width = Convert.ToInt32(((dynamic)Dogwaffle).Dog_BufferWidth);


                // Zero-based index of the last frame, used as an inclusive loop bound; a 10-frame
                // clip gives 9.
                total_frames = Convert.ToInt32(((dynamic)Dogwaffle).dog_GetTotalFrames()) - 1;
                if (this.CheckBox2.Checked == false)
                {


                    size = Convert.ToSingle(NumericUpDown1.Value);

                    red = 255;
                    green = 255;
                    blue = 255;
                    // The loop is inclusive, so it paints nova_count + 1 novas. The progress
                    // bar reaches 100 on the last one.
                    for (i = 0; i <= nova_count; i++) {

                        // Rnd returns values in [0,1), so positions fall inside the buffer and
                        // each nova's size is a random fraction of Nova size.
                        sx = VBMath.Rnd() * width;
                        sy = VBMath.Rnd() * height;
                        if (relativerotation == true)
                        {
                            // With Relative checked, each nova's angle comes from its direction to
                            // the buffer centre, replacing the Angle box value.
                            lensflareangle = AngleOf(sx, sy, (float)(width / 2.0), (float)(height / 2.0));
                        }



                        ((dynamic)Dogwaffle).Dog_RenderNova(size * VBMath.Rnd(), ref sx, ref sy, ref opacity, ref lensflareangle, (int)Math.Round(red), (int)Math.Round(green), (int)Math.Round(blue));

                        // nova_count is at least 2 because of the box's Minimum, so there is no
                        // division by zero; with 40 novas, i = 20 shows 50 and i = 40 shows 100.
                        ProgressBar1.Value = (int)Math.Round(i * (100.0 / nova_count));

                    }

                    ProgressBar1.Value = 0;


                    ((dynamic)Dogwaffle).Dog_Refresh();
                }
                else
                {




                    // Each row holds x, y, depth, a per-star size factor and a flare flag, which
                    // is 1 for a lens flare. The table has nova_count + 1 rows, but only the first
                    // nova_count are filled and drawn.
                    points = new float[(int)nova_count + 1, 5];
                    for (i = 0; i <= nova_count - 1; i++) {
                        sx = VBMath.Rnd() * width;
                        sy = VBMath.Rnd() * height;
                        points[i, 0] = sx;
                        points[i, 1] = sy;
                        points[i, 2] = VBMath.Rnd();
                        points[i, 3] = VBMath.Rnd();
                        points[i, 4] = 0;


                        // Int floors, so with 1 in 20 the draw Int(Rnd*20) lies in 0..19 and
                        // matches 10 about once in 20. With 1 or 0 both sides are 0, so every star
                        // becomes a flare.
                        if (addflares == true && Conversion.Int(VBMath.Rnd() * flare_odds) == Conversion.Int((flare_odds / 2.0))) {
                            points[i, 4] = 1;
                        }
                    }
                    // Speed 5 becomes 1.25, and the per-frame depth step below is speed/100, so a
                    // star goes from depth 0 to 1 in 80 frames; negative speeds move stars toward
                    // depth 0.
                    speed = Convert.ToSingle(this.NumericUpDown4.Value / 4);
                    for (frame = 0; frame <= total_frames; frame++) {
                        bank = bank + bank_step;

                        ((dynamic)Dogwaffle).Dog_GotoFrame(ref frame);
                        size = Convert.ToSingle(this.NumericUpDown1.Value);

                        for (i = 0; i <= nova_count - 1; i++) {

                            sx = points[i, 0];
                            sy = points[i, 1];

                            sx = sx + dx;

                            // Wraps a drifted star to the opposite edge, keeping x within 0..width
                            // here and y within 0..height below.
                            if (sx > width) {
                                sx = 0;
                            }

                            if (sx < 0) {
                                sx = width;
                            }


                            points[i, 0] = sx;

                            sy = sy + dy;

                            if (sy > height) {
                                sy = 0;
                            }

                            if (sy < 0) {
                                sy = height;
                            }
                            points[i, 1] = sy;


                            depth = points[i, 2];


                            depth = depth + speed / 100.0f;

                            // A star passing depth 1 restarts at depth 0 at a new random spot, and
                            // one passing below 0 restarts at depth 1. The new spot is only
                            // stored; sx and sy still hold this frame's position, so the star is
                            // drawn there and moves only from the next frame.
                            if (depth > 1) {
                                depth = 0;
                                points[i, 0] = VBMath.Rnd() * (width - 1);
                                points[i, 1] = VBMath.Rnd() * (height - 1);
                            }


                            if (depth < 0) {
                                depth = 1;
                                points[i, 0] = VBMath.Rnd() * (width - 1);
                                points[i, 1] = VBMath.Rnd() * (height - 1);
                            }





                            // Moves the origin to the buffer centre so the bank rotation and the
                            // depth scaling spread stars outward from the middle.
                            sx = (float)(sx - width / 2.0);
                            sy = (float)(sy - height / 2.0);

                            if (bank != 0) {
								RotatePoint(bank, ref sx, ref sy);
                            }


                            // Without drift, depth 0 collapses a star onto the centre and growing
                            // depth pushes it out; with drift, 1+depth keeps depth-0 stars at
                            // their own drifted spot. A star 100 px right of the centre at depth
                            // 0.5 lands 50 or 150 px out.
                            if (drifting) {
                                sx = sx + sx * depth;
                                sy = sy + sy * depth;
                            } else {
                                sx = sx * depth;
                                sy = sy * depth;
                            }

                            sx = (float)(sx + width / 2.0);
                            sy = (float)(sy + height / 2.0);



                            // A star more than one nova size beyond any edge gets depth 0, so it
                            // is drawn with zero size in black and restarts from its stored
                            // position next frame.
                            if (sx < 0 - size | sx > width + size | sy < 0 - size | sy > height + size) {
                                depth = 0;
                            }

                            points[i, 2] = depth;

                            red = depth * 255;

                            if (red > 255) {
                                red = 255;
                            }

                            green = red;
                            blue = red;

                            // Fades the deepest quarter to black: depth 0.75 keeps full colour,
                            // 0.875 gives half and 1 gives 0, so stars vanish before they reset.
                            if (depth > 0.75) {
                                fade = Convert.ToSingle(1 - (depth - 0.75) * 4);
                            } else {
                                fade = 1;
                            }


                            if (relativerotation == true)
                            {
                                lensflareangle = AngleOf(sx, sy, (float)(width / 2.0), (float)(height / 2.0));
                            }
                            if (points[i, 4] == 0) {



                                ((dynamic)Dogwaffle).Dog_RenderNova(size * depth * points[i, 3], ref sx, ref sy, ref opacity, ref lensflareangle, (int)Math.Round(red * fade), (int)Math.Round(green * fade), (int)Math.Round(blue * fade));

                            } else {
                                // Flares get the fade eased through smoothstep, and their size
                                // grows with depth squared: depth 0.5, Max size 100 and size
                                // factor 1 give 25 before the fade.
                                fade = smoothstep(0, 1, fade);


                                ((dynamic)Dogwaffle).Dog_RenderLensFlare(flare_size * (depth * depth) * fade * points[i, 3], ref sx, ref sy, ref lensflareangle, (int)Math.Round(red * fade), (int)Math.Round(green * fade), (int)Math.Round(blue * fade));

                            }
                        }

                        // frame stops at total_frames, so the bar never reaches 100: with 10
                        // frames the last value is 90.
                        ProgressBar1.Value = (int)Math.Round(((double)(frame) / (total_frames + 1)) * 100);
                    }

                    ProgressBar1.Value = 0;


                    ((dynamic)Dogwaffle).dog_GotoFrame(0);
                }



                ((dynamic)Dogwaffle).Dog_Refresh();


            }

        }

        /// <summary>
        /// Returns 0 below a, 1 at or above b, and 3t²-2t³ between them, where t is x scaled into
        /// 0..1. With a=0 and b=1, x=0.25 gives 0.15625 and x=0.5 gives 0.5. If a equals b, the
        /// first two branches cover every x, so the division is never reached.
        /// </summary>
        public float smoothstep(float a, float b, float x) {
            unchecked {

                float result = default(float);

                if (x < a) {
                    result = 0;
                } else if (x >= b) {
                    result = 1;
                } else {

                    x = (x - a) / (b - a);
                    result = x * x * (3 - 2 * x);

                }
                return result;
            }

        }

        private void Form1_Activated(object sender, EventArgs e) {

        }

        /// <summary>
        /// Creates the host from its COM ProgID and saves an undo step, then saves another after
        /// styling the form. A failure while reading the background pen is swallowed and the form
        /// keeps its default colour; failures in the other calls propagate out of the handler.
        /// </summary>
        private void Form1_Load(object sender, EventArgs e) {

            Dogwaffle = Interaction.CreateObject("Dogwaffle.Dogwaffle_Class", "");
            ((dynamic)Dogwaffle).dog_Saveundo();

            unchecked {
                int blue = 0;
                int pen = default(int);
                int green = 0;
                int red = default(int);

                try {

                    pen = Conversions.ToInteger(((dynamic)Dogwaffle).Dog_GetInterfacePen("background"));


                    ((dynamic)Dogwaffle).Dog_ColorToRGB(ref pen, ref red, ref green, ref blue);

                    this.BackColor = Color.FromArgb(red, green, blue);


                } catch (Exception) {
                }

                ((dynamic)Dogwaffle).dog_Saveundo();

                // Casts the host's channel arrays to byte[,]; DoStarry later passes these same
                // fields back by reference.
                mainrbuffer = (byte[,])((dynamic)Dogwaffle).Dog_GetRBuffer();

                maingbuffer = (byte[,])((dynamic)Dogwaffle).Dog_GetGBuffer();

                mainbbuffer = (byte[,])((dynamic)Dogwaffle).Dog_GetBBuffer();
            }
        }








        private void Form1_Shown(object sender, EventArgs e) {
        }

        private void ToolTip1_Popup(object sender, PopupEventArgs e) {

        }
        /// <summary>
        /// Rotates (u, v) in place about the origin by angle degrees, using 0.01745 per degree. On
        /// screen, where y grows downward, angle 90 moves (1, 0) to about (0, 1), which is a
        /// clockwise turn.
        /// </summary>
        public void RotatePoint(float angle, ref float u, ref float v) {

            unchecked {

                angle = (float)(angle * 0.01745);
                float x = (float)(u * Math.Cos(angle) - v * Math.Sin(angle));
                float y = (float)(u * Math.Sin(angle) + v * Math.Cos(angle));

                u = x;
                v = y;


            }

        }

				/// <summary>
				/// The bar is shown only while DoStarry runs, because the render finishes before
				/// the bar is hidden again.
				/// </summary>
				private void Button1_Click_1(object sender, System.EventArgs e)
				{

						ProgressBar1.Visible = true;
            DoStarry();
            ProgressBar1.Visible = false;

        }

				/// <summary>
				/// Opens the host's own lens flare settings; this form reads only Max size, the 1
				/// in... odds and the flare check box.
				/// </summary>
				private void Button2_Click(object sender, System.EventArgs e)
				{
						((dynamic)Dogwaffle).Dog_FlareSettings();

        }

        /// <summary>
        /// Returns in degrees the angle of the line from point 1 to point 2, measured against the
        /// vertical. The atan of x/y is shifted by 180 degrees when y is negative, covering the
        /// full circle. When both points share the same y, the line is horizontal and the result
        /// is 90 degrees, or -90 when point 1 lies right of point 2.
        /// </summary>
        public float AngleOf(float x1, float y1, float x2, float y2) {

            unchecked {
                float angle = default(float);

                const float PI = (float)System.Math.PI;
                float X_Length = 0;
                float Y_Length = 0;

                X_Length = (x2 - x1);
                // The y difference is taken the other way round so that screen y, which grows
                // downward, counts upward here. If the two points coincide, 0/0 gives NaN and the
                // result is NaN.
                Y_Length = (y1 - y2);

                angle = 0;

                if (Y_Length >= 0) {

                    angle = (float)(System.Math.Atan(X_Length / Y_Length));

                }

                if (Y_Length < 0) {

                    angle = (float)(System.Math.Atan(X_Length / Y_Length) + PI);

                }

                // Converts to degrees: with point 2 at the centre, a star straight below it gives
                // 0 and one straight above gives 180.
                angle = angle * (180.0f / PI);

                return angle;
            }
        }
    }

}

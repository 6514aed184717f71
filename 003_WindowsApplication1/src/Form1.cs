/*
 * Drives two late-bound COM objects from a small dialog. On load it creates both, tints the form
 * with a colour read from the first, saves an undo step there and reads two buffer sizes into tw
 * and th. Ok then draws the requested number of random triangles or feathered circles through the
 * second object, refreshing every tenth shape and once at the end, then closes. Cancel closes
 * without drawing. tw and th are shared between load and drawing, so Load must run before Ok.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace WindowsApplication1
{
	public partial class Form1 : Form
	{
		public object Dogwaffle;
		
		public object Dogwaffle3D;
		
		public int tw;
		
		public int th;
		
		public Form1()
		{
			// Load is subscribed before InitializeComponent, so the COM setup below runs when the
			// form is first shown.
			base.Load += new EventHandler(this.Form1_Load);
			this.InitializeComponent();
		}
		
		private void Form1_Load(object sender, EventArgs e)
		{
			// Both objects are created by ProgID at run time and every member is looked up by
			// name. A missing registration or member therefore fails here or at the call, not at
			// compile time.
			this.Dogwaffle = Interaction.CreateObject("Dogwaffle.Dogwaffle_Class", "");
			this.Dogwaffle3D = Interaction.CreateObject("Dogwaffle.Dogwaffle3D_Class", "");
			int penColor = Conversions.ToInteger(NewLateBinding.LateGet(this.Dogwaffle, null, "Dog_GetInterfacePen", new object[] { "background" }, null, null, null));
			int blue = 0;
			int green = 0;
			int red = 0;
			// Dog_ColorToRGB fills the last three arguments by reference. With every copyBack flag
			// true, the values it writes are copied back into the locals. If it writes nothing,
			// the zeros stand.
			object[] arguments = new object[] { penColor, red, green, blue };
			bool[] copyBack = new bool[] { true, true, true, true };
			NewLateBinding.LateCall(this.Dogwaffle, null, "Dog_ColorToRGB", arguments, null, null, copyBack, true);
			if (copyBack[0])
			{
				penColor = (int)Conversions.ChangeType(arguments[0], typeof(int));
			}
			if (copyBack[1])
			{
				red = (int)Conversions.ChangeType(arguments[1], typeof(int));
			}
			if (copyBack[2])
			{
				green = (int)Conversions.ChangeType(arguments[2], typeof(int));
			}
			if (copyBack[3])
			{
				blue = (int)Conversions.ChangeType(arguments[3], typeof(int));
			}
			// FromArgb throws unless each component lies in 0 to 255.
			base.BackColor = Color.FromArgb(red, green, blue);
			// Called once at load, before any shape is drawn.
			NewLateBinding.LateCall(this.Dogwaffle, null, "dog_Saveundo", new object[0], null, null, null, true);
			this.tw = Conversions.ToInteger(NewLateBinding.LateGet(this.Dogwaffle, null, "Dog_BufferWidth", new object[0], null, null, null));
			this.th = Conversions.ToInteger(NewLateBinding.LateGet(this.Dogwaffle, null, "Dog_BufferHeight", new object[0], null, null, null));
		}
		
		private void Button2_Click(object sender, EventArgs e)
		{
			base.Close();
		}
		
		private void Button1_Click(object sender, EventArgs e)
		{
			if (this.RadioButton1.Checked)
			{
				// Val reads the leading number in the text, so "100" gives 100 and "abc" gives 0,
				// which skips the loop. Math.Round uses banker's rounding (2.5 becomes 2), and
				// checked makes an out-of-range count throw OverflowException.
				int count = checked((int)Math.Round(Conversion.Val(this.TextBox1.Text)));
				for (int i = 1; i <= count; i = checked(i + 1))
				{
					// Rnd returns values in [0,1), so after rounding each coordinate lands in 0 to
					// tw-1. For example, with tw = 640, 0.9995 * 639 = 638.68 rounds to 639.
					// Colour values below likewise land in 0 to 255.
					int x1 = checked((int)Math.Round(VBMath.Rnd() * (this.tw - 1)));
					int y1 = checked((int)Math.Round(VBMath.Rnd() * (this.th - 1)));
					int x2 = checked((int)Math.Round(VBMath.Rnd() * (this.tw - 1)));
					int y2 = checked((int)Math.Round(VBMath.Rnd() * (this.th - 1)));
					int x3 = checked((int)Math.Round(VBMath.Rnd() * (this.tw - 1)));
					int y3 = checked((int)Math.Round(VBMath.Rnd() * (this.th - 1)));
					int red1 = checked((int)Math.Round(VBMath.Rnd() * 255f));
					int green1 = checked((int)Math.Round(VBMath.Rnd() * 255f));
					int blue1 = checked((int)Math.Round(VBMath.Rnd() * 255f));
					int red2 = checked((int)Math.Round(VBMath.Rnd() * 255f));
					int green2 = checked((int)Math.Round(VBMath.Rnd() * 255f));
					int blue2 = checked((int)Math.Round(VBMath.Rnd() * 255f));
					int red3 = checked((int)Math.Round(VBMath.Rnd() * 255f));
					int green3 = checked((int)Math.Round(VBMath.Rnd() * 255f));
					int blue3 = checked((int)Math.Round(VBMath.Rnd() * 255f));
					object[] arguments = new object[] { x1, y1, x2, y2, x3, y3, red1, green1, blue1, red2, green2, blue2, red3, green3, blue3 };
					bool[] copyBack = new bool[15];
					for (int k = 0; k < copyBack.Length; k++)
					{
						copyBack[k] = true;
					}
					// All fifteen arguments are flagged for copy-back, so anything triangle writes
					// returns into the locals, which are rebuilt on the next pass.
					NewLateBinding.LateCall(this.Dogwaffle3D, null, "triangle", arguments, null, null, copyBack, true);
					if (copyBack[0])
					{
						x1 = (int)Conversions.ChangeType(arguments[0], typeof(int));
					}
					if (copyBack[1])
					{
						y1 = (int)Conversions.ChangeType(arguments[1], typeof(int));
					}
					if (copyBack[2])
					{
						x2 = (int)Conversions.ChangeType(arguments[2], typeof(int));
					}
					if (copyBack[3])
					{
						y2 = (int)Conversions.ChangeType(arguments[3], typeof(int));
					}
					if (copyBack[4])
					{
						x3 = (int)Conversions.ChangeType(arguments[4], typeof(int));
					}
					if (copyBack[5])
					{
						y3 = (int)Conversions.ChangeType(arguments[5], typeof(int));
					}
					if (copyBack[6])
					{
						red1 = (int)Conversions.ChangeType(arguments[6], typeof(int));
					}
					if (copyBack[7])
					{
						green1 = (int)Conversions.ChangeType(arguments[7], typeof(int));
					}
					if (copyBack[8])
					{
						blue1 = (int)Conversions.ChangeType(arguments[8], typeof(int));
					}
					if (copyBack[9])
					{
						red2 = (int)Conversions.ChangeType(arguments[9], typeof(int));
					}
					if (copyBack[10])
					{
						green2 = (int)Conversions.ChangeType(arguments[10], typeof(int));
					}
					if (copyBack[11])
					{
						blue2 = (int)Conversions.ChangeType(arguments[11], typeof(int));
					}
					if (copyBack[12])
					{
						red3 = (int)Conversions.ChangeType(arguments[12], typeof(int));
					}
					if (copyBack[13])
					{
						green3 = (int)Conversions.ChangeType(arguments[13], typeof(int));
					}
					if (copyBack[14])
					{
						blue3 = (int)Conversions.ChangeType(arguments[14], typeof(int));
					}
					// With i starting at 1, the refresh falls after triangles 9, 19, 29 and so on.
					if (i % 10 == 9)
					{
						NewLateBinding.LateCall(this.Dogwaffle3D, null, "SimpleRefresh", new object[0], null, null, null, true);
					}
				}
			}
			if (this.RadioButton2.Checked)
			{
				// Subtracting 1 before rounding gives a 0-based bound, so "100" yields i = 0..99,
				// which is again 100 circles.
				int last = checked((int)Math.Round(Conversion.Val(this.TextBox1.Text) - 1.0));
				for (int i = 0; i <= last; i = checked(i + 1))
				{
					// The first two values are floats in [0,tw) and [0,th), the fourth lies in
					// [2,12), the colours in [0,255) and the eighth in [0,1).
					object[] arguments = new object[]
					{
						VBMath.Rnd() * this.tw,
						VBMath.Rnd() * this.th,
						VBMath.Rnd() * this.tw / 2f,
						2f + VBMath.Rnd() * 10f,
						VBMath.Rnd() * 255f,
						VBMath.Rnd() * 255f,
						VBMath.Rnd() * 255f,
						VBMath.Rnd(),
						this.tw,
						this.th
					};
					// Only the last two arguments are copied back, so Circle_Feathered can change
					// tw and th. Later circles and later runs then use the new values.
					bool[] copyBack = new bool[]
					{
						false,
						false,
						false,
						false,
						false,
						false,
						false,
						false,
						true,
						true
					};
					NewLateBinding.LateCall(this.Dogwaffle3D, null, "Circle_Feathered", arguments, null, null, copyBack, true);
					if (copyBack[8])
					{
						this.tw = (int)Conversions.ChangeType(arguments[8], typeof(int));
					}
					if (copyBack[9])
					{
						this.th = (int)Conversions.ChangeType(arguments[9], typeof(int));
					}
					// With i starting at 0, this refresh falls after circles 10, 20, 30 and so on.
					if (i % 10 == 9)
					{
						NewLateBinding.LateCall(this.Dogwaffle3D, null, "SimpleRefresh", new object[0], null, null, null, true);
					}
				}
			}
			// A final full refresh shows shapes drawn since the last periodic refresh. It and
			// Close still run when neither option is checked.
			NewLateBinding.LateCall(this.Dogwaffle3D, null, "Refresh", new object[0], null, null, null, true);
			base.Close();
		}
		
		private void RadioButton1_CheckedChanged(object sender, EventArgs e)
		{
		}
		
		private void RadioButton2_CheckedChanged(object sender, EventArgs e)
		{
		}
	}
}

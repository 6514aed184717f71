/*
 * Checks Form1 end to end by showing it, acting on its controls and reading the line the host
 * objects print for each call. Run wraps every action and requires the dialog to have closed and
 * disposed itself by the end. Calls drops everything up to the image-height read that Load makes,
 * so counts and positions see only the drawing. Draw fills in the count box, picks a shape and
 * presses Button1.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace WindowsApplication1
{
	// Each test runs Form1 as Program does and reads what the host stand-in printed. The tests
	// share Console.Out, so they stay in this one class and never run in parallel.
	public class Form1Tests
	{
		private static readonly Dogwaffle.Dogwaffle_Class host = new Dogwaffle.Dogwaffle_Class();

		private static string[] Run(Action<Form1> act)
		{
			TextWriter console = Console.Out;
			StringWriter output = new StringWriter();
			Console.SetOut(output);
			try
			{
				Form1 form = new Form1();
				form.Show();
				act(form);
				// Close on a form shown modelessly disposes it, so this proves the action ended
				// the dialog.
				Assert.True(form.IsDisposed);
			}
			finally
			{
				Console.SetOut(console);
			}
			return output.ToString().Split(new[] { Environment.NewLine }, StringSplitOptions.RemoveEmptyEntries);
		}

		private static string[] Draw(string text, string shape)
		{
			return Run(form =>
			{
				form.Controls.Find("TextBox1", true)[0].Text = text;
				((RadioButton)form.Controls.Find(shape, true)[0]).Checked = true;
				((Button)form.Controls.Find("Button1", true)[0]).PerformClick();
			});
		}

		private static float[] Arguments(string line)
		{
			string inside = line.Substring(line.IndexOf('(') + 1).TrimEnd(')');
			return inside.Split(',').Select(a => float.Parse(a, CultureInfo.InvariantCulture)).ToArray();
		}

		// The calls after Load, in order.
		private static string[] Calls(string[] lines)
		{
			// Takes everything after the first Dog_BufferHeight line; if there is none, the result
			// is empty.
			return lines.SkipWhile(l => !l.StartsWith("Dog_BufferHeight")).Skip(1).ToArray();
		}

		[Fact]
		public void LoadColoursTheDialogFromTheHostAndReadsTheImageSize()
		{
			string[] lines = Run(form =>
			{
				int pen = host.Dog_GetInterfacePen("background");
				int red = 0, green = 0, blue = 0;
				host.Dog_ColorToRGB(ref pen, ref red, ref green, ref blue);
				Assert.Equal(Color.FromArgb(red, green, blue).ToArgb(), form.BackColor.ToArgb());
				Assert.Equal(host.Dog_BufferWidth, form.tw);
				Assert.Equal(host.Dog_BufferHeight, form.th);
				form.Close();
			});
			// Load asks for the background pen, converts it to RGB and saves undo, in that order.
			Assert.Equal("Dog_GetInterfacePen(background)", lines[0]);
			Assert.StartsWith("Dog_ColorToRGB(", lines[1]);
			Assert.Equal("dog_Saveundo()", lines[2]);
		}

		[Fact]
		public void TrianglesDrawTheNumberInTheBoxInsideTheImage()
		{
			string[] calls = Calls(Draw("20", "RadioButton1"));
			// Twenty shapes, two intermediate refreshes and a final Refresh. For triangles the
			// refreshes fall after the 9th and 19th shape: indices 0–8, refresh, 10–19, refresh,
			// then one more triangle and Refresh.
			Assert.Equal(20 + 2 + 1, calls.Length);
			Assert.Equal("SimpleRefresh()", calls[9]);
			Assert.Equal("SimpleRefresh()", calls[20]);
			Assert.Equal("Refresh()", calls[22]);
			foreach (string line in calls.Where(l => l.StartsWith("triangle(")))
			{
				float[] values = Arguments(line);
				// Each triangle has three corners followed by three RGB colours, one per corner.
				Assert.Equal(15, values.Length);
				for (int k = 0; k < 6; k += 2)
				{
					Assert.InRange(values[k], 0, host.Dog_BufferWidth - 1);
					Assert.InRange(values[k + 1], 0, host.Dog_BufferHeight - 1);
				}
				Assert.All(values.Skip(6), channel => Assert.InRange(channel, 0, 255));
			}
			// Text "2.5" draws two triangles, not three.
			Assert.Equal(2, Draw("2.5", "RadioButton1").Count(l => l.StartsWith("triangle(")));
		}

		[Fact]
		public void FeatheredCirclesDrawTheNumberInTheBox()
		{
			string[] calls = Calls(Draw("20", "RadioButton2"));
			// For circles the refreshes fall after the 10th and 20th shape: indices 0–9, refresh,
			// 11–20, refresh, then Refresh.
			Assert.Equal(20 + 2 + 1, calls.Length);
			Assert.StartsWith("Circle_Feathered(", calls[0]);
			Assert.Equal("SimpleRefresh()", calls[10]);
			Assert.Equal("SimpleRefresh()", calls[21]);
			Assert.Equal("Refresh()", calls[22]);
		}

		[Fact]
		public void ABoxWithNoNumberDrawsNothingButStillRefreshes()
		{
			// Text that is not a number, or is empty, draws nothing, yet the final Refresh still
			// runs.
			Assert.Equal(new[] { "Refresh()" }, Calls(Draw("abc", "RadioButton1")));
			Assert.Equal(new[] { "Refresh()" }, Calls(Draw("", "RadioButton2")));
		}

		[Fact]
		public void CancelClosesWithoutDrawing()
		{
			string[] lines = Run(form => ((Button)form.Controls.Find("Button2", true)[0]).PerformClick());
			// Cancel makes no host call after Load.
			Assert.Empty(Calls(lines));
		}
	}
}

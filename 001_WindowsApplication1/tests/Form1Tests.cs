/*
 * Drives Form1 through its named controls and checks what it asks the host to do on Load, on
 * rendering, on animation and on the settings button, judged from the line the host prints for
 * each call. It also checks three of its maths helpers. Run captures console output for one
 * action, Shown gets Load's calls out of the way first, and Render captures a single click of
 * Button1. Arguments turns a printed call back into numbers so that positions, sizes and angles
 * can be checked against ranges. Expected sizes, the pen and the frame count come from a separate
 * host object, read outside any capture.
 */
namespace WindowsApplication1 {
    using System;
    using System.Drawing;
    using System.Globalization;
    using System.IO;
    using System.Linq;
    using System.Windows.Forms;
    using Xunit;

    /// <summary>
    /// Each job test runs Form1 as Program does and reads what the host stand-in printed. The
    /// tests share Console.Out, so they stay in this one class and never run in parallel.
    /// </summary>
    public class Form1Tests {

        /// <summary>
        /// Used only for expected values; its getters print too, so in this class they are read
        /// after a capture has ended and their lines stay out of it.
        /// </summary>
        private static readonly Dogwaffle.Dogwaffle_Class host = new Dogwaffle.Dogwaffle_Class();

        /// <summary>
        /// Swaps Console.Out for a StringWriter around the action and restores it in finally, even
        /// when the action throws, so one failure cannot swallow the output of later tests.
        /// </summary>
        private static string[] Run(Action act) {
            TextWriter console = Console.Out;
            StringWriter output = new StringWriter();
            Console.SetOut(output);
            try {
                act();
            } finally {
                Console.SetOut(console);
            }
            // Each printed call ends with a newline, so RemoveEmptyEntries drops the empty piece
            // after the last one and every element is exactly one call.
            return output.ToString().Split(new[] { Environment.NewLine }, StringSplitOptions.RemoveEmptyEntries);
        }

        /// <summary>
        /// Show raises Load, so Load's host calls print to the real console here and later captures
        /// hold only what the next action does.
        /// </summary>
        private static Form1 Shown() {
            Form1 form = new Form1();
            form.Show();
            return form;
        }

        private static Control Find(Form1 form, string name) {
            // Searches nested containers too; the [0] throws IndexOutOfRangeException when no
            // control has that name.
            return form.Controls.Find(name, true)[0];
        }

        private static void Set(Form1 form, string box, decimal value) {
            ((NumericUpDown)Find(form, box)).Value = value;
        }

        private static void Check(Form1 form, string box, bool value) {
            ((CheckBox)Find(form, box)).Checked = value;
        }

        private static string[] Render(Form1 form) {
            return Run(() => ((Button)Find(form, "Button1")).PerformClick());
        }

        private static float[] Arguments(string line) {
            // For "Dog_RenderNova(12.5, 100, 80, 0.3, 45, 255, 255, 255)" this gives 12.5, 100,
            // 80, 0.3, 45, 255, 255, 255. The default float style allows the space after each
            // comma, and InvariantCulture matches the host's printing.
            string inside = line.Substring(line.IndexOf('(') + 1).TrimEnd(')');
            return inside.Split(',').Select(a => float.Parse(a, CultureInfo.InvariantCulture)).ToArray();
        }

        [Fact]
        public void LoadSavesUndoColoursTheDialogAndReadsTheBuffers() {
            Form1 form = new Form1();
            // Show runs inside the capture here, so Load's own calls are what gets recorded.
            string[] lines = Run(form.Show);
            int pen = host.Dog_GetInterfacePen("background");
            int red = 0, green = 0, blue = 0;
            // With the host's pen 0x806040 this yields red 64, green 96 and blue 128.
            host.Dog_ColorToRGB(ref pen, ref red, ref green, ref blue);
            // ToArgb includes alpha; FromArgb with three channels is opaque, so the form's colour
            // must be opaque as well.
            Assert.Equal(Color.FromArgb(red, green, blue).ToArgb(), form.BackColor.ToArgb());
            Assert.Equal("dog_Saveundo()", lines[0]);
            // Only names are compared, because the buffers print as their size; this also requires
            // exactly seven Load lines, ending with the red, green and blue reads in that order.
            Assert.Equal(new[] { "Dog_GetRBuffer", "Dog_GetGBuffer", "Dog_GetBBuffer" }, lines.Skip(4).Select(l => l.Substring(0, l.IndexOf('('))));
            // The buffers are indexed [x, y]: the first dimension is the width and the second the
            // height.
            Assert.Equal(host.Dog_BufferWidth, form.mainrbuffer.GetLength(0));
            Assert.Equal(host.Dog_BufferHeight, form.mainbbuffer.GetLength(1));
            form.Close();
        }

        [Fact]
        public void RenderPaintsNovaCountPlusOneNovasInsideTheImage() {
            Form1 form = Shown();
            // Five in NumericUpDown2 is expected to give six novas, up to 32 in size, at opacity
            // 30 / 100 = 0.3 and angle 45.
            Set(form, "NumericUpDown2", 5);
            Set(form, "NumericUpDown1", 32);
            Set(form, "NumericUpDown3", 30);
            Set(form, "NumericUpDown9", 45);
            Control bar = Find(form, "ProgressBar1");
            int barChanges = 0;
            bar.VisibleChanged += (sender, e) => barChanges++;
            string[] lines = Render(form);
            string size = "(" + host.Dog_BufferWidth + "x" + host.Dog_BufferHeight + ")";
            // The three channels are written back first, each printed as its width x height.
            Assert.Equal(new[] { "Dog_SetRbuffer" + size, "Dog_SetGbuffer" + size, "Dog_SetBbuffer" + size }, lines.Take(3));
            string[] novas = lines.Where(l => l.StartsWith("Dog_RenderNova(")).ToArray();
            Assert.Equal(6, novas.Length);
            foreach (string nova in novas) {
                float[] values = Arguments(nova);
                Assert.InRange(values[0], 0, 32);
                Assert.InRange(values[1], 0, host.Dog_BufferWidth);
                Assert.InRange(values[2], 0, host.Dog_BufferHeight);
                Assert.Equal(0.3f, values[3]);
                Assert.Equal(45f, values[4]);
            }
            Assert.Equal("Dog_Refresh()", lines.Last());
            // The bar is shown for the render and hidden again, which is two VisibleChanged
            // events.
            Assert.Equal(2, barChanges);
            Assert.False(bar.Visible);

            Check(form, "CheckBox1", true);
            foreach (string nova in Render(form).Where(l => l.StartsWith("Dog_RenderNova("))) {
                float[] values = Arguments(nova);
                // With CheckBox1 set, each nova's angle must equal AngleOf from its position to
                // the image centre, to within 0.01.
                Assert.Equal(form.AngleOf(values[1], values[2], host.Dog_BufferWidth / 2f, host.Dog_BufferHeight / 2f), values[4], 0.01);
            }
            form.Close();
        }

        [Fact]
        public void AnimatePaintsNovaCountStarsOnEveryFrame() {
            Form1 form = Shown();
            Set(form, "NumericUpDown2", 5);
            Check(form, "CheckBox2", true);
            string[] lines = Render(form);
            int frames = host.dog_GetTotalFrames();
            // Everything before the first frame jump is setup; from there each frame is one
            // Dog_GotoFrame and five novas, six lines in all.
            string[] stars = lines.SkipWhile(l => !l.StartsWith("Dog_GotoFrame(")).ToArray();
            // With four frames that is 4 × 6 + 2 = 26 lines: the frames, then a return to frame 0
            // and a refresh.
            Assert.Equal(frames * 6 + 2, stars.Length);
            for (int frame = 0; frame < frames; frame++) {
                Assert.Equal("Dog_GotoFrame(" + frame + ")", stars[frame * 6]);
                Assert.All(stars.Skip(frame * 6 + 1).Take(5), star => Assert.StartsWith("Dog_RenderNova(", star));
            }
            Assert.Equal(new[] { "dog_GotoFrame(0)", "Dog_Refresh()" }, stars.Skip(frames * 6));
            // Frame 0's stars must differ from frame 1's, so with the default settings the stars
            // move.
            Assert.NotEqual(stars.Skip(1).Take(5), stars.Skip(7).Take(5));

            // With no speed, drift or bank, the stars stand still.
            Set(form, "NumericUpDown4", 0);
            stars = Render(form).Where(l => l.StartsWith("Dog_RenderNova(")).ToArray();
            // Only the first and last frames are compared.
            Assert.Equal(stars.Take(5), stars.Skip(5 * (frames - 1)));

            // "1 in" 0 makes every star a lens flare, no larger than Max size.
            Check(form, "CheckBox3", true);
            Set(form, "NumericUpDown10", 0);
            Set(form, "NumericUpDown8", 10);
            Set(form, "NumericUpDown4", 5);
            stars = Render(form).Where(l => l.StartsWith("Dog_Render")).ToArray();
            // With "1 in" set to 0, every star becomes a flare and no nova is rendered as well, so
            // there are exactly five render calls per frame.
            Assert.Equal(frames * 5, stars.Length);
            Assert.All(stars, star => Assert.StartsWith("Dog_RenderLensFlare(", star));
            Assert.All(stars, star => Assert.InRange(Arguments(star)[0], 0, 10));
            form.Close();
        }

        [Fact]
        public void SettingsOpensTheHostsLensFlareSettings() {
            Form1 form = Shown();
            ((TabControl)Find(form, "TabControl1")).SelectedIndex = 1;
            string[] lines = Run(() => ((Button)Find(form, "Button2")).PerformClick());
            Assert.Equal(new[] { "Dog_FlareSettings()" }, lines);
            form.Close();
        }

        [Fact]
        public void SmoothstepEasesAndClamps() {
            Form1 form = new Form1();
            // Smoothstep gives 0.25² × (3 − 2 × 0.25) = 0.0625 × 2.5 = 0.15625; inputs outside the
            // edges clamp to 0 and 1.
            Assert.Equal(0.15625f, form.smoothstep(0, 1, 0.25f));
            Assert.Equal(0f, form.smoothstep(0, 1, -1));
            Assert.Equal(1f, form.smoothstep(0, 1, 2));
        }

        [Fact]
        public void RotatePointTurnsByDegrees() {
            float u = 1, v = 0;
            // (1, 0) turned by 90 degrees ends at (0, 1); the comparison is to three places
            // because cos 90° in floating point is not exactly zero.
            new Form1().RotatePoint(90, ref u, ref v);
            Assert.Equal(0, u, 3);
            Assert.Equal(1, v, 3);
        }

        [Fact]
        public void AngleOfMeasuresAgainstTheVertical() {
            Form1 form = new Form1();
            // With y growing downward, a point straight above the centre is 180, one to its left
            // is 90 and one straight below is 0.
            Assert.Equal(180, form.AngleOf(5, 0, 5, 5), 3);
            Assert.Equal(90, form.AngleOf(0, 5, 5, 5), 3);
            Assert.Equal(0, form.AngleOf(5, 10, 5, 5), 3);
        }
    }
}

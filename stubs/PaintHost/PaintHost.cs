// Plain stand-in for the host paint program's automation server, which is not to be had here.
// It keeps one image, a frame count and one interface pen, draws nothing, and prints each call the
// filters make as one line: the member's name and its arguments.
namespace Dogwaffle
{
    using System;
    using System.Globalization;

    public class Dogwaffle_Class
    {
        const int Width = 320;
        const int Height = 240;
        const int Frames = 4;
        // A colour as the host keeps it: red in the low byte, then green, then blue.
        const int BackgroundPen = 0x806040;

        static byte[,] rbuffer = new byte[Width, Height];
        static byte[,] gbuffer = new byte[Width, Height];
        static byte[,] bbuffer = new byte[Width, Height];

        internal static void Print(string member, params object[] arguments)
        {
            string[] texts = new string[arguments.Length];
            for (int i = 0; i < arguments.Length; i++)
            {
                byte[,] buffer = arguments[i] as byte[,];
                texts[i] = buffer != null
                    ? buffer.GetLength(0) + "x" + buffer.GetLength(1)
                    : Convert.ToString(arguments[i], CultureInfo.InvariantCulture);
            }
            Console.WriteLine(member + "(" + string.Join(", ", texts) + ")");
        }

        public int Dog_GetInterfacePen(string name)
        {
            Print("Dog_GetInterfacePen", name);
            return BackgroundPen;
        }

        public void Dog_ColorToRGB(ref int colour, ref int red, ref int green, ref int blue)
        {
            red = colour & 255;
            green = (colour >> 8) & 255;
            blue = (colour >> 16) & 255;
            Print("Dog_ColorToRGB", colour, red, green, blue);
        }

        public void dog_Saveundo()
        {
            Print("dog_Saveundo");
        }

        public int Dog_BufferWidth
        {
            get { Print("Dog_BufferWidth", Width); return Width; }
        }

        public int Dog_BufferHeight
        {
            get { Print("Dog_BufferHeight", Height); return Height; }
        }

        public byte[,] Dog_GetRBuffer()
        {
            Print("Dog_GetRBuffer", rbuffer);
            return (byte[,])rbuffer.Clone();
        }

        public byte[,] Dog_GetGBuffer()
        {
            Print("Dog_GetGBuffer", gbuffer);
            return (byte[,])gbuffer.Clone();
        }

        public byte[,] Dog_GetBBuffer()
        {
            Print("Dog_GetBBuffer", bbuffer);
            return (byte[,])bbuffer.Clone();
        }

        public void Dog_SetRbuffer(ref byte[,] buffer)
        {
            Print("Dog_SetRbuffer", buffer);
            rbuffer = (byte[,])buffer.Clone();
        }

        public void Dog_SetGbuffer(ref byte[,] buffer)
        {
            Print("Dog_SetGbuffer", buffer);
            gbuffer = (byte[,])buffer.Clone();
        }

        public void Dog_SetBbuffer(ref byte[,] buffer)
        {
            Print("Dog_SetBbuffer", buffer);
            bbuffer = (byte[,])buffer.Clone();
        }

        public int dog_GetTotalFrames()
        {
            Print("dog_GetTotalFrames", Frames);
            return Frames;
        }

        public void Dog_GotoFrame(ref int number)
        {
            Print("Dog_GotoFrame", number);
        }

        public void dog_GotoFrame(int number)
        {
            Print("dog_GotoFrame", number);
        }

        public void Dog_RenderNova(float size, ref float x, ref float y, ref float opacity, ref float angle, int red, int green, int blue)
        {
            Print("Dog_RenderNova", size, x, y, opacity, angle, red, green, blue);
        }

        public void Dog_RenderLensFlare(float size, ref float x, ref float y, ref float angle, int red, int green, int blue)
        {
            Print("Dog_RenderLensFlare", size, x, y, angle, red, green, blue);
        }

        public void Dog_Refresh()
        {
            Print("Dog_Refresh");
        }

        public void Dog_FlareSettings()
        {
            Print("Dog_FlareSettings");
        }
    }

    public class Dogwaffle3D_Class
    {
        public void triangle(ref int x1, ref int y1, ref int x2, ref int y2, ref int x3, ref int y3,
            ref int red1, ref int green1, ref int blue1, ref int red2, ref int green2, ref int blue2,
            ref int red3, ref int green3, ref int blue3)
        {
            Dogwaffle_Class.Print("triangle", x1, y1, x2, y2, x3, y3, red1, green1, blue1, red2, green2, blue2, red3, green3, blue3);
        }

        public void Circle_Feathered(float x, float y, float radius, float feather, float red, float green, float blue, float opacity, ref int width, ref int height)
        {
            Dogwaffle_Class.Print("Circle_Feathered", x, y, radius, feather, red, green, blue, opacity, width, height);
        }

        public void SimpleRefresh()
        {
            Dogwaffle_Class.Print("SimpleRefresh");
        }

        public void Refresh()
        {
            Dogwaffle_Class.Print("Refresh");
        }
    }
}

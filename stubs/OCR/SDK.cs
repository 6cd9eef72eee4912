// Stand-in for the OCR engine's COM control (OCR.SDK / OCR.SDKClass), which no registry serves.
// It reads the screen, a window or a bitmap file and hands the recognition to Debian's tesseract,
// run as a program. Every failure is a COMException with HResult 0x80040000 + its code:
//   400 a member was called outside Init ... Term    401 a bad argument (Build mode, TextType)
//   402 the font dialog was cancelled                 403 no font database: Build it first
//   404 the bitmap file is missing or unreadable      405 the window is not there
//   406 the tesseract program cannot be run           407 the rectangle is empty or off the screen
//   408 a Bmp result needs Dest                       409 tesseract failed on the image
//   410 the result file cannot be written             411 Init was called again before Term
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;

namespace OCR
{
    [ComImport, Guid("5B0E2C1A-8D47-4F36-9E21-7C3A6B5D4E10"), CoClass(typeof(SDKClass))]
    public interface SDK
    {
        void Init();
        void Term();
        void Build(int mode);
        void ReadFile(string name);
        void ReadScreen(int x, int y, int w, int h);
        void ReadDesktopWindow();
        void ReadLargestWindow();
        void ReadWindow(int handle);
        void ReadTopWindow(string className, string caption);
        void ReadDeepWindow(string className, string caption);
        string Text { get; }
        string Dest { get; set; }
        int TextType { get; set; }
        int Flags { get; set; }
    }

    public class SDKClass : SDK
    {
        const int NotInSession = 400, BadArgument = 401, DialogCancelled = 402, NoFontBase = 403,
            BadBitmap = 404, NoWindow = 405, NoTesseract = 406, BadRectangle = 407, NoDest = 408,
            TesseractFailed = 409, CannotWrite = 410, InitTwice = 411;
        const int Bol = 0x100, Eol = 0x200, Space = 0x400, Char = 0x800, Font = 0x1000,
            CharHex = 0x2000, CharFont = 0x4000, CharColor = 0x8000;
        const int Scale = 3;

        bool session;
        string text = "", dest = "";
        int textType, flags;

        static string FontBase
        {
            get { return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "OCR.fontbase"); }
        }

        public string Text { get { Check(); return text; } }
        public string Dest { get { Check(); return dest; } set { Check(); dest = value ?? ""; } }
        public int TextType { get { Check(); return textType; } set { Check(); textType = value; } }
        public int Flags { get { Check(); return flags; } set { Check(); flags = value; } }

        static COMException Fail(int code, string message)
        {
            return new COMException(message, unchecked((int)0x80040000) + code);
        }

        void Check()
        {
            if (!session)
                throw Fail(NotInSession, "The OCR component is not initialized: call Init first");
        }

        public void Init()
        {
            if (session)
                throw Fail(InitTwice, "Init was called again before Term");
            try
            {
                Tesseract("--version");
            }
            catch (Exception e)
            {
                throw Fail(NoTesseract, "The tesseract program cannot be run: " + e.Message);
            }
            session = true;
        }

        public void Term()
        {
            Check();
            session = false;
        }

        public void Build(int mode)
        {
            Check();
            string[] families;
            if (mode == 0)
                families = FontFamily.Families.Select(f => f.Name).ToArray();
            else if (mode == 1)
            {
                using (var dialog = new FontDialog())
                {
                    if (dialog.ShowDialog() != DialogResult.OK)
                        throw Fail(DialogCancelled, "The font dialog was cancelled: no font database was built");
                    families = new[] { dialog.Font.FontFamily.Name };
                }
            }
            else
                throw Fail(BadArgument, "Build takes 0 (all fonts) or 1 (font dialog), not " + mode);
            File.WriteAllLines(FontBase, families);
        }

        public void ReadFile(string name)
        {
            var families = Begin();
            Bitmap image;
            try
            {
                using (var file = Image.FromFile(name))
                    image = new Bitmap(file);
            }
            catch (Exception e)
            {
                throw Fail(BadBitmap, "The bitmap file " + name + " cannot be read: " + e.Message);
            }
            Recognize(image, families);
        }

        public void ReadScreen(int x, int y, int w, int h)
        {
            var families = Begin();
            Recognize(Capture(new Rectangle(x, y, w, h)), families);
        }

        public void ReadDesktopWindow()
        {
            var families = Begin();
            Recognize(Capture(X11.Bounds(X11.Root)), families);
        }

        public void ReadWindow(int handle)
        {
            var families = Begin();
            var window = new IntPtr(handle);
            if (!X11.Descendants(X11.Root).Contains(window))
                throw Fail(NoWindow, "There is no window " + handle);
            Recognize(Capture(X11.Bounds(window)), families);
        }

        public void ReadTopWindow(string className, string caption)
        {
            var families = Begin();
            Recognize(Capture(X11.Bounds(Find(X11.Children(X11.Root), className, caption))), families);
        }

        public void ReadDeepWindow(string className, string caption)
        {
            var families = Begin();
            Recognize(Capture(X11.Bounds(Find(X11.Descendants(X11.Root), className, caption))), families);
        }

        public void ReadLargestWindow()
        {
            var families = Begin();
            IntPtr focus = X11.Focus();
            if (!X11.Descendants(X11.Root).Contains(focus))
                throw Fail(NoWindow, "No window has the focus");
            IntPtr largest = focus;
            foreach (IntPtr window in X11.Descendants(focus).Where(X11.Viewable))
            {
                Rectangle r = X11.Bounds(window), best = X11.Bounds(largest);
                if (largest == focus || r.Width * r.Height > best.Width * best.Height)
                    largest = window;
            }
            Recognize(Capture(X11.Bounds(largest)), families);
        }

        /// <summary>Checks the session and the font database, which every Read needs.</summary>
        string[] Begin()
        {
            Check();
            if (!File.Exists(FontBase))
                throw Fail(NoFontBase, "There is no font database: build it first");
            if (textType < 0 || textType > 4)
                throw Fail(BadArgument, "TextType takes 0 to 4, not " + textType);
            if (textType == 4 && dest == "")
                throw Fail(NoDest, "A Bmp result needs a file name in Dest");
            return File.ReadAllLines(FontBase);
        }

        static IntPtr Find(IEnumerable<IntPtr> windows, string className, string caption)
        {
            foreach (IntPtr window in windows.Where(X11.Viewable))
            {
                string[] classes = X11.ClassOf(window);
                if ((string.IsNullOrEmpty(className) || classes.Any(c => string.Equals(c, className, StringComparison.OrdinalIgnoreCase)))
                    && (string.IsNullOrEmpty(caption) || string.Equals(X11.NameOf(window), caption, StringComparison.OrdinalIgnoreCase)))
                    return window;
            }
            throw Fail(NoWindow, "There is no window of class \"" + className + "\" and caption \"" + caption + "\"");
        }

        static Bitmap Capture(Rectangle area)
        {
            Rectangle r = Rectangle.Intersect(area, X11.Bounds(X11.Root));
            if (area.Width <= 0 || area.Height <= 0 || r.Width <= 0 || r.Height <= 0)
                throw Fail(BadRectangle, "The rectangle " + area + " is empty or off the screen");
            var image = new Bitmap(r.Width, r.Height);
            using (var g = Graphics.FromImage(image))
                g.CopyFromScreen(r.Location, Point.Empty, r.Size);
            return image;
        }

        static string Tesseract(string arguments)
        {
            var start = new ProcessStartInfo("tesseract", arguments)
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
                RedirectStandardError = true,
            };
            using (var process = Process.Start(start))
            {
                var error = process.StandardError.ReadToEndAsync();
                string output = process.StandardOutput.ReadToEnd();
                process.WaitForExit();
                if (process.ExitCode != 0)
                    throw Fail(TesseractFailed, "tesseract failed: " + error.Result);
                return output;
            }
        }

        class Word
        {
            public string Line, Text;
            public Rectangle Box;
        }

        /// <summary>Reads the image with tesseract and makes the result of the TextType.</summary>
        void Recognize(Bitmap image, string[] families)
        {
            string png = Path.Combine(Path.GetTempPath(), "ocr-" + Guid.NewGuid().ToString("N") + ".png");
            var words = new List<Word>();
            try
            {
                using (var scaled = new Bitmap(image.Width * Scale, image.Height * Scale))
                {
                    using (var g = Graphics.FromImage(scaled))
                    {
                        g.InterpolationMode = InterpolationMode.HighQualityBicubic;
                        g.DrawImage(image, 0, 0, scaled.Width, scaled.Height);
                    }
                    scaled.Save(png, ImageFormat.Png);
                }
                // tsv columns: level page block par line word left top width height conf text
                foreach (string row in Tesseract("\"" + png + "\" stdout tsv").Split('\n').Skip(1))
                {
                    string[] c = row.TrimEnd('\r').Split('\t');
                    if (c.Length < 12 || c[0] != "5" || c[11].Trim() == "")
                        continue;
                    int[] n = c.Take(10).Select(int.Parse).ToArray();
                    words.Add(new Word
                    {
                        Line = c[2] + "." + c[3] + "." + c[4],
                        Text = c[11].Trim(),
                        Box = Rectangle.FromLTRB(n[6] / Scale, n[7] / Scale,
                            (n[6] + n[8] + Scale - 1) / Scale, (n[7] + n[9] + Scale - 1) / Scale),
                    });
                }
            }
            finally
            {
                File.Delete(png);
            }
            var lines = words.GroupBy(w => w.Line).Select(g => g.ToList()).ToList();
            string plain = string.Join(Environment.NewLine, lines.Select(l => string.Join(" ", l.Select(w => w.Text))));
            if (textType == 0 || textType == 4)
                text = plain;
            else if (textType == 1)
                text = Rtf(plain);
            else
            {
                var items = Items(lines, image, families);
                text = textType == 2
                    ? string.Join(Environment.NewLine, items.Select(i => i.Key == "Line" ? "Line " + i.Value
                        : "  " + (i.Value == "" ? i.Key : i.Key + " " + i.Value)))
                    : string.Concat(items.SelectMany(Records));
            }
            try
            {
                if (textType == 4)
                {
                    using (var g = Graphics.FromImage(image))
                    using (var pen = new Pen(Color.Red))
                        foreach (Word w in words)
                            g.DrawRectangle(pen, w.Box.X - 1, w.Box.Y - 1, w.Box.Width + 1, w.Box.Height + 1);
                    image.Save(dest, ImageFormat.Bmp);
                }
                else if (dest != "")
                    File.WriteAllText(dest, text);
            }
            catch (Exception e)
            {
                throw Fail(CannotWrite, "The result cannot be written to " + dest + ": " + e.Message);
            }
            finally
            {
                image.Dispose();
            }
        }

        static string Rtf(string plain)
        {
            var rtf = new StringBuilder(@"{\rtf1\ansi\deff0{\fonttbl{\f0 Courier New;}}\f0\fs20 ");
            foreach (char c in plain.Replace(Environment.NewLine, "\n"))
            {
                if (c == '\n') rtf.Append("\\par\n");
                else if (c == '\\' || c == '{' || c == '}') rtf.Append('\\').Append(c);
                else if (c > 127) rtf.Append("\\u").Append((short)c).Append('?');
                else rtf.Append(c);
            }
            return rtf.Append("\\par\n}").ToString();
        }

        /// <summary>The Verbose and Binary items: each line's text, and what each flag set adds.</summary>
        List<KeyValuePair<string, string>> Items(List<List<Word>> lines, Bitmap image, string[] families)
        {
            var items = new List<KeyValuePair<string, string>>();
            Action<string, string> add = (key, value) => items.Add(new KeyValuePair<string, string>(key, value));
            foreach (var line in lines)
            {
                string lineText = string.Join(" ", line.Select(w => w.Text));
                add("Line", lineText);
                if ((flags & Bol) != 0) add("Bol", "");
                if ((flags & Font) != 0)
                    add("Font", MatchFont(lineText, line.Select(w => w.Box).Aggregate(Rectangle.Union), families));
                for (int i = 0; i < line.Count; i++)
                {
                    Word w = line[i];
                    if (i > 0 && (flags & Space) != 0) add("Space", "");
                    string wordFont = (flags & CharFont) != 0 ? MatchFont(w.Text, w.Box, families) : "";
                    for (int k = 0; k < w.Text.Length; k++)
                    {
                        char c = w.Text[k];
                        if ((flags & Char) != 0) add("Char", c.ToString());
                        if ((flags & CharHex) != 0) add("CharHex", ((int)c).ToString("X4"));
                        if ((flags & CharFont) != 0) add("CharFont", wordFont);
                        if ((flags & CharColor) != 0)
                        {
                            var slice = new Rectangle(w.Box.X + w.Box.Width * k / w.Text.Length, w.Box.Y,
                                Math.Max(1, w.Box.Width / w.Text.Length), w.Box.Height);
                            Color ink = Ink(image, slice, Background(image, w.Box));
                            add("CharColor", "#" + (ink.ToArgb() & 0xFFFFFF).ToString("X6"));
                        }
                    }
                }
                if ((flags & Eol) != 0) add("Eol", "");
            }
            return items;
        }

        /// <summary>A Binary item: records of 32 characters, the key in 10 and the value in 22.</summary>
        static IEnumerable<string> Records(KeyValuePair<string, string> item)
        {
            string value = item.Value;
            do
            {
                string part = value.Length > 22 ? value.Substring(0, 22) : value;
                value = value.Substring(part.Length);
                yield return item.Key.PadRight(10) + part.PadRight(22);
            } while (value != "");
        }

        static IEnumerable<Point> Pixels(Bitmap image, Rectangle area)
        {
            area.Intersect(new Rectangle(Point.Empty, image.Size));
            for (int y = area.Top; y < area.Bottom; y++)
                for (int x = area.Left; x < area.Right; x++)
                    yield return new Point(x, y);
        }

        static Color Background(Bitmap image, Rectangle box)
        {
            return Pixels(image, box).GroupBy(p => image.GetPixel(p.X, p.Y).ToArgb())
                .OrderByDescending(g => g.Count()).Select(g => Color.FromArgb(g.Key)).DefaultIfEmpty(Color.White).First();
        }

        /// <summary>The ink colour: the pixel of the area that differs most from the background.</summary>
        static Color Ink(Bitmap image, Rectangle area, Color background)
        {
            Func<Color, int> distance = c => Math.Abs(c.R - background.R) + Math.Abs(c.G - background.G) + Math.Abs(c.B - background.B);
            return Pixels(image, area).Select(p => image.GetPixel(p.X, p.Y))
                .OrderByDescending(distance).DefaultIfEmpty(background).First();
        }

        /// <summary>
        /// The family of the font database whose rendering of the text, scaled to the box's height,
        /// comes closest to the box's width.
        /// </summary>
        static string MatchFont(string text, Rectangle box, string[] families)
        {
            string best = families.FirstOrDefault() ?? "";
            double bestDifference = double.MaxValue;
            foreach (string family in families)
            {
                Rectangle ink;
                try
                {
                    using (var font = new System.Drawing.Font(family, Math.Max(8, box.Height), GraphicsUnit.Pixel))
                        ink = InkBox(text, font);
                }
                catch (ArgumentException)
                {
                    continue;
                }
                if (ink.Height == 0)
                    continue;
                double difference = Math.Abs((double)ink.Width * box.Height / ink.Height - box.Width);
                if (difference < bestDifference)
                {
                    bestDifference = difference;
                    best = family;
                }
            }
            return best;
        }

        static Rectangle InkBox(string text, System.Drawing.Font font)
        {
            Size size = TextRenderer.MeasureText(text, font);
            using (var bitmap = new Bitmap(size.Width + 4, size.Height + 4))
            {
                using (var g = Graphics.FromImage(bitmap))
                {
                    g.Clear(Color.White);
                    g.DrawString(text, font, Brushes.Black, 2, 2);
                }
                var ink = Pixels(bitmap, new Rectangle(Point.Empty, bitmap.Size))
                    .Where(p => bitmap.GetPixel(p.X, p.Y).R < 128).ToList();
                if (ink.Count == 0)
                    return Rectangle.Empty;
                return Rectangle.FromLTRB(ink.Min(p => p.X), ink.Min(p => p.Y), ink.Max(p => p.X) + 1, ink.Max(p => p.Y) + 1);
            }
        }
    }

    /// <summary>The X11 calls that find windows and their places on the screen.</summary>
    static class X11
    {
        [StructLayout(LayoutKind.Sequential)]
        struct XWindowAttributes
        {
            public int x, y, width, height, border_width, depth;
            public IntPtr visual, root;
            public int c_class, bit_gravity, win_gravity, backing_store;
            public IntPtr backing_planes, backing_pixel;
            public int save_under;
            public IntPtr colormap;
            public int map_installed, map_state;
            public IntPtr all_event_masks, your_event_mask, do_not_propagate_mask;
            public int override_redirect;
            public IntPtr screen;
        }

        [StructLayout(LayoutKind.Sequential)]
        struct XClassHint
        {
            public IntPtr res_name, res_class;
        }

        [DllImport("libX11")] static extern IntPtr XOpenDisplay(IntPtr name);
        [DllImport("libX11")] static extern IntPtr XDefaultRootWindow(IntPtr display);
        [DllImport("libX11")] static extern int XQueryTree(IntPtr display, IntPtr window, out IntPtr root, out IntPtr parent, out IntPtr children, out int count);
        [DllImport("libX11")] static extern int XGetWindowAttributes(IntPtr display, IntPtr window, out XWindowAttributes attributes);
        [DllImport("libX11")] static extern int XTranslateCoordinates(IntPtr display, IntPtr from, IntPtr to, int x, int y, out int toX, out int toY, out IntPtr child);
        [DllImport("libX11")] static extern int XFetchName(IntPtr display, IntPtr window, out IntPtr name);
        [DllImport("libX11")] static extern int XGetClassHint(IntPtr display, IntPtr window, out XClassHint hint);
        [DllImport("libX11")] static extern int XGetInputFocus(IntPtr display, out IntPtr focus, out int revertTo);
        [DllImport("libX11")] static extern int XFree(IntPtr data);

        static IntPtr display;

        static IntPtr Display
        {
            get
            {
                if (display == IntPtr.Zero)
                    display = XOpenDisplay(IntPtr.Zero);
                return display;
            }
        }

        public static IntPtr Root { get { return XDefaultRootWindow(Display); } }

        public static IntPtr Focus()
        {
            IntPtr focus;
            int revertTo;
            XGetInputFocus(Display, out focus, out revertTo);
            return focus;
        }

        /// <summary>The children of a window, topmost first.</summary>
        public static List<IntPtr> Children(IntPtr window)
        {
            IntPtr root, parent, children;
            int count;
            var list = new List<IntPtr>();
            if (XQueryTree(Display, window, out root, out parent, out children, out count) == 0)
                return list;
            for (int i = count - 1; i >= 0; i--)
                list.Add(Marshal.ReadIntPtr(children, i * IntPtr.Size));
            if (children != IntPtr.Zero)
                XFree(children);
            return list;
        }

        /// <summary>All windows below a window at any depth, each before its own children.</summary>
        public static List<IntPtr> Descendants(IntPtr window)
        {
            var list = new List<IntPtr>();
            foreach (IntPtr child in Children(window))
            {
                list.Add(child);
                list.AddRange(Descendants(child));
            }
            return list;
        }

        public static bool Viewable(IntPtr window)
        {
            XWindowAttributes a;
            return XGetWindowAttributes(Display, window, out a) != 0 && a.map_state == 2;
        }

        /// <summary>The window's rectangle in screen coordinates.</summary>
        public static Rectangle Bounds(IntPtr window)
        {
            XWindowAttributes a;
            int x, y;
            IntPtr child;
            XGetWindowAttributes(Display, window, out a);
            XTranslateCoordinates(Display, window, Root, 0, 0, out x, out y, out child);
            return new Rectangle(x, y, a.width, a.height);
        }

        public static string NameOf(IntPtr window)
        {
            IntPtr name;
            if (XFetchName(Display, window, out name) == 0 || name == IntPtr.Zero)
                return "";
            string s = Marshal.PtrToStringAnsi(name);
            XFree(name);
            return s;
        }

        /// <summary>The name and class of WM_CLASS.</summary>
        public static string[] ClassOf(IntPtr window)
        {
            XClassHint hint;
            if (XGetClassHint(Display, window, out hint) == 0)
                return new string[0];
            var pointers = new[] { hint.res_name, hint.res_class }.Where(p => p != IntPtr.Zero).ToArray();
            string[] classes = pointers.Select(p => Marshal.PtrToStringAnsi(p)).ToArray();
            foreach (IntPtr p in pointers)
                XFree(p);
            return classes;
        }
    }
}

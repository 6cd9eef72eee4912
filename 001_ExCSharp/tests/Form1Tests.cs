// Tests of 001_ExCSharp, run through Form1 as the program shows it.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

namespace ExCSharp.Tests
{
    /// <summary>
    /// xUnit builds a new instance of this class for each test, so every test gets its own Form1,
    /// shown here and closed in Dispose.
    /// </summary>
    public class Form1Tests : IDisposable
    {
        /// <summary>
        /// Placing the form by hand at the screen's top-left corner gives it the same place in
        /// every run.
        /// </summary>
        readonly Form1 form = new Form1 { StartPosition = FormStartPosition.Manual, Location = Point.Empty };

        public Form1Tests()
        {
            // The relative names used below (OCR.fontbase, text.txt, image.bmp) resolve against
            // the current directory, so it is set to the folder of the test binary.
            Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory;
            form.Show();
            // Lets the form handle its show and paint messages before the first click.
            Ui.Pump();
        }

        public void Dispose()
        {
            form.Close();
        }

        string Label { get { return form.Controls["text"].Text; } }

        void Click(string button)
        {
            // Fails the test if the click opened any message box, and the assertion output then
            // lists each caption and text.
            Assert.Empty(Ui.Click((Button)form.Controls[button]));
        }

        [Fact]
        public void RecognizeNeedsTheFontDatabaseThatBuildMakes()
        {
            // With neither file present, Recognize must report the missing database and write no
            // text file; after Build, the same click must succeed.
            File.Delete("OCR.fontbase");
            File.Delete("text.txt");
            Click("Recognize");
            Assert.Contains("build it first", Label);
            Assert.False(File.Exists("text.txt"));

            Click("Build");
            Click("Recognize");
            Assert.True(File.Exists("text.txt"));
            Assert.Contains("Build font database", Label);
        }

        [Fact]
        public void RecognizeReadsTheScreenAreaIntoTheLabelAndTextFile()
        {
            Click("Build");
            Click("Recognize");
            Assert.Contains("Build font database", Label);
            using (var image = Image.FromFile("image.bmp"))
                Assert.Equal(new Size(640, 480), image.Size);
            // The label and the text file must hold the same recognized text.
            Assert.Equal(Label, File.ReadAllText("text.txt"));

            // Each read frees its copy of the screen (640 x 480 x 4 bytes) before the next.
            long before = Process.GetCurrentProcess().WorkingSet64;
            for (int i = 0; i < 10; i++)
                Click("Recognize");
            GC.Collect();
            GC.WaitForPendingFinalizers();
            long after = Process.GetCurrentProcess().WorkingSet64;
            // The bound is five screen copies: 5 × 640 × 480 × 4 = 6,144,000 bytes of growth
            // allowed over ten reads.
            Assert.True(after - before < 5 * 640 * 480 * 4, "grew by " + (after - before));
        }
    }

    /// <summary>Clicks through the program's windows, answering the dialogs that open.</summary>
    static class Ui
    {
        public static void Pump(int milliseconds = 300)
        {
            // With the default of 300 ms, this runs 15 rounds of handling queued messages and then
            // sleeping 20 ms.
            for (int i = 0; i < milliseconds / 20; i++)
            {
                Application.DoEvents();
                Thread.Sleep(20);
            }
        }

        /// <summary>
        /// Clicks a button. Each modal window that opens meanwhile is answered with its OK button;
        /// a message box's caption and text are given back.
        /// </summary>
        public static List<string> Click(Button button)
        {
            var messages = new List<string>();
            // PerformClick runs synchronously, and a modal dialog it opens runs its own message
            // loop. That loop still fires this timer's Tick, so the handler can answer the dialog
            // from inside the click.
            var timer = new System.Windows.Forms.Timer { Interval = 300 };
            timer.Tick += (sender, e) =>
            {
                // The list is copied first because closing a dialog changes Application.OpenForms
                // while it is being enumerated.
                foreach (Form dialog in Application.OpenForms.Cast<Form>().Where(f => f.Modal && f.Visible).ToList())
                {
                    // Only a dialog with a private msgbox_text field counts as a message box and
                    // has its caption and text recorded.
                    FieldInfo text = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                    if (text != null)
                        messages.Add(dialog.Text + ": " + text.GetValue(dialog));
                    Button ok = dialog.Controls.OfType<Button>().FirstOrDefault(b => b.Text == "OK");
                    // A dialog with no OK button is closed instead.
                    if (ok != null)
                        ok.PerformClick();
                    else
                        dialog.Close();
                }
            };
            timer.Start();
            button.PerformClick();
            timer.Stop();
            // Lets the messages the click posted be handled before the caller reads the form.
            Pump();
            return messages;
        }
    }
}

// Stand-in for WordPad (write.exe), the host program that VBOCR starts with Shell to show a result:
// a window that shows the file named on its command line, as RTF where the file is RTF, else as text.
using System;
using System.IO;
using System.Windows.Forms;

namespace WordPad
{
    static class Write
    {
        [STAThread]
        static void Main(string[] args)
        {
            var box = new RichTextBox { Dock = DockStyle.Fill, ReadOnly = true };
            var form = new Form { Text = args.Length > 0 ? args[0] + " - write" : "write", Width = 640, Height = 480 };
            form.Controls.Add(box);
            if (args.Length > 0)
            {
                string content = File.ReadAllText(args[0]);
                if (content.StartsWith(@"{\rtf"))
                    box.Rtf = content;
                else
                    box.Text = content;
            }
            Application.Run(form);
        }
    }
}

/*
 * A window with two buttons that drive the OCR SDK. Build asks the SDK to build its font database.
 * Recognize copies a fixed 640x480 region of the desktop through GDI into a bitmap and saves it as
 * image.bmp. A fresh SDK object then reads that file, shows the recognized text in the label and
 * writes it to text.txt. Each handler creates its own SDK object, calls Init before any other call
 * and calls Term at the end.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.ComponentModel;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using System.IO;
using OCR;

namespace ExCSharp
{
	/// <summary>
	/// Demonstrates how to call the OCR SDK library from C#.
	/// This program captures the computer screen and recognizes it with the OCR SDK.
	/// </summary>
	public class Form1 : System.Windows.Forms.Form
	{
        private System.Windows.Forms.Button Build;
        private System.Windows.Forms.Button Recognize;
        private System.Windows.Forms.Label text;
        private System.ComponentModel.Container components = null;
        /// <summary>
        /// Raster operation code passed to BitBlt.
        /// </summary>
        const int SRCCOPY = 13369376; // (DWORD) dest = source

        [DllImport("user32.dll")]
        static extern IntPtr GetDesktopWindow();

        [DllImport("user32.dll")]
        static extern IntPtr GetDC(IntPtr hwnd);

        [DllImport("user32.dll")]
        static extern int ReleaseDC(IntPtr hwnd, IntPtr hDC);

        [DllImport("gdi32.dll")]
        static extern IntPtr CreateCompatibleDC(IntPtr hDC);

        [DllImport("gdi32.dll")]
        static extern bool DeleteDC(IntPtr hDC);

        [DllImport("gdi32.dll")]
        static extern bool DeleteObject(IntPtr obj);

        [DllImport("gdi32.dll")]
        static extern IntPtr CreateCompatibleBitmap(IntPtr hDC, int nWidth, int nHeight);

        [DllImport("gdi32.dll")]
        static extern IntPtr SelectObject(IntPtr hdc, IntPtr obj);

        [DllImport("gdi32.dll")]
        static extern IntPtr BitBlt(IntPtr destHDC, int destX, int destY,
            int destW, int destH, IntPtr srcHDC, int srcX, int srcY, uint op);

		public Form1()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();


            // The label shows these instructions until a handler replaces them with OCR output or
            // an error message.
            text.Text = "First, please click the \"Build\" button to create a font database which is required for OCR\n" +
                        "Then, click \"Recognize\" to capture an area (0,0) - (640,480) and OCR recognize it";
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			// Managed components are released only on an explicit Dispose, not during
			// finalization.
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            this.Recognize = new System.Windows.Forms.Button();
            this.text = new System.Windows.Forms.Label();
            this.Build = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // Recognize
            // 
            this.Recognize.Location = new System.Drawing.Point(152, 8);
            this.Recognize.Name = "Recognize";
            this.Recognize.TabIndex = 1;
            this.Recognize.Text = "&Recognize";
            this.Recognize.Click += new EventHandler(Recognize_Click);
            // 
            // text
            // 
            this.text.Location = new System.Drawing.Point(8, 48);
            this.text.Name = "text";
            this.text.Size = new System.Drawing.Size(712, 208);
            this.text.TabIndex = 1;
            // 
            // Build
            // 
            this.Build.Location = new System.Drawing.Point(16, 8);
            this.Build.Name = "Build";
            this.Build.Size = new System.Drawing.Size(120, 23);
            this.Build.TabIndex = 0;
            this.Build.Text = "&Build font database";
            this.Build.Click += new EventHandler(Build_Click);
            // 
            // Form1
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(728, 266);
            this.Controls.AddRange(new System.Windows.Forms.Control[] { this.Build, this.text, this.Recognize });
            this.Name = "Form1";
            this.Text = "OCRSDK C# Sample";
            this.ResumeLayout(false);

        }
        #endregion
 
		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		[STAThread]
		static void Main() 
		{
			Application.Run(new Form1());
		}


        private void Recognize_Click(object sender, System.EventArgs e)
        {
            // The source rectangle is in screen coordinates; w and h size both the bitmap and the
            // copy.
            int x = 0;
            int y = 0;
            int w = 640;
            int h = 480; 

            // get screen data
            IntPtr hdcSrc = GetDesktopWindow();
            // This device context belongs to the desktop window and is released against that same
            // handle further down.
            IntPtr hdc = GetDC(hdcSrc);
            IntPtr hdcDest = CreateCompatibleDC(hdc);

            IntPtr bmp = CreateCompatibleBitmap(hdc, w, h);
            // Selecting the bitmap into the memory DC makes BitBlt draw into it; the previous
            // bitmap is kept so it can be put back.
            IntPtr oldBmp = SelectObject(hdcDest, bmp);

            BitBlt(hdcDest, 0, 0, w, h, hdc, x, y, SRCCOPY);

            // Putting the old bitmap back deselects the capture, and SelectObject returns the
            // capture's handle.
            bmp = SelectObject(hdcDest, oldBmp);
            DeleteDC(hdcDest);
            ReleaseDC(hdcSrc, hdc);

            // save screen data
            Bitmap image = Image.FromHbitmap(bmp);
            // FromHbitmap has built a separate GDI+ bitmap, so the GDI handle can be freed here.
            DeleteObject(bmp);
            String FileName = "image.bmp";
            // The relative name resolves against the working directory and overwrites any earlier
            // capture; ReadFile uses the same name.
            image.Save(FileName, ImageFormat.Bmp);
            image.Dispose();

            // ocr screen data
            OCR.SDK m_SDK = new SDKClass();
            // A failure in Init, ReadFile or the text file write is shown in the label instead of
            // ending the program.
            try
            {
                m_SDK.Init();
                m_SDK.ReadFile(FileName);
                text.Text = m_SDK.Text;

                // Save the recognized screen to a text file.
                StreamWriter textFile = File.CreateText("text.txt");
                textFile.Write(m_SDK.Text);
                textFile.Close();
            }
            catch (Exception exception)
            {
                text.Text = exception.Message;
            }
            // Term runs after both success and failure, and any exception it throws is ignored.
            try
            {
                m_SDK.Term();
            }
            catch { }
        }

        private void Build_Click(object sender, System.EventArgs e)
        {
            // build font database
            OCR.SDK m_SDK = new SDKClass();
            try
            {
                m_SDK.Init();
                // Any exception from Init or Build replaces the label text with its message.
                m_SDK.Build(1);
            }
            catch (Exception exception)
            {
                text.Text = exception.Message;
            }
            try
            {
                m_SDK.Term();
            }
            catch { }
        }
	}
}

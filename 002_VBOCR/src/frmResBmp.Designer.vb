Option Strict Off
Option Explicit On
Partial Class frmResBmp
#Region "Windows Form Designer generated code "
	Public WithEvents Picture2 As System.Windows.Forms.PictureBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Picture2 = New System.Windows.Forms.PictureBox()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Picture2
        '
        Me.Picture2.Location = New System.Drawing.Point(0, 0)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Picture2.TabIndex = 0
        Me.Picture2.TabStop = False
        '
        'frmResBmp
        '
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(480, 360)
        Me.Controls.Add(Me.Picture2)
        Me.Name = "frmResBmp"
        Me.Text = "Result Bitmap"
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class

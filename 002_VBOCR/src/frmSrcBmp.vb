Option Strict Off
Option Explicit On
Partial Friend Class frmSrcBmp
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	''' <summary>
	''' Mono's double-buffered PictureBox paints no 24-bit bitmap, so this one paints straight to
	''' the window.
	''' </summary>
	Friend Class PictureBox
		Inherits System.Windows.Forms.PictureBox

		Public Sub New()
			MyBase.New()
			DoubleBuffered = False
		End Sub
	End Class

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmSrcBmp

    Public Shared Property DefInstance() As frmSrcBmp
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_vb6FormDefInstance = New frmSrcBmp()
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region 
End Class

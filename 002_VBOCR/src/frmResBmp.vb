Option Strict Off
Option Explicit On
Partial Friend Class frmResBmp
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

#Region "Upgrade Support "
    ''' <summary>
    ''' Holds the one form that DefInstance hands out; it stays Nothing until the first read or an
    ''' explicit set.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmResBmp

    Public Shared Property DefInstance() As frmResBmp
        Get
            ' A closed form is disposed, so a read after Close builds a fresh form instead of
            ' returning the dead one.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_vb6FormDefInstance = New frmResBmp()
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region 
End Class

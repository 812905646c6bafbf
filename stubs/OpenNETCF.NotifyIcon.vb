' Stand-in for the phone's tray icon (OpenNETCF.Windows.Forms.NotifyIcon), handed on to Windows Forms' NotifyIcon.
Namespace OpenNETCF.Windows.Forms

    Public Class NotifyIcon
        Private ReadOnly icon As New System.Windows.Forms.NotifyIcon

        Public Property Text As String
            Get
                Return icon.Text
            End Get
            Set(ByVal value As String)
                icon.Text = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return icon.Visible
            End Get
            Set(ByVal value As Boolean)
                icon.Visible = value
            End Set
        End Property
    End Class

End Namespace

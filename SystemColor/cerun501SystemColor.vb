' SystemColor's part of the common module: here cx1 to cx5 are the event checkboxes of Form1.
Partial Module cerun501
    Public cx1, cx2, cx3, cx4, cx5 As CheckBox
    Public b1, b2, b3, b4, b5, b6 As Button

    Public Declare Function SendMessage Lib "Coredll" Alias "SendMessageW" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' settings.ini: the five event checkboxes, then whether ColorServer keeps running (checkx).
    ''' </summary>
    Public Sub lesenx()
        On Error Resume Next
        Pfad = apath()
        Dim ds As System.IO.StreamReader
        Dim Datei4 As String = Pfad & "settings.ini"
        ds = New System.IO.StreamReader(Datei4, System.Text.Encoding.Default)
        cx1.Checked = ds.ReadLine()
        cx2.Checked = ds.ReadLine()
        cx3.Checked = ds.ReadLine()
        cx4.Checked = ds.ReadLine()
        cx5.Checked = ds.ReadLine()
        checkx = ds.ReadLine()
        ds.Close()
    End Sub

    ''' <summary>
    ''' Writes settings.ini in the order lesenx reads it.
    ''' </summary>
    Public Sub speichernx()
        On Error Resume Next
        Pfad = apath()
        Dim ds As System.IO.StreamWriter
        ds = System.IO.File.CreateText(Pfad & "settings.ini")
        ds.WriteLine(cx1.Checked)
        ds.WriteLine(cx2.Checked)
        ds.WriteLine(cx3.Checked)
        ds.WriteLine(cx4.Checked)
        ds.WriteLine(cx5.Checked)
        ds.WriteLine(checkx)
        ds.Close()
    End Sub

    ''' <summary>
    ''' A VGA screen draws the form at twice the 96 dots per inch it is laid out for.
    ''' </summary>
    Public Function vga() As Boolean
        Dim g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
        vga = g.DpiX >= 192
        g.Dispose()
    End Function

    Public Sub MsgBoxB(ByVal text As Object, ByVal style As Object, ByVal title As Object)
        msgBeep(style)
        MsgBox(text, style, title)
    End Sub
End Module

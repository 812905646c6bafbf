' ColorServer's part of the common module: here cx1 to cx5 are the event flags read from settings.ini.
Partial Module cerun501
    Public cx1, cx2, cx3, cx4, cx5 As Boolean

    ''' <summary>
    ''' The six lines of settings.ini are read in this fixed order and turned into Booleans. If the
    ''' file or a line cannot be read or converted, that step is skipped and the flag keeps its
    ''' earlier value.
    ''' </summary>
    Public Sub lesenx()
        On Error Resume Next
        Pfad = apath()
        Dim ds As System.IO.StreamReader
        Dim Datei4 As String
        Datei4 = Pfad & "settings.ini"
        ds = New System.IO.StreamReader(Datei4, System.Text.Encoding.Default)
        cx1 = ds.ReadLine()
        cx2 = ds.ReadLine()
        cx3 = ds.ReadLine()
        cx4 = ds.ReadLine()
        cx5 = ds.ReadLine()
        checkx = ds.ReadLine()
        ds.Close()




    End Sub
End Module

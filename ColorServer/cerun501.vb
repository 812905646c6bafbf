''' <summary>
''' Module of shared globals and helpers for a Windows CE program, built around P/Invoke calls into
''' coredll for starting processes, window ordering, mouse input, power status, system time and
''' beeps. readSprache fills Sprache, and msgShare, mailTorvirel and wwwTorvirel use it to choose
''' German or English text and URLs. apath returns the program folder ending in a backslash and also
''' stores it in the global Pfad, which schrift and Programminfo use to build file paths. Shellx
''' wraps CreateProcess and is the launch path for ControlPanel, openInternet and Programminfo.
''' </summary>
Module cerun501

    ''' <summary>
    ''' Every name in this declaration is Object; Sprache is 0 for German and 1 otherwise once
    ''' readSprache has run, Share True means demo mode, and Pfad is refreshed by each apath call.
    ''' </summary>
    Public app, exe, ver, Sprache, Sprache2, Sprache3, Share, Pfad As Object, Power As Object, land As Object, maxcount As Object, start, ende As Object
    Public Const MB_ICONHAND = &H10

    Public Const MB_ICONQUESTION = &H20
    Public Const MB_ICONEXCLAMATION = &H30
    Public Const MB_ICONASTERISK = &H40
    Public lat, lon, lat2, lon2, km, km2, kmx1, kmx2 As Double
    Public absender, smstomail, comport, oldnumber, httpkey As String
    Public pid As Integer
    Public Const SWP_NOSIZE = 1
    Public Const SWP_NOMOVE = 2
    ''' <summary>
    ''' SWP_NOMOVE Or SWP_NOSIZE gives 3, so SetWindowPos with these flags keeps position and size
    ''' and changes only the z-order.
    ''' </summary>
    Public Const Flags = SWP_NOMOVE Or SWP_NOSIZE

    Public Const HWND_TOPMOST = -1
    Public Const HWND_MOST = 0
    Public Const HWND_NOTOPMOST = -2
    Public ansicht As Integer
    Public r1, r2, c1, c2, edit, sx, cx As Boolean

    Public Const MOUSEEVENTF_MOVE = &H1
    Public Const MOUSEEVENTF_LEFTDOWN = &H2
    Public checkport As Boolean
    Public checkx As Boolean
    Public lonx, latx, m6, f6 As Object

    ''' <summary>
    ''' Every pointer argument is declared as Integer, so callers such as Shellx pass 0 for each
    ''' optional structure.
    ''' </summary>
    Public Declare Function CreateProcess Lib "Coredll.dll" Alias "CreateProcessW" (ByVal lpApplicationName As String, ByVal lpCommandLine As String, ByVal lpProcessAttributes As Integer, ByVal lpThreadAttributes As Integer, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As Integer, ByVal lpStartupInfo As Integer, ByVal lpProcessInformation As Integer) As Integer
    Public Declare Sub Mouse_Event Lib "coredll.dll" Alias "mouse_event" (ByVal dwFlags As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal dwData As Integer, ByVal dwExtraInfo As Integer)
    Public Declare Function shellY Lib "shelly.dll" Alias "shellY" (ByVal lptstr As String) As Integer
    Public Declare Function SetWindowPos Lib "Coredll" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
    Public Declare Function FindWindow Lib "Coredll" Alias "FindWindowW" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Public Declare Function GetUserDefaultLangID Lib "Coredll" Alias "GetUserDefaultLangID" () As Integer
    Public Declare Function DTMFDial Lib "telvotra" (ByVal nummer As Integer) As Integer


    ''' <summary>
    ''' Copies the bundled font from the program folder into the system font folder, but only when
    ''' no file of that name is already there; any copy error is swallowed.
    ''' </summary>
    Public Sub schrift()
        On Error Resume Next
        Pfad = apath()
        Dim fx, ordner As Object
        ' The localized font folder is tried first, then \Windows\fonts; if neither exists nothing
        ' is copied.
        ordner = "\windows\schriftarten"
        If System.IO.Directory.Exists(ordner) = False Then
            ordner = "\Windows\fonts"
        End If
        If System.IO.Directory.Exists(ordner) = False Then
            Exit Sub
        End If

        fx = ordner & "\digiface regular.ttf"
        If System.IO.File.Exists(fx) = False Then
            System.IO.File.Copy(Pfad & "digiface regular.ttf", ordner & "\digiface regular.ttf", True)
        End If

    End Sub
    Public Declare Function MessageBeep Lib "Coredll" (ByVal wType As Integer) As Integer


    ''' <summary>
    ''' Passed ByRef to native code, so field order and sizes, including the Reserved bytes, must
    ''' match the native layout exactly.
    ''' </summary>
    Public Structure SYSTEM_POWER_STATUS
        Public ACLineStatus As Byte
        Public BatteryFlag As Byte
        Public BatteryPercent As Byte
        Public Reserved1 As Byte
        Public BatteryLifeTime As Integer
        Public BatteryFullTime As Integer
        Public Reserved2 As Byte
        Public BackupBatteryFlag As Byte
        Public BackupBatteryPercent As Byte
        Public Reserved3 As Byte
        Public BackupBatteryLifeTime As Integer
        Public BackupBatteryFullTime As Integer
    End Structure


    ''' <summary>
    ''' Passes one of the four icon constants to MessageBeep; any other value leaves x as Nothing,
    ''' which converts to 0 for the call.
    ''' </summary>
    Public Sub msgBeep(ByVal MB As Integer)

        Dim x As Object
        If MB = MB_ICONHAND Then
            x = MB_ICONHAND
        End If

        If MB = MB_ICONQUESTION Then
            x = MB_ICONQUESTION
        End If

        If MB = MB_ICONEXCLAMATION Then
            x = MB_ICONEXCLAMATION
        End If

        If MB = MB_ICONASTERISK Then
            x = MB_ICONASTERISK
        End If
        MessageBeep(x)

    End Sub
    ''' <summary>
    ''' Returns the lowercased text after the last backslash, e.g. "\Storage\My.TXT" gives "my.txt";
    ''' the loop stops one short of the end, so "\a\b\" gives "b\", and a path without any backslash
    ''' returns Nothing.
    ''' </summary>
    Public Function datei12(ByVal dateipfad As Object) As Object
        On Error Resume Next
        Dim x, y, z As Object
        For y = 1 To Len(dateipfad) - 1
            If Mid(dateipfad, y, 1) = "\" Then
                x = LCase(Mid(dateipfad, y + 1, Len(dateipfad)))
            End If
        Next y
        ' A name consisting of one space is reported as empty.
        If x = " " Then
            x = ""
        End If
        Return x
    End Function


    Public Declare Function SetSystemTime Lib "Coredll" Alias "SetSystemTime" (ByRef lpSystemTime As SYSTEMTIME) As Integer


    ''' <summary>
    ''' Eight Shorts in the native SYSTEMTIME order; SetSystemTime reads them by position, so the
    ''' order must not change.
    ''' </summary>
    Public Structure SYSTEMTIME
        Public wYear, wMonth, wDayOfWeek, wDay, wHour, wMinute, wSecond, wMilliseconds As Short
    End Structure



    Public Declare Function GetSystemPowerStatusEx Lib "coredll" (ByRef lpSystemPowerStatus As SYSTEM_POWER_STATUS, ByVal fUpdate As Boolean) As Integer


    ''' <summary>
    ''' Pads a one-character string with a leading zero, so "7" becomes "07"; longer or empty
    ''' strings come back unchanged.
    ''' </summary>
    Public Function lenX(ByVal x As String) As Object

        If Len(x) = 1 Then
            x = "0" & x
        End If
        Return x


    End Function
    ''' <summary>
    ''' Shows the demo notice only when Share is True; a Sprache other than 0 or 1 leaves the
    ''' message empty.
    ''' </summary>
    Public Sub msgShare()
        If Share = False Then Exit Sub
        Dim x As Object
        If Sprache = 0 Then
            x = "Dies ist eine Demoversion, es sind nicht alle Funktionen verfügbar. Es werden nur 3 Datensätze angezeigt. "
        End If
        If Sprache = 1 Then
            x = "This is a Demo version. Not all functions are available. It show only 3 records."
        End If
        MsgBox(x, MB_ICONASTERISK, "Demo...")

    End Sub

    ''' <summary>
    ''' Returns True only when the working area is wider than high, e.g. 320/240 = 1.33 gives True,
    ''' while square or portrait areas give False.
    ''' </summary>
    Public Function quer() As Object

        Dim t As Object


        Dim w As Object
        w = Screen.PrimaryScreen.WorkingArea.Width
        t = Screen.PrimaryScreen.WorkingArea.Height
        Dim x As Object
        Select Case w / t
            Case Is < 1
                x = False
            Case 1
                x = False
            Case Is > 1
                x = True
        End Select

        Return x

    End Function

    ''' <summary>
    ''' Starts the control panel host with "cplmain.cpl,Option1,Option2" as its command line.
    ''' </summary>
    Public Sub ControlPanel(ByVal Option1 As Object, ByVal Option2 As Object)
        Shellx("ctlpnl.exe", "cplmain.cpl," & Option1 & "," & Option2)
    End Sub

    Public Sub Sleep(ByVal zeit As Object)
        System.Threading.Thread.Sleep(zeit)
    End Sub
    Public Sub readSprache()
        On Error Resume Next

        ' The low byte of the language ID is the primary language, and 7 is German, so only German
        ' sets Sprache to 0.
        Sprache = (GetUserDefaultLangID() And 255)
        If Sprache = 7 Then
            Sprache = 0
        Else
            Sprache = 1
        End If
        ' Sprache2 keeps the raw primary language and Sprache3 the full ID including the
        ' sublanguage.
        Sprache2 = (GetUserDefaultLangID() And 255)
        Sprache3 = (GetUserDefaultLangID())

    End Sub
    Public Function apath() As Object

        Dim appName As Object
        ' CodeBase is a URI, so it is turned into a local path before the directory part is taken.
        appName = System.IO.Path.GetDirectoryName(New Uri(System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase).LocalPath)

        'Gehe sicher das die Pfadangabe mit einem \ endet.
        If Mid(appName, Len(appName)) <> "\" Then
            apath = appName & "\"
        Else
            apath = appName
        End If
        ' Side effect: every call also refreshes the global Pfad.
        Pfad = apath
        Return apath



    End Function

    ''' <summary>
    ''' Returns the CreateProcess result, nonzero on success; if the call throws, the error is
    ''' swallowed and the function returns Nothing.
    ''' </summary>
    Public Function Shellx(ByVal Dateiname As String, ByVal optionx As String) As Object
        On Error Resume Next

        Return CreateProcess(Dateiname, optionx, 0, 0, 0, 0, 0, 0, 0, 0)


    End Function
    Public Sub noOff()
        ' A zero-distance move is injected as input without moving the cursor.
        Mouse_Event(MOUSEEVENTF_MOVE, 0, 0, 0, 0)
    End Sub


    ''' <summary>
    ''' Writes About.ini with the tagged app name, the version plus the exe creation date, and an
    ''' empty line, then starts about.exe from the same folder.
    ''' </summary>
    Public Sub Programminfo()
        On Error Resume Next
        Dim Pfad As Object
        Dim ds As Object = ""
        Dim Datei4 As System.IO.StreamWriter

        Pfad = apath()
        Dim x, y, max As Object

        x = app
        y = ver & " Time: " & FormatDateTime(System.IO.File.GetCreationTime(Pfad & exe), DateFormat.ShortDate)
        If Share = True Then
            x = app & " [Demo]"
        Else
            x = app & " [Full]"
        End If
        max = Pfad & "About.ini"
        Datei4 = System.IO.File.CreateText(max)
        Datei4.WriteLine(x)
        Datei4.WriteLine(y)
        Datei4.WriteLine(ds)
        Datei4.Flush()
        Datei4.Close()
        Shellx(Pfad & "about.exe", "")

    End Sub

    Public Sub mailTorvirel()

        If Sprache = 0 Then
            ' The app name is appended as the query string; the URL chosen depends on Sprache.
            openInternet("http://www.vendor.example/asp/emailppc.aspx?" & app)
        Else
            openInternet("http://www.vendor.example/asp/en/emailppc.aspx?" & app)
        End If


    End Sub
    Public Sub wwwTorvirel()

        If Sprache = 0 Then
            openInternet("http://www.vendor.example")
        Else
            openInternet("http://www.vendor.example/asp/en")
        End If


    End Sub
    Public Sub openInternet(ByVal URL As String)
        Shellx("iexplore.exe", URL)

    End Sub
    Public Sub mouse(ByVal strState)
        On Error Resume Next
        ' 11 sets the wait cursor; any other value restores the default cursor.
        If strState = 11 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Return
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Public Function VersionOS() As Integer

        Dim g, h As Object

        g = System.Environment.OSVersion.Version.Major
        h = System.Environment.OSVersion.Version.Minor

        Dim r As Integer = 0

        ' Later tests override earlier ones: 5.2 gives 2006, 5.1 gives 2005, 4.21 gives 2004, 4.10
        ' gives 2003, and versions matching no test give 0.
        If g = 3 And h = 0 Then r = 2002
        If g >= 4 And h >= 0 Then r = 2003
        If g >= 4 And h >= 20 Then r = 2004
        If g >= 5 And h >= 0 Then r = 2005
        If g >= 5 And h >= 2 Then r = 2006
        Return r

    End Function

    Public Function getBattProzent() As Integer


        On Error Resume Next
        Dim SS As New SYSTEM_POWER_STATUS
        ' fUpdate True asks for fresh values; if the call fails, the zeroed structure makes the
        ' result 0.
        GetSystemPowerStatusEx(SS, True)
        Return SS.BatteryPercent
    End Function
    Public Function getBattACLine() As Integer
        On Error Resume Next
        Dim SS As New SYSTEM_POWER_STATUS
        GetSystemPowerStatusEx(SS, True)
        Return SS.ACLineStatus

    End Function

    Sub setcolor(ByVal farbex As System.Drawing.Color, ByVal sw As Boolean)
        On Error Resume Next
        Dim r, g, b, hsv
        r = farbex.R
        g = farbex.G
        b = farbex.B
        ' The RGB bytes are converted by Farben.RGBtoHSV, with sw passed through.
        hsv = Farben.RGBtoHSV(r, g, b, sw)

        ' The key is opened writable; if it is missing, OpenSubKey returns Nothing and the
        ' SetValue error is swallowed by On Error Resume Next.
        Dim CustomerKey As RegistryKey = Registry.LocalMachine.OpenSubKey("\Software\Microsoft\Color", True)

        Call CustomerKey.SetValue("BaseHue", hsv, RegistryValueKind.DWord)
        Call CustomerKey.Close()


    End Sub
End Module

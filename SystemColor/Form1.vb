''' <summary>
''' Form that lets the user pick a standard colour from a colour image and a colour for each of five
''' events, keeping its settings through routines and fields it shares with the rest of the program.
''' Form1_Load fills shared fields (app, exe, ver, Share, Pfad, b1 to b6, cx1 to cx5), copies the
''' displayed image into bmpx and reads the saved colours and check states. Moving the pointer over
''' the image samples a pixel into Button1 and passes it to setcolor. Ticking or clearing an event
''' check box runs checkstate, which writes or deletes two startup entries for colorserver.exe.
''' Closing saves the colours and, if any event box is ticked, saves again with checkx set and
''' starts colorserver.exe.
''' </summary>
Public Class Form1

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        AddHandler PictureBox1.MouseMove, AddressOf PictureBox1_MouseMove
    End Sub

    ''' <summary>
    ''' Copy of PictureBox1's image made in Form1_Load; the mouse handler reads pixels from it
    ''' rather than from the control.
    ''' </summary>
    Public bmpx As Bitmap

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The colour under the pointer becomes the standard colour and the bars change at once.
        If e.X < 0 Or e.Y < 0 Or e.X >= bmpx.Width Or e.Y >= bmpx.Height Then Exit Sub
        Button1.BackColor = bmpx.GetPixel(e.X, e.Y)
        setcolor(Button1.BackColor, swx)
    End Sub

    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Closing Form1
        speicherncolor()
        ' Event colours need colorserver.exe, so it is started only when at least one of the five
        ' boxes is ticked. checkx is set True before speichernx here, while Load and checkstate
        ' save with it False.
        If CheckBox1.Checked Or CheckBox2.Checked Or CheckBox3.Checked Or CheckBox4.Checked Or CheckBox5.Checked Then
            checkx = True
            speichernx()
            Dim p As Object = Pfad & "colorserver.exe"
            Shellx(p, "")
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        app = "SystemColor.Net"
        exe = "systemcolor.exe"
        ver = "1.0"
        Share = True
        '   **************** INITIALIZATION ******************
        Pfad = apath()
        initsprache()

        ' The image swap happens before bmpx is built, so the sampled bitmap always matches
        ' whatever PictureBox1 ends up showing.
        If vga() = True Then
            PictureBox1.Image = PictureBox2.Image
            PictureBox2.Image = Nothing
        End If
        bmpx = New Bitmap(PictureBox1.Image)
        ' The buttons go into b1 to b6 before lesencolor runs and the check boxes into cx1 to cx5
        ' before lesenx, so any use of those fields in those routines sees these controls.
        b1 = Me.Button1
        b2 = Me.Button2
        b3 = Me.Button3
        b4 = Me.Button4
        b5 = Me.Button5
        b6 = Me.Button6
        lesencolor()
        cx1 = Me.CheckBox1
        cx2 = Me.CheckBox2
        cx3 = Me.CheckBox3
        cx4 = Me.CheckBox4
        cx5 = Me.CheckBox5
        lesenx()
        ' Power is set only after lesenx, and checkstate does nothing while Power is False.
        Power = True
        checkx = False
        speichernx()

        ' When Share is set, the five event boxes are disabled, so only the standard colour can be
        ' changed.
        If Share Then
            cx1.Enabled = False
            cx2.Enabled = False
            cx3.Enabled = False
            cx4.Enabled = False
            cx5.Enabled = False
        End If
        msgShare()


    End Sub
    Sub initsprache()
        readSprache()
        ' When Sprache is 0 the designer texts are left untouched; any other value switches the
        ' menus and labels to English.
        If Sprache = 0 Then
            Exit Sub
        End If
        MenuItem1.Text = "Exit"
        MenuItem2.Text = "Menu"
        MenuItem6.Text = "Help"

        Label1.Text = "Actual Color:"
        CheckBox1.Text = "At Battery low (<=30%):"
        CheckBox2.Text = "At SMS/Mail received:"
        CheckBox3.Text = "At WLAN connected:"
        CheckBox4.Text = "At Bluetooth on:"
        CheckBox5.Text = "At missed calls:"
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Close()

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' colory carries the button number (2 to 6) and colorz its current colour into Form5.
        ' ShowDialog blocks until Form5 closes.
        colory = 2
        colorz = Button2.BackColor
        Dim z As New Form5
        z.ShowDialog()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        colory = 3
        colorz = Button3.BackColor
        Dim z As New Form5
        z.ShowDialog()
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        colory = 4
        colorz = Button4.BackColor
        Dim z As New Form5
        z.ShowDialog()
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        colory = 5
        colorz = Button5.BackColor
        Dim z As New Form5
        z.ShowDialog()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        colory = 6
        colorz = Button6.BackColor
        Dim z As New Form5
        z.ShowDialog()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Programminfo()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        'eMail
        mailTorvirel()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        wwwTorvirel()
    End Sub
    Sub checkstate()
        ' Any failing step, such as a missing folder or deleting an absent file, is skipped and
        ' the next line runs.
        On Error Resume Next
        If Power = False Then Exit Sub
        Dim Pfadc As Object
        Dim Startup As Object = "\windows\autostart\systemcolor.lnk"
        Dim Startup2 As Object = "\windows\startup\systemcolor.lnk"
        Pfadc = Pfad & "colorserver.exe"
        Dim checknox As Object
        checkx = False
        speichernx()

        If CheckBox1.Checked Or CheckBox2.Checked Or CheckBox3.Checked Or CheckBox4.Checked Or CheckBox5.Checked Then
            ' The line is the path length plus 2, a '#', then the path in quotes; the 2 counts the
            ' two quote characters. A 20-character Pfadc gives 22# followed by the quoted path.
            checknox = Len(Pfadc) + 2 & "#" & ControlChars.Quote & Pfadc & ControlChars.Quote
            Dim objStreamWriter As System.IO.StreamWriter
            ' The same line is written to both startup folders, and each file is overwritten on
            ' every call.
            objStreamWriter = System.IO.File.CreateText(Startup)
            objStreamWriter.WriteLine(checknox)
            objStreamWriter.Flush()
            objStreamWriter.Close()

            objStreamWriter = System.IO.File.CreateText(Startup2)
            objStreamWriter.WriteLine(checknox)
            objStreamWriter.Flush()
            objStreamWriter.Close()

        Else
            System.IO.File.Delete(Startup)
            System.IO.File.Delete(Startup2)

        End If
    End Sub
    Sub closecolor()
        Dim h1 As Object
        Dim cs As String
        Dim sw As String = ""
        cs = "#NETCF_AGL_MSG"
        ' Looks up a window with class name #NETCF_AGL_MSG; h1 is 0 when none is found, and then
        ' nothing is sent.
        h1 = FindWindow(cs, sw)
        If h1 <> 0 Then
            SendMessage(h1, &H10, 0, 0)
        End If
    End Sub

    Private Sub CheckBox1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckStateChanged
        ' Every check box change runs checkstate, so the startup entries always reflect the
        ' current set of ticked boxes.
        checkstate()
    End Sub

    Private Sub CheckBox2_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckStateChanged
        checkstate()
    End Sub

    Private Sub CheckBox3_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckStateChanged
        checkstate()
    End Sub

    Private Sub CheckBox4_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckStateChanged
        checkstate()
    End Sub

    Private Sub CheckBox5_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckStateChanged
        checkstate()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim z As Object
        ' The help text is built in pieces and shown in German when Sprache is 0, otherwise in
        ' English.
        If Sprache = 0 Then
            z = "So ändern Sie die Standardfarbe: Klicken Sie oben in das Farbfeld. Die Farbe der Startleise und Menüleiste "
            z += "ändert sich sofort bzw. nach einigen Sekunden. "
            z += "Farbe bei bestimmten Ereignissen ändern (optional): Aktivieren Sie das gewünschte Ereignis und wählen Sie "
            z += "rechts die passende Farbe aus. Bitte aktivieren Sie nicht alle Ereignisse, da nicht zu selben Zeit verschiedene "
            z += "Farben gesetzt werden können. "
            MsgBoxB(z, MB_ICONQUESTION, "Hilfe...")
        Else
            z = "Changing the standart color: Click in the upper color field. The color of the Start and the Menu bar "
            z += "changes immediately resp. after a few seconds. "
            z += "Change color on certain events(optional): Activate the desired event and choose  "
            z += "on the right the suitable color. Please do not activate all events, because at the same time there cannot be set  "
            z += "different colors. "
            MsgBoxB(z, MB_ICONQUESTION, "Help...")
        End If
    End Sub
End Class

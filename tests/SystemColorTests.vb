Imports System.IO
Imports System.Reflection
Imports Xunit

Public Class SystemColorTests
    Implements IDisposable

    ' Title and text of each message box the form shows; the box is answered as it opens.
    Private ReadOnly messages As New List(Of String)
    Private ReadOnly answer As New Timer With {.Interval = 100}
    Private form As SystemColor.Form1

    Public Sub New()
        ColorServerTests.WriteLines("color.ini", "False", "0", "0", "255", "255", "0", "0",
                                    "0", "255", "0", "255", "255", "0", "0", "255", "255", "255", "0", "255")
        ColorServerTests.WriteLines("settings.ini", "False", "True", "False", "False", "False", "False")
        AddHandler answer.Tick, AddressOf AnswerMessageBoxes
        answer.Start()
    End Sub

    Private Sub AnswerMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Dim text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
            messages.Add(box.Text & " " & text)
            box.Close()
        Next
    End Sub

    ' Opens Form1 as the program does, in the phone's language.
    Private Sub OpenForm1(Optional ByVal language As String = "en_US.UTF-8")
        Environment.SetEnvironmentVariable("LANG", language)
        form = New SystemColor.Form1
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        answer.Dispose()
    End Sub

    Private Shared Function Lines(ByVal name As String) As String()
        Return File.ReadAllLines(Path.Combine(ColorServerTests.Folder, name))
    End Function

    <Fact>
    Public Sub StartShowsSavedColoursAndSettingsBehindTheDemoNotice()
        OpenForm1()
        Assert.Contains(messages, Function(m) m.StartsWith("Demo... This is a Demo version."))
        Assert.Equal(Color.FromArgb(0, 0, 255).ToArgb(), form.Button1.BackColor.ToArgb())
        Assert.Equal(Color.FromArgb(255, 0, 255).ToArgb(), form.Button6.BackColor.ToArgb())
        Assert.True(form.CheckBox2.Checked)
        Assert.False(form.CheckBox1.Checked)
        Assert.False(form.CheckBox2.Enabled)
        Assert.Equal(240, form.bmpx.Width)
        ' Opening tells a running ColorServer to end.
        Assert.Equal("False", Lines("settings.ini")(5))
    End Sub

    <Theory>
    <InlineData("de_DE.UTF-8", "Bei Batterie <=30%", "Beenden")>
    <InlineData("en_US.UTF-8", "At Battery low (<=30%):", "Exit")>
    Public Sub TextsFollowThePhonesLanguage(ByVal language As String, ByVal battery As String, ByVal exitText As String)
        OpenForm1(language)
        Assert.Equal(battery, form.CheckBox1.Text)
        Assert.Equal(exitText, form.MenuItem1.Text)
    End Sub

    Private Shared Sub MovePointer(ByVal field As PictureBox, ByVal x As Integer)
        GetType(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(field, {New MouseEventArgs(MouseButtons.None, 0, x, 18, 0)})
    End Sub

    <Fact>
    Public Sub PointerOnTheColourFieldSetsTheStandardColourAtOnce()
        OpenForm1()
        ColorServerTests.ColorKey().SetValue("BaseHue", 0, Microsoft.Win32.RegistryValueKind.DWord)
        MovePointer(form.PictureBox1, 80)
        Dim picked = form.bmpx.GetPixel(80, 18)
        Assert.Equal(picked, form.Button1.BackColor)
        Assert.True(picked.G > 200 And picked.R < 20, "the field is green a third of the way")
        Assert.Equal(CInt(SystemColor.Farben.RGBtoHSV(picked.R, picked.G, picked.B, False)), ColorServerTests.ColorKey().GetValue("BaseHue"))
        ' Off the image nothing changes.
        MovePointer(form.PictureBox1, 240)
        Assert.Equal(picked, form.Button1.BackColor)
    End Sub

    <Fact>
    Public Sub CloseSavesColoursAndSettingsAndStartsColorServer()
        OpenForm1()
        form.Button1.BackColor = Color.FromArgb(0, 255, 0)
        form.MenuItem1.PerformClick()
        Assert.Equal({"False", "0", "255", "0", "255", "0", "0"}, Lines("color.ini").Take(7))
        Assert.Equal({"False", "True", "False", "False", "False", "True"}, Lines("settings.ini"))
        ' colorserver.exe runs beside it; it is ended here.
        Threading.Thread.Sleep(2000)
        Dim servers = Directory.GetDirectories("/proc").Where(Function(d) File.Exists(d & "/cmdline") AndAlso File.ReadAllText(d & "/cmdline").Contains("colorserver.exe")).ToList()
        For Each server In servers
            Diagnostics.Process.GetProcessById(CInt(Path.GetFileName(server))).Kill()
        Next
        Assert.Single(servers)
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub Button3sColourDialogGivesButton3TheChosenColourOnOK(ByVal ok As Boolean)
        ColorServerTests.WriteLines("settings.ini", "False", "False", "False", "False", "False", "False")
        OpenForm1()
        Dim shown, chosen As Color
        AddHandler answer.Tick,
            Sub()
                For Each dialog In Application.OpenForms.OfType(Of SystemColor.Form5).ToList()
                    shown = dialog.Button1.BackColor
                    MovePointer(dialog.PictureBox1, 160)
                    chosen = dialog.Button1.BackColor
                    If ok Then dialog.Button2.PerformClick() Else dialog.Close()
                Next
            End Sub
        form.Button3.PerformClick()
        Assert.Equal(Color.FromArgb(0, 255, 0).ToArgb(), shown.ToArgb())
        Assert.True(chosen.B > 200 And chosen.G < 20, "the field is blue two thirds of the way")
        Dim expected = If(ok, chosen, Color.FromArgb(0, 255, 0))
        Assert.Equal(expected.ToArgb(), form.Button3.BackColor.ToArgb())
        form.MenuItem1.PerformClick()
        Assert.Equal({expected.R.ToString(), expected.G.ToString(), expected.B.ToString()}, Lines("color.ini").Skip(7).Take(3))
    End Sub

    <Fact>
    Public Sub EventCheckboxesSaveSettingsAndWriteOrRemoveTheAutostartLinks()
        Directory.CreateDirectory("/windows/autostart")
        Directory.CreateDirectory("/windows/startup")
        OpenForm1()
        form.CheckBox1.Enabled = True
        form.CheckBox2.Enabled = True
        form.CheckBox1.CheckState = CheckState.Checked
        Assert.Equal({"True", "True", "False", "False", "False", "False"}, Lines("settings.ini"))
        Dim server = SystemColor.cerun501.apath() & "colorserver.exe"
        Dim link = (server.Length + 2) & "#""" & server & """"
        Assert.Equal({link}, File.ReadAllLines("/windows/autostart/systemcolor.lnk"))
        Assert.Equal({link}, File.ReadAllLines("/windows/startup/systemcolor.lnk"))
        form.CheckBox1.CheckState = CheckState.Unchecked
        form.CheckBox2.CheckState = CheckState.Unchecked
        Assert.False(File.Exists("/windows/autostart/systemcolor.lnk") Or File.Exists("/windows/startup/systemcolor.lnk"))
    End Sub

    <Fact>
    Public Sub HelpShowsTheHelpText()
        OpenForm1()
        form.MenuItem6.PerformClick()
        Assert.Contains(messages, Function(m) m.StartsWith("Help... Changing the standart color: Click in the upper color field."))
    End Sub

    <Fact>
    Public Sub InfoWritesAboutIni()
        OpenForm1()
        form.MenuItem3.PerformClick()
        Dim built = FormatDateTime(File.GetCreationTime(Path.Combine(ColorServerTests.Folder, "systemcolor.exe")), DateFormat.ShortDate)
        Assert.Equal({"SystemColor.Net [Demo]", "1.0 Time: " & built, ""}, Lines("About.ini"))
    End Sub

    <Fact>
    Public Sub EMailAndInternetOpenTheMakersPagesWithIexplore()
        ' A stand-in iexplore.exe on PATH notes the address it is given.
        Dim browser = Path.Combine(Path.GetTempPath(), "browser")
        Directory.CreateDirectory(browser)
        Dim opened = Path.Combine(browser, "opened")
        File.Delete(opened)
        File.WriteAllText(Path.Combine(browser, "iexplore.exe"), "#!/bin/sh" & vbLf & "echo ""$1"" >> " & opened & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & Path.Combine(browser, "iexplore.exe")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", browser & ":" & Environment.GetEnvironmentVariable("PATH"))
        OpenForm1("de_DE.UTF-8")
        form.MenuItem4.PerformClick()
        Threading.Thread.Sleep(500)
        form.MenuItem5.PerformClick()
        Threading.Thread.Sleep(500)
        Assert.Equal({"http://www.vendor.example/asp/emailppc.aspx?SystemColor.Net", "http://www.vendor.example"}, File.ReadAllLines(opened))
    End Sub

End Class

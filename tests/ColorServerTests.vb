Imports System.IO
Imports Microsoft.Win32
Imports Xunit

' The programs share files, the registry and module globals, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ColorServerTests

    ' The programs' folder: color.ini, settings.ini and the programs themselves.
    Friend Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

    Friend Shared Sub WriteLines(ByVal name As String, ByVal ParamArray lines() As String)
        File.WriteAllLines(Path.Combine(Folder, name), lines)
    End Sub

    Friend Shared Function ColorKey() As RegistryKey
        Return Registry.LocalMachine.CreateSubKey("Software\Microsoft\Color")
    End Function

    Private Shared Function WaitForHue(ByVal hue As Integer, ByVal seconds As Integer) As Boolean
        For i = 1 To seconds * 10
            If CInt(ColorKey().GetValue("BaseHue", -1)) = hue Then Return True
            Threading.Thread.Sleep(100)
        Next
        Return False
    End Function

    <Fact>
    Public Sub LoopRestoresStandardColourThenShowsBatteryColourAndEnds()
        ' Standard blue, battery red, the other events' colours green.
        WriteLines("color.ini", "False", "0", "0", "255", "255", "0", "0",
                   "0", "255", "0", "0", "255", "0", "0", "255", "0", "0", "255", "0")
        WriteLines("settings.ini", "True", "False", "False", "False", "False", "True")
        Dim power = Path.Combine(Path.GetTempPath(), "power_supply")
        Directory.CreateDirectory(Path.Combine(power, "BAT0"))
        Directory.CreateDirectory(Path.Combine(power, "AC"))
        File.WriteAllText(Path.Combine(power, "BAT0", "type"), "Battery")
        File.WriteAllText(Path.Combine(power, "BAT0", "capacity"), "80")
        File.WriteAllText(Path.Combine(power, "AC", "type"), "Mains")
        File.WriteAllText(Path.Combine(power, "AC", "online"), "0")
        Environment.SetEnvironmentVariable("COREDLL_POWER_SUPPLY", power)
        ColorKey().SetValue("BaseHue", 0, RegistryValueKind.DWord)

        Dim server As New Threading.Thread(AddressOf ColorServer.Module1.Main)
        server.Start()
        ' The first pass has read settings.ini; the second pass reads the end.
        Threading.Thread.Sleep(4000)
        WriteLines("settings.ini", "True", "False", "False", "False", "False", "False")

        Assert.True(WaitForHue(416, 12), "no event: the standard blue")
        File.WriteAllText(Path.Combine(power, "BAT0", "capacity"), "25")
        Assert.True(server.Join(15000), "the loop ends when the sixth line is False")
        Assert.Equal(256, CInt(ColorKey().GetValue("BaseHue")))
    End Sub

    <Fact>
    Public Sub MissingCountsReadAsNone()
        ' With no mail count, one unread SMS is one message and none is none, so the SMS event
        ' clears; no missed-call count is no missed call.
        Dim messages = Registry.CurrentUser.CreateSubKey("System\State\Messages")
        messages.CreateSubKey("OtherEmail\Unread").DeleteValue("Count", False)
        messages.CreateSubKey("sms\Unread").SetValue("Count", 1, RegistryValueKind.DWord)
        Assert.Equal(1, CInt(ColorServer.Module1.getsms()))
        messages.CreateSubKey("sms\Unread").SetValue("Count", 0, RegistryValueKind.DWord)
        Assert.Equal(0, CInt(ColorServer.Module1.getsms()))
        Registry.CurrentUser.CreateSubKey("System\State\Phone").DeleteValue("Missed Call Count", False)
        Assert.Equal(0, CInt(ColorServer.Module1.anrufe()))
    End Sub

    <Theory>
    <InlineData(255, 0, 0, False, 256)>
    <InlineData(0, 255, 0, False, 336)>
    <InlineData(255, 0, 128, False, 475)>
    <InlineData(0, 255, 0, True, 40)>
    <InlineData(255, 255, 255, True, 120)>
    <InlineData(128, 128, 128, True, 0)>
    Public Sub RGBtoHSVGivesTheBarsHue(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer, ByVal sw As Boolean, ByVal hue As Integer)
        Assert.Equal(hue, CInt(ColorServer.Farben.RGBtoHSV(r, g, b, sw)))
    End Sub

End Class

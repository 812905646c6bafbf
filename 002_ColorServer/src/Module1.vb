Imports InTheHand.Win32.Registry
Imports InTheHand.Win32


Module Module1

    Sub Main()
        ' Any failing call, such as a missing registry key or settings file, is skipped and the
        ' loop carries on.
        On Error Resume Next
        Dim getword, getblend, getbtx, gethza, gethzz, getcall
        Dim getidle, getwet, gethza1, getwlanx, getgram, getdiell

        Dim neuicon As New OpenNETCF.Windows.Forms.NotifyIcon

        neuicon.Text = ""
        neuicon.Visible = True

        Pfad = apath()
        mouse(0)
        Do

            ' The settings file is reread on every pass, so edits take effect within one ten
            ' second cycle.
            lesencolor()

            lesenx()
            Threading.Thread.Sleep(10000)


            If cx1 = True Then
                getword = getBattProzent()
                gethza = getBattACLine()

                ' The battery color applies only at 30 percent or below and off the charger. The
                ' flag stops the hue from being rewritten every pass.
                If getword <= 30 And gethzz = False And gethza = 0 Then
                    gethzz = True
                    getblend = False
                    setcolor(color2, False)
                End If
            End If

            If cx2 = True Then
                getcall = getsms()

                If getcall > 0 And gethza1 = False Then
                    gethza1 = True
                    getblend = False
                    setcolor(color3, False)

                End If

            End If
            If cx3 = True Then
                getwlanx = getwlan()
                If getwlanx = True And getgram = False Then
                    getblend = False
                    getgram = True
                    setcolor(color4, False)
                End If

            End If


            If cx4 = True Then
                getbtx = getBT()
                If getbtx = True And getdiell = False Then
                    getblend = False
                    getdiell = True
                    setcolor(color5, False)
                End If
            End If
            ' Events are checked in a fixed order, so when several fire in one pass the last color
            ' set stays.
            If cx5 = True Then
                getidle = anrufe()
                If getidle > 0 And getwet = False Then
                    getblend = False
                    getwet = True
                    setcolor(color6, False)

                End If
            End If


            ' This restores the default hue once, and only after every event flag has cleared.
            ' getblend stops a repeat write on each pass.
            If getblend = False And (gethza1 = False And _
              getgram = False And getdiell = False And _
              gethzz = False And getwet = False) Then

                getblend = True
                setcolor(color1, swx)

            End If



            ' Flags clear after the restore check, so the default returns one pass, about ten
            ' seconds, after the last event ends.
            If getcall = 0 Then gethza1 = False
            If getwlanx = False Then getgram = False
            If getbtx = False Then getdiell = False
            If getword > 30 Then gethzz = False
            If getidle = 0 Then getwet = False


            GC.Collect()
        Loop Until checkx = False

    End Sub

    Function getsms()
        On Error Resume Next
        '------------------------------------------SMS---------------------------------
        Dim token, smszahl, emailzahl

        Dim CustomerKey As RegistryKey = Registry.CurrentUser.OpenSubKey("System\State\Messages\sms\Unread", False)
        Dim CustomerKey2 As RegistryKey = Registry.CurrentUser.OpenSubKey("System\State\Messages\OtherEmail\Unread", False)
        ' A missing Count value reads as 0, so it adds nothing to the sum.
        smszahl = CustomerKey.GetValue("Count", 0)
        emailzahl = CustomerKey2.GetValue("Count", 0)
        CustomerKey.Close()
        CustomerKey2.Close()
        token = smszahl + emailzahl

        Return token

    End Function
    Function getwlan() As Boolean
        On Error Resume Next

        '------------------------------------------WLAN---------------------------------
        Dim sw, g
        Dim un As RegistryKey = Registry.LocalMachine.OpenSubKey("System\State\Hardware", False)

        ' A missing Wifi value reads as -1 and so reports off.
        g = un.GetValue("Wifi", -1)
        un.Close()
        If g >= 19 Then
            sw = True
        Else
            sw = False
        End If
        Return sw
    End Function

    Function getBT() As Boolean
        On Error Resume Next

        '------------------------------------------Bluetooth---------------------------------
        Dim sw, g
        Dim un As RegistryKey = Registry.LocalMachine.OpenSubKey("System\State\Hardware", False)

        g = un.GetValue("Bluetooth", -1)
        un.Close()
        If g >= 9 Then
            sw = True
        Else
            sw = False
        End If
        Return sw
    End Function

    Function anrufe()
        On Error Resume Next
        Dim caller, sw
        Dim un As RegistryKey = Registry.CurrentUser.OpenSubKey("\System\State\Phone", False)

        ' A missing value reads as 0: no missed calls.
        caller = un.GetValue("Missed Call Count", 0)
        un.Close()
        Return caller

    End Function

End Module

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

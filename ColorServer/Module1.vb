Imports InTheHand.Win32.Registry
Imports InTheHand.Win32


Module Module1

    Sub Main()
        ' Any failing call, such as a missing registry key or settings file, is skipped and the
        ' loop carries on.
        On Error Resume Next
        Dim battPercent, standardShown, btOn, acLine, battShown, unread
        Dim missedCalls, callsShown, smsShown, wlanOn, wlanShown, btShown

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
                battPercent = getBattProzent()
                acLine = getBattACLine()

                ' The battery color applies only at 30 percent or below and off the charger. The
                ' flag stops the hue from being rewritten every pass.
                If battPercent <= 30 And battShown = False And acLine = 0 Then
                    battShown = True
                    standardShown = False
                    setcolor(color2, False)
                End If
            End If

            If cx2 = True Then
                unread = getsms()

                If unread > 0 And smsShown = False Then
                    smsShown = True
                    standardShown = False
                    setcolor(color3, False)

                End If

            End If
            If cx3 = True Then
                wlanOn = getwlan()
                If wlanOn = True And wlanShown = False Then
                    standardShown = False
                    wlanShown = True
                    setcolor(color4, False)
                End If

            End If


            If cx4 = True Then
                btOn = getBT()
                If btOn = True And btShown = False Then
                    standardShown = False
                    btShown = True
                    setcolor(color5, False)
                End If
            End If
            ' Events are checked in a fixed order, so when several fire in one pass the last color
            ' set stays.
            If cx5 = True Then
                missedCalls = anrufe()
                If missedCalls > 0 And callsShown = False Then
                    standardShown = False
                    callsShown = True
                    setcolor(color6, False)

                End If
            End If


            ' This restores the default hue once, and only after every event flag has cleared.
            ' standardShown stops a repeat write on each pass.
            If standardShown = False And (smsShown = False And _
              wlanShown = False And btShown = False And _
              battShown = False And callsShown = False) Then

                standardShown = True
                setcolor(color1, swx)

            End If



            ' Flags clear after the restore check, so the default returns one pass, about ten
            ' seconds, after the last event ends.
            If unread = 0 Then smsShown = False
            If wlanOn = False Then wlanShown = False
            If btOn = False Then btShown = False
            If battPercent > 30 Then battShown = False
            If missedCalls = 0 Then callsShown = False


            GC.Collect()
        Loop Until checkx = False

    End Sub

    Function getsms()
        On Error Resume Next
        '------------------------------------------SMS---------------------------------
        Dim smszahl, emailzahl

        Dim CustomerKey As RegistryKey = Registry.CurrentUser.OpenSubKey("System\State\Messages\sms\Unread", False)
        Dim CustomerKey2 As RegistryKey = Registry.CurrentUser.OpenSubKey("System\State\Messages\OtherEmail\Unread", False)
        ' A missing Count value reads as 0, so it adds nothing to the sum.
        smszahl = CustomerKey.GetValue("Count", 0)
        emailzahl = CustomerKey2.GetValue("Count", 0)
        CustomerKey.Close()
        CustomerKey2.Close()

        Return smszahl + emailzahl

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
        Dim missedCalls
        Dim un As RegistryKey = Registry.CurrentUser.OpenSubKey("\System\State\Phone", False)

        ' A missing value reads as 0: no missed calls.
        missedCalls = un.GetValue("Missed Call Count", 0)
        un.Close()
        Return missedCalls

    End Function

End Module

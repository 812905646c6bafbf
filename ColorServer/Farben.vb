Module Farben
    Public colorx, color1, color2, color3, color4, color5, color6, colorz As Color
    Public cR, cG, cB, dR, dG, dB As Long
    Public colory, swx
    Sub lesencolor()
        On Error Resume Next
        Pfad = apath()
        Dim r1, g1, b1, r2, g2, b2, r3, g3, b3, r4, g4, b4, r5, g5, b5, r6, g6, b6
        Dim s As IO.StreamReader
        Dim datei = Pfad & "color.ini"

        s = System.IO.File.OpenText(datei)

        swx = s.ReadLine()

        r1 = s.ReadLine()
        g1 = s.ReadLine()
        b1 = s.ReadLine()

        r2 = s.ReadLine()
        g2 = s.ReadLine()
        b2 = s.ReadLine()

        r3 = s.ReadLine()
        g3 = s.ReadLine()
        b3 = s.ReadLine()

        r4 = s.ReadLine()
        g4 = s.ReadLine()
        b4 = s.ReadLine()

        r5 = s.ReadLine()
        g5 = s.ReadLine()
        b5 = s.ReadLine()

        r6 = s.ReadLine()
        g6 = s.ReadLine()
        b6 = s.ReadLine()


        s.Close()

        Farben.color1 = Color.FromArgb(r1, g1, b1) 'standard colour; color2 is battery low
        Farben.color2 = Color.FromArgb(r2, g2, b2)
        Farben.color3 = Color.FromArgb(r3, g3, b3)
        Farben.color4 = Color.FromArgb(r4, g4, b4)
        Farben.color5 = Color.FromArgb(r5, g5, b5)
        Farben.color6 = Color.FromArgb(r6, g6, b6)
    End Sub

    ''' <summary>
    ''' Returns the hue as a 0 to 1 fraction scaled to an integer. With sw False, red 255,0,0 gives
    ''' 256 and green 0,255,0 gives 336.
    ''' </summary>
    Public Function RGBtoHSV(ByVal r, ByVal g, ByVal b, ByVal sw)
        Dim delta, h, s, v, min, max
        If r > g Then
            max = r
            min = g
        Else
            max = g
            min = r
        End If

        If b > max Then
            max = b
        ElseIf b < min Then
            min = b
        End If
        delta = max - min
        v = max / 255


        If max = 0 Then
            s = 0
        Else
            s = delta / max
        End If
        If delta = 0 Then
            h = 0
        Else
            ' h holds 60 per unit of delta here and is used as a scale in the sector formulas
            ' below.
            h = 60 / delta
        End If

        If max = r Then
            If g < b Then
                ' Adding 360 keeps red-to-magenta hues positive, so 255,0,128 gives about 0.92.
                h = (360 + h * (g - b)) / 360
            Else
                h = (h * (g - b)) / 360
            End If
        ElseIf max = g Then
            h = (120 + h * (b - r)) / 360
        ElseIf max = b Then
            h = (240 + h * (r - g)) / 360
        Else
            h = 0
        End If

        Dim hsvend
        If sw = False Then
            hsvend = Int(h * 240 + 256)
        Else
            ' The result is scaled by brightness v, so green gives 40. Greys give 0, except pure
            ' white, which is fixed at 120.
            hsvend = Int((h * 120) * v)
            If s = 0 And v = 1 Then
                hsvend = 120
            End If
        End If
        Return hsvend
    End Function
End Module

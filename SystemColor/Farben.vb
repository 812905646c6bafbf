Module Farben
#Region "Deklarationen"
    Public colorx As Color
    Public color1, color2, color3, color4, color5, color6, colorz As Color
    Public l1, l2, l3, l4 As Label
    Public cR, cG, cB, dR, dG, dB As Long
    Public colory, swx As Object
    Public bx1, bx2 As Button

#End Region

    ''' <summary>
    ''' Unset colors (Nothing) show as black on b1 to b6.
    ''' </summary>
    Sub controlcolor()
        If color1 = Nothing Then color1 = Color.Black
        If color2 = Nothing Then color2 = Color.Black
        If color3 = Nothing Then color3 = Color.Black
        If color4 = Nothing Then color4 = Color.Black
        If color5 = Nothing Then color5 = Color.Black
        If color6 = Nothing Then color6 = Color.Black

        cerun501.b1.BackColor = color1
        cerun501.b2.BackColor = color2
        cerun501.b3.BackColor = color3
        cerun501.b4.BackColor = color4
        cerun501.b5.BackColor = color5
        cerun501.b6.BackColor = color6
    End Sub

    Sub lesencolor()
        ' Errors are not raised; a failing statement is skipped and the next one runs.
        On Error Resume Next
        Pfad = cerun501.apath()

        Dim ts As IO.StreamReader
        ts = IO.File.OpenText(Pfad & "color.ini")

        ' The first line is kept in swx and written back first on save.
        swx = ts.ReadLine
        Dim r1, g1, b1, r2, g2, b2, r3, g3, b3, r4, g4, b4, r5, g5, b5, r6, g6, b6
        r1 = ts.ReadLine
        g1 = ts.ReadLine
        b1 = ts.ReadLine

        r2 = ts.ReadLine
        g2 = ts.ReadLine
        b2 = ts.ReadLine

        r3 = ts.ReadLine
        g3 = ts.ReadLine
        b3 = ts.ReadLine

        r4 = ts.ReadLine
        g4 = ts.ReadLine
        b4 = ts.ReadLine

        r5 = ts.ReadLine
        g5 = ts.ReadLine
        b5 = ts.ReadLine

        r6 = ts.ReadLine
        g6 = ts.ReadLine
        b6 = ts.ReadLine

        ts.Close()

        color1 = Color.FromArgb(r1, g1, b1)
        color2 = Color.FromArgb(r2, g2, b2)
        color3 = Color.FromArgb(r3, g3, b3)
        color4 = Color.FromArgb(r4, g4, b4)
        color5 = Color.FromArgb(r5, g5, b5)
        color6 = Color.FromArgb(r6, g6, b6)

        controlcolor()
    End Sub

    Sub speicherncolor()
        On Error Resume Next

        Dim ts As IO.StreamWriter
        Dim ts1 As Object
        Pfad = cerun501.apath()
        ts1 = Pfad & "color.ini"

        color1 = cerun501.b2.BackColor
        color2 = cerun501.b3.BackColor

        ts = IO.File.CreateText(ts1)
        ' Same order as lesencolor reads: swx, then R, G, B for b1 to b6.
        ts.WriteLine(swx)

        ts.WriteLine(cerun501.b1.BackColor.R)
        ts.WriteLine(cerun501.b1.BackColor.G)
        ts.WriteLine(cerun501.b1.BackColor.B)

        ts.WriteLine(cerun501.b2.BackColor.R)
        ts.WriteLine(cerun501.b2.BackColor.G)
        ts.WriteLine(cerun501.b2.BackColor.B)

        ts.WriteLine(cerun501.b3.BackColor.R)
        ts.WriteLine(cerun501.b3.BackColor.G)
        ts.WriteLine(cerun501.b3.BackColor.B)

        ts.WriteLine(cerun501.b4.BackColor.R)
        ts.WriteLine(cerun501.b4.BackColor.G)
        ts.WriteLine(cerun501.b4.BackColor.B)

        ts.WriteLine(cerun501.b5.BackColor.R)
        ts.WriteLine(cerun501.b5.BackColor.G)
        ts.WriteLine(cerun501.b5.BackColor.B)

        ts.WriteLine(cerun501.b6.BackColor.R)
        ts.WriteLine(cerun501.b6.BackColor.G)
        ts.WriteLine(cerun501.b6.BackColor.B)

        ts.Flush()
        ts.Close()
        ' Reloads so the module colors match what was written.
        lesencolor()
    End Sub

    ''' <summary>
    ''' r, g and b are expected as 0 to 255. Pure red (255,0,0) returns 256 when sw is False and 0
    ''' when sw is True; pure green (0,255,0) returns 336 and 40.
    ''' </summary>
    Function RGBtoHSV(r, g, b, sw)
        Dim max, min, delta, s, v
        Dim hue As Double
        Dim d
        If (r > g) Then
            max = r
            min = g
        Else
            max = g
            min = r
        End If
        If (b > max) Then
            max = b
        ElseIf (b < min) Then
            min = b
        End If

        delta = max - min
        v = max / 255
        If (max = 0) Then
            s = 0
        Else
            s = (delta / max)
        End If
        If (delta = 0) Then
            hue = 0
        Else
            ' Degrees per unit of channel difference, so hue * (g - b) stays within ±60.
            hue = 60 / delta
        End If
        If (max = r) Then
            If (g < b) Then
                d = (360 + hue * (g - b)) / 360
            Else
                d = (hue * (g - b)) / 360
            End If
        ElseIf (max = g) Then
            d = (120 + hue * (b - r)) / 360
        ElseIf (max = b) Then
            d = (240 + hue * (r - g)) / 360
        Else
            d = 0
        End If

        ' d is a fraction from 0 up to below 1, so sw False gives 256 to 495.
        If sw = False Then
            RGBtoHSV = Int(d * 240 + 256)
        Else
            RGBtoHSV = Int(d * 120 * v)
            ' Pure white would otherwise give 0, the same as pure red.
            If s = 0 And v = 1 Then
                RGBtoHSV = 120
            End If
        End If
    End Function
End Module

''' <summary>
''' Draws a selected result field over a rectangular grid as a pseudo-3D wire plot: the grid is
''' skewed by verx and squashed by very, and each node is lifted vertically by its value. Paint
''' calls Start_Plotten, which builds the projected grid xP/yP and the fitting scale MA with its
''' centering offsets. It then calls Plotten_1, which picks one of five value arrays by IP1 and
''' hands it to Plotten_Ord. Plotten_Ord first draws the base grid (Plotten_Sys, plus Plotten_Last
''' for the load rectangle), then sets the value scale MS (Maßstab), then draws the value lines. The
''' ix counter lets a Paint draw only after ix has been reset to 0.
''' </summary>
Public Class frmHalbrPlot
    
    'Plot-Parameter
    Public IP, PLOT As Integer ' Index des Kurventplots
    ''' <summary>
    ''' Selects the plotted quantity: 1 and 2 are drawn green, 3 to 5 red or blue by sign; Button1
    ''' cycles it 1→5 and back to 1.
    ''' </summary>
    Public IP1 As Integer   ' Index: Zustandsgröße
    ''' <summary>
    ''' Drawing area in pixels, 80 % of the current form width and height.
    ''' </summary>
    Public BX0, BY0 As Integer ' Breite und Höhe Bildfläche
    ''' <summary>
    ''' Margin around the drawing and also the largest pixel height a curve may reach (see Maßstab).
    ''' </summary>
    Public XR As Integer
    ''' <summary>
    ''' Bounding box of the projected grid in model units, found in Start_Plotten and subtracted
    ''' before scaling.
    ''' </summary>
    Public XA, XE As Single, YA, YE As Single
    ''' <summary>
    ''' Pixels per model unit, shared by grid, load area and curves so that all three line up.
    ''' </summary>
    Public MA As Single
    ''' <summary>
    ''' Pixels per unit of the plotted value, recomputed for each array in Maßstab.
    ''' </summary>
    Public MS As Single
    ''' <summary>
    ''' Pixel offsets that center the scaled grid inside the drawing area.
    ''' </summary>
    Public zentx, zenty As Integer  ' VB: Plot-Formular zentrieren
    Public ZE As Integer      ' Index Grenzwert

    Public SP As Integer   ' Schleifen-Laufindex
    ''' <summary>
    ''' Projected model coordinates of every grid node, indexed (0..nTx, 0..nTy).
    ''' </summary>
    Public xP(,) As Single, yP(,) As Single ' Plot-Koordinaten (berech. und Bildschirm)
    Public AZ(,) As Single
    Public xPTa, xPTe, yPTa, yPTe As Single ' Element-Textausgabe
    Public xPTa1, xPTe1, xPTa2, xPTe2 As Single ' Indizierung-Textausgabe
    Public dx, dy As Single ' Abstände Indizierung-Text
    ''' <summary>
    ''' Paint counter: drawing happens only while it is 0, so repaints caused by label changes or
    ''' window moves do not redraw.
    ''' </summary>
    Public ix As Integer  'Schleifenlaufindex

    Public p As Graphics
  
    ''' <summary>
    ''' Thin pen for the base grid; Stift2 is the thicker pen for the load rectangle.
    ''' </summary>
    Shared Stift1 As New Pen(Color.LightGray, 1)
    Shared Stift2 As New Pen(Color.Gray, 2)
    ''' <summary>
    ''' Shared result slot for EingPr; callers preload it with the old value, which survives if
    ''' parsing fails.
    ''' </summary>
    Shared Wert1 As Single

    Private Sub frmHalbrPlot_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With Me
            .WindowState = FormWindowState.Normal
            .Text = "Grafik - Darstellung"
            .Label1.Text = "Belastungsfunktion und Zustandslinien"
            .Label1.Font = New Font("arial", 12, FontStyle.Bold)
            .Label2.Text = ""
            .Label2.Font = New Font("arial", 12, FontStyle.Bold)
            .Label3.Text = ""
            .GroupBox1.Text = "Verzerrung "
            .Label4.Text = "x-Richtung"
            .Label5.Text = "y-Richtung"
            .TextBox1.Text = Str(verx)
            .TextBox2.Text = Str(very)
            .Label6.Text = "Perspektive: x=1, y=0,6" & vbCrLf & _
                  "Draufsicht: x=0, y=1" & vbCrLf & "Seitenansicht: x=1, y=0"
            .Label7.Text = ""
            .GroupBox2.Text = "Darstellung "
            .CheckBox1.Text = "Symmetrie"
            .CheckBox2.Text = "Grundlinien"
            .CheckBox3.Text = "Lastfläche"

            ' Forces the first Paint to draw.
            ix = 0
        End With
    End Sub
    
    Private Sub frmHalbrPlot_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
  
        ' IP1 of 0 is treated as the first quantity.
        If IP1 = 0 Then IP1 = 1
        If ix = 0 Then
            Start_Plotten(1, IP1)       ' Parameter  Plot,IP
            Plotten_1(1, IP1)
        End If
        ix = ix + 1
   
    End Sub

    ''' <summary>
    ''' Prepares the projection; it must run before any Plotten_ routine because they read xP, yP,
    ''' XA, YA, MA and the centering offsets.
    ''' </summary>
    Private Sub Start_Plotten(ByVal PLOT As Integer, ByVal IP As Integer)

        DimensionierungPlot()

        Dim dx, dy As Single
        Dim Ix1, Iy1 As Integer, Ix2, Iy2 As Integer

        If IP = 0 Then IP = 1

        'Bildfläche
        If PLOT = 1 Then
            ' PLOT selects which form's surface is taken; the handle is released at the end.
            p = Me.CreateGraphics
        Else
            p = frmHalbr.CreateGraphics
        End If
        BX0 = CInt(Me.Width * 0.8)   ' Bildausschnitt
        BY0 = CInt(Me.Height * 0.8)    ' Bildausschnitt
        ' Example: a form 750 px wide gives BX0 = 600 and XR = 60, so X0 = 480.
        XR = CInt(BX0 / 10)        ' Textabstand y-Achse
        Dim X0, Y0 As Integer  ' Ursprungskoordinaten
        ' Systemausdehnung
        X0 = BX0 - 2 * XR
        ' The vertical margin uses XR, which comes from the width, not the height.
        Y0 = BY0 - 2 * XR

        ' Bildschirm-Koordinaten
        For Ix1 = 0 To nTx
            For Iy1 = 0 To nTy
                ' Oblique projection in steps of lx/20 and ly/20; e.g. lx = ly = 4, verx = 1, very
                ' = 0.6 at node (20, 10) gives xP = -4 + 4 + 2 = 2 and yP = (-4 + 2)·0.6 = -1.2.
                xP(Ix1, Iy1) = -lx + Ix1 * lx / 20 + verx * Iy1 * ly / 20
                yP(Ix1, Iy1) = (-ly + Iy1 * ly / 20) * very
            Next Iy1
        Next Ix1

        ' Sentinels that the first node always overwrites, unless the coordinates exceed ±1e5.
        XA = 1.0E+05 : XE = -XA
        YA = 1.0E+05 : YE = -YA
        For Ix2 = 0 To nTx
            For Iy2 = 0 To nTy
                If XA > xP(Ix2, Iy2) Then XA = xP(Ix2, Iy2)
                If XE < xP(Ix2, Iy2) Then XE = xP(Ix2, Iy2)
                If YA > yP(Ix2, Iy2) Then YA = yP(Ix2, Iy2)
                If YE < yP(Ix2, Iy2) Then YE = yP(Ix2, Iy2)
            Next Iy2
        Next Ix2

        ' A zero extent, e.g. very = 0 in side view making every yP equal, is set to 1 to avoid
        ' division by zero.
        dx = Math.Abs(XE - XA)
        If dx = 0 Then dx = 1.0
        dy = Math.Abs(YE - YA)
        If dy = 0 Then dy = 1.0

        ' Plotvollstandigkeit
        ' Ausschnittfenster
        MA = X0 / dx
        ' Bildschirmmapping
        If MA > (Y0 / dy) Then MA = Y0 / dy

        ' With symmetry on, an extra half load width is reserved in x before centering.
        If blnSymmetrie = True Then
            zentx = (X0 - (dx + Bx / 2) * MA) / 2
        Else
            zentx = (X0 - (dx) * MA) / 2
        End If
        ' Example: X0 = 480, dx = 12 gives 40 and Y0 = 320, dy = 4 gives 80; MA becomes 40, so x
        ' fills the area and y is centered with (320 − 160)/2 = 80 px.
        zenty = (Y0 - (dy) * MA) / 2 ' Zentrierung y-Achse
        p.Dispose()

    End Sub

    ''' <summary>
    ''' Maps IP 1..5 to its value array; any other IP draws nothing but still writes the caption.
    ''' </summary>
    Sub Plotten_1(ByVal PLOT As Integer, ByVal IP As Integer)
        ' Plotrichtungen in vert. x-y-Ebene
        Select Case IP
            Case 1
                Plotten_Ord(IP, vz_A)
            Case 2
                Plotten_Ord(IP, vx_A)
            Case 3
                Plotten_Ord(IP, sig_A)
            Case 4
                Plotten_Ord(IP, sigx_A)
            Case 5
                Plotten_Ord(IP, sigy_A)
        End Select
        ' Caption uses IP as index into strLinie and strZahl, so both must hold entries for 1..5.
        Label2.Text = IP.ToString & ". " & strLinie(IP) & ", max = " & strZahl(IP)
        Label2.Font = New Font("arial", 12, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Draws the value surface as lines along x and along y between neighbouring nodes, each node
    ''' raised by AZ·MS pixels above its grid point.
    ''' </summary>
    Sub Plotten_Ord(ByVal IP As Integer, ByVal AZ As Single(,))

        Dim cfz As Color  ' Farbe: Lastkurven
        Dim Ix1, Iy1 As Integer, Ix2, Iy2 As Integer

        ' Bildfläche
        Dim p As Graphics = Me.CreateGraphics

        ' Farbmanipulation
        If IP = 1 Or IP = 2 Then
            cfz = Color.LightGreen ' für Str- und Vert-Linie
        End If
        ' For IP 3 to 5 the color is overwritten per segment below.
        Dim Stift As New Pen(cfz)

        ' Koordinatensystem
        Plotten_Sys()
        ' MS has to be set before the loops because every y below adds AZ·MS.
        Maßstab(IP, AZ)

        ' Diagramm: Zustandskurven
        Dim x1, x2, y1, y2 As Integer
        ' Lines along x stop at nTx − 1 because each segment reaches node Ix2 + 1.
        For Iy2 = 0 To nTy
            For Ix2 = 0 To nTx - 1
                x1 = CInt(XR + MA * (xP(Ix2, Iy2) - XA) + zentx)
                ' Screen y grows downward, so y is computed upward from the bottom and flipped
                ' with BY0 − y at drawing time.
                y1 = CInt(XR + MA * (yP(Ix2, Iy2) - YA) + AZ(Ix2, Iy2) * MS + zenty)
                x2 = CInt(XR + MA * (xP(Ix2 + 1, Iy2) - XA) + zentx)
                y2 = CInt(XR + MA * (yP(Ix2 + 1, Iy2) - YA) + AZ(Ix2 + 1, Iy2) * MS + zenty)
                ' Stress-type quantities color each segment by the sign of its end node: negative
                ' red, otherwise blue.
                If IP = 3 Or IP = 4 Or IP = 5 Then
                    If AZ(Ix2 + 1, Iy2) < 0 Then
                        cfz = Color.Red
                    Else
                        cfz = Color.Blue
                    End If
                End If
                Stift.Color = cfz
                p.DrawLine(Stift, x1, BY0 - y1, x2, BY0 - y2)
            Next Ix2
        Next Iy2
        ' Same scheme along y, with segments reaching node Iy2 + 1.
        For Iy2 = 0 To nTy - 1
            For Ix2 = 0 To nTx
                x1 = CInt(XR + MA * (xP(Ix2, Iy2) - XA) + zentx)
                y1 = CInt(XR + MA * (yP(Ix2, Iy2) - YA) + AZ(Ix2, Iy2) * MS + zenty)
                x2 = CInt(XR + MA * (xP(Ix2, Iy2 + 1) - XA) + zentx)
                y2 = CInt(XR + MA * (yP(Ix2, Iy2 + 1) - YA) + AZ(Ix2, Iy2 + 1) * MS + zenty)
                If IP = 3 Or IP = 4 Or IP = 5 Then
                    If AZ(Ix2, Iy2 + 1) < 0 Then
                        cfz = Color.Red
                    Else
                        cfz = Color.Blue
                    End If
                End If
                Stift.Color = cfz
                p.DrawLine(Stift, x1, BY0 - y1, x2, BY0 - y2)
            Next Ix2
        Next Iy2

        ' Diagramm: Bezugslinien
        If blnGrundlinien = True Then
            ' Optional vertical gray line from each grid node up to its value.
            For Iy1 = 0 To nTy ' Grundl.
                For Ix1 = 0 To nTx
                    x1 = CInt(XR + MA * (xP(Ix1, Iy1) - XA) + zentx)
                    y1 = CInt(XR + MA * (yP(Ix1, Iy1) - YA) + zenty)
                    x2 = CInt(XR + MA * (xP(Ix1, Iy1) - XA) + zentx)
                    y2 = CInt(XR + MA * (yP(Ix1, Iy1) - YA) + AZ(Ix1, Iy1) * MS + zenty)
                    cfz = Color.Gray
                    Stift.Color = cfz
                    p.DrawLine(Stift, x1, BY0 - y1, x2, BY0 - y2)
                Next Ix1
            Next Iy1
        End If
        Stift.Dispose()
        p.Dispose()

    End Sub

    ''' <summary>
    ''' Draws the flat grid without values; with Grundlinien off only the four outer edges are drawn
    ''' (rows 0 and nTy, columns 0 and nTx).
    ''' </summary>
    Sub Plotten_Sys()
        ' Koordinatensystem

        Dim x1, y1, x2, y2 As Integer, ix As Integer, iy As Integer

        ' Bildfläche
        Dim p As Graphics = Me.CreateGraphics

        ' Grundlinien
        For iy = 0 To nTy
            For ix = 0 To nTx - 1
                x1 = CInt(XR + MA * (xP(ix, iy) - XA) + zentx)
                y1 = CInt(XR + MA * (yP(ix, iy) - YA) + zenty)
                x2 = CInt(XR + MA * (xP(ix + 1, iy) - XA) + zentx)
                y2 = CInt(XR + MA * (yP(ix + 1, iy) - YA) + zenty)
                If blnGrundlinien = True Then
                    p.DrawLine(Stift1, x1, BY0 - y1, x2, BY0 - y2)
                Else    ' Außenkanten
                    If iy = 0 Or iy = nTy Then p.DrawLine(Stift1, x1, BY0 - y1, x2, BY0 - y2)
                End If
           Next ix
        Next iy
        For iy = 0 To nTy - 1
            For ix = 0 To nTx
                x1 = CInt(XR + MA * (xP(ix, iy) - XA) + zentx)
                y1 = CInt(XR + MA * (yP(ix, iy) - YA) + zenty)
                x2 = CInt(XR + MA * (xP(ix, iy + 1) - XA) + zentx)
                y2 = CInt(XR + MA * (yP(ix, iy + 1) - YA) + zenty)
                If blnGrundlinien = True Then
                    p.DrawLine(Stift1, x1, BY0 - y1, x2, BY0 - y2)
                Else
                    If ix = 0 Or ix = nTx Then p.DrawLine(Stift1, x1, BY0 - y1, x2, BY0 - y2)
                End If
            Next ix
        Next iy

        ' The load rectangle is drawn on top of the base grid when enabled.
        If blnLastfläche = True Then Plotten_Last()
        p.Dispose()

    End Sub

    ''' <summary>
    ''' Draws the Bx by By load area centered on the model origin through the same projection as the
    ''' grid.
    ''' </summary>
    Sub Plotten_Last()

        Dim x1, x2, x3, x4, y1, y2 As Integer
        Dim XL1, XL2, XL3, XL4, YL1, YL2 As Single

        ' Bildfläche
        Dim p As Graphics = Me.CreateGraphics

        ' horizontal
        XL1 = (-Bx / 2 + verx * (ly - By / 2))
        ' The skew term uses ly ± By/2 because the y origin of the grid lies at index offset ly in
        ' the skew term of xP.
        XL3 = (Bx / 2 + verx * (ly - By / 2))
        XL2 = (-Bx / 2 + verx * (ly + By / 2))
        XL4 = (Bx / 2 + verx * (ly + By / 2))
        ' vertikal
        YL1 = (-By / 2 * very)
        ' Both x corners on one edge share the same projected y, so two y values suffice.
        YL2 = (By / 2 * very)

        x1 = CInt(XR + MA * (XL1 - XA) + zentx)  ' 1/1
        x2 = CInt(XR + MA * (XL2 - XA) + zentx)  ' 1/2
        x3 = CInt(XR + MA * (XL3 - XA) + zentx)  ' 2/1
        x4 = CInt(XR + MA * (XL4 - XA) + zentx)  ' 2/2
        y1 = CInt(XR + MA * (YL1 - YA) + zenty)  ' 1/1
        y2 = CInt(XR + MA * (YL2 - YA) + zenty)  ' 1/2

        ' Front and back edges of the parallelogram.
        p.DrawLine(Stift2, x1, BY0 - y1, x3, BY0 - y1)
        p.DrawLine(Stift2, x2, BY0 - y2, x4, BY0 - y2)
        ' Slanted side edges joining front and back corners.
        p.DrawLine(Stift2, x1, BY0 - y1, x2, BY0 - y2)
        p.DrawLine(Stift2, x3, BY0 - y1, x4, BY0 - y2)
        p.Dispose()

    End Sub

    ''' <summary>
    ''' Scales values so that the largest absolute value is drawn XR − 5 pixels high; e.g. XR = 60
    ''' and max |AZ| = 2.75 gives MS = 20 px per unit.
    ''' </summary>
    Sub Maßstab(ByVal IP As Integer, ByVal AZ As Single(,))
        ' Zuordnung Werte - Pixel
        Dim z As Single
        Dim Ix1, Iy1 As Integer
        z = -1.0E+06
        For Ix1 = 0 To nTx
            For Iy1 = 0 To nTy
                If Math.Abs(AZ(Ix1, Iy1)) > z Then z = Math.Abs(AZ(Ix1, Iy1))
            Next Iy1
        Next Ix1
        ' An all-zero array would divide by zero, so the peak is floored at 0.001.
        If z <= 0.001 Then z = 0.001
        MS = (XR - 5) / z
    End Sub

    ''' <summary>
    ''' Sizes the node arrays from nTx and nTy; ReDim clears them, so Start_Plotten must refill xP
    ''' and yP afterwards.
    ''' </summary>
    Sub DimensionierungPlot()
        'plott variablen dimensionieren (nTx..):Modellparameter
        ReDim xP(nTx, nTy), yP(nTx, nTy)
        ReDim AZ(nTx, nTy)
    End Sub


    ''' <summary>
    ''' Advances to the next quantity, shows a repeat note after the fifth and wraps back to 1.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Label2.Text = ""
        PLOT = 1

        If IP1 = 0 Then IP1 = 1
        IP1 = IP1 + 1
        If IP1 = 6 Then
            Label3.Text = "Wiederholung"
        Else
            Label3.Text = ""
        End If
        If IP1 = 6 Then IP1 = 1


        'Belastungskurven
        ix = 0
        ' Refresh paints synchronously, so ix has already been incremented when the label below
        ' reads it.
        Me.Refresh()
        Label7.Text = "(" + Str$(ix) + " Durchläufe )"
    End Sub

    ''' <summary>
    ''' Returns to the input form.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
        frmHalbr.Show()
    End Sub

    ''' <summary>
    ''' Redraws the current quantity, e.g. after the check boxes changed the display flags.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        ix = 0
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Parses the x skew factor; on a parse error the preloaded Wert1 keeps the old verx.
    ''' </summary>
    Public Sub textbox1_leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Leave
        Wert1 = verx
        EingPr(TextBox1.Text) ' verz_x 
        verx = Wert1

        Me.Refresh()

    End Sub

    Public Sub textbox2_leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Leave

        Wert1 = very
        EingPr(TextBox2.Text) ' verz_y 
        very = Wert1
        Me.Refresh()

    End Sub


    ''' <summary>
    ''' With a nonzero qh symmetry is refused and the box is reset to unchecked.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If Math.Abs(qh) > 0.0 Then
            CheckBox1.Checked = False   ' Symmetriebelastung
        Else
            If CheckBox1.Checked = True Then
                blnSymmetrie = True   '   Symmetrie
            Else
                blnSymmetrie = False
            End If
            If Math.Abs(qz) > 0.0 Then BodenSpgVerf_qz()
        End If
    End Sub

    ''' <summary>
    ''' Only sets the flag; the plot changes at the next redraw with ix = 0.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = False Then
            blnGrundlinien = False   '   Grundlinien
        Else
            blnGrundlinien = True   '   Grundl.
        End If
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked = False Then
            blnLastfläche = False   '   Lastfläche
        Else
            blnLastfläche = True   '   Lastfläche
        End If
    End Sub

    ''' <summary>
    ''' Converts user input to a number in Wert1, accepting a decimal comma.
    ''' </summary>
    Sub EingPr(ByVal Eing1 As String)
        Dim punkt As Integer
        Try
            punkt = InStr(Eing1, ",") ' EURO-Land
            ' Only the first comma is replaced, e.g. "0,6" becomes "0.6" and Val yields 0.6.
            If punkt > 0 Then Mid(Eing1, punkt, 1) = "."
            ' Empty input is read as 0.
            If Eing1 = "" Then Eing1 = "0"
            Wert1 = Val(Eing1)
        Catch
            MsgBox("fehlerhafte Eingabe")
            Exit Sub
        End Try
    End Sub

End Class

' Die Tests bedienen die Fenster des Programms wie ein Anwender; sie teilen sich dessen
' Standardinstanzen und die Felder von modHalbr und laufen darum nacheinander in einer Klasse.
Public Class HalbraumTests

    ''' <summary>
    ''' Gives access to the program's My.Forms default instances; assigning Nothing to one disposes
    ''' it, and the next read creates a fresh form.
    ''' </summary>
    Private Shared ReadOnly Property Formulare As WindowsApplication1.My.MyProject.MyForms
        Get
            Return WindowsApplication1.My.MyProject.Forms
        End Get
    End Property

    ' Öffnet frmHalbr neu, also mit Vorbelegung
    Private Shared Function Starten() As frmHalbr
        ' Discarding both default forms makes the next access build a new frmHalbr whose Load
        ' reruns Vorbelegung.
        Formulare.frmHalbrPlot = Nothing
        Formulare.frmHalbr = Nothing
        Formulare.frmHalbr.Show()
        Application.DoEvents()
        Return Formulare.frmHalbr
    End Function

    ' Eingaben paarweise: Nummer der TextBox, Text; dann Berechnen
    Private Shared Function Berechnen(ParamArray Eingaben() As String) As frmHalbrPlot
        Dim f As frmHalbr = Starten()
        ' Arguments come in pairs; an odd count runs Eingaben(i + 1) past the array end.
        For i As Integer = 0 To Eingaben.Length - 1 Step 2
            f.Controls("TextBox" & Eingaben(i)).Text = Eingaben(i + 1)
        Next
        ' PerformClick runs Button1_Click synchronously, so the fields are computed and
        ' frmHalbrPlot shown before DoEvents handles pending messages.
        f.Button1.PerformClick()
        Application.DoEvents()
        Formulare.frmHalbrPlot.Refresh()
        Return Formulare.frmHalbrPlot
    End Function

    ' Wert mit dem größten Betrag, wie ihn die Berechnung als Maximum führt
    Private Shared Function Spitze(ByVal A As Single(,)) As Single
        ' Starting at 0 keeps the winner's sign and returns 0 for an empty or all-zero array, e.g.
        ' {3, -5, 4} gives -5.
        Dim s As Single = 0
        For Each w As Single In A
            If Math.Abs(w) > Math.Abs(s) Then s = w
        Next
        Return s
    End Function

    <Fact>
    Public Sub Start_zeigt_Vorbelegung()
        Dim f As frmHalbr = Starten()
        Assert.Equal("Halbraum 5.0", f.Text)
        Dim Werte() As Single = {Bx, By, z, Es, mue, qz, qh, lx, ly, x0, y0}
        Assert.Equal(New Single() {0.4, 0.4, 0.8, 40, 0.3, 750, 0, 2, 2, 0, 0}, Werte)
        For i As Integer = 1 To 11
            ' Val reads box i back for field i - 1, so TextBox1 to TextBox11 follow the order of
            ' Werte.
            Assert.Equal(Werte(i - 1), CSng(Val(f.Controls("TextBox" & i).Text)))
        Next
    End Sub

    <Fact>
    Public Sub Vertikallast_berechnet_Raster_und_zeigt_Grafik()
        Dim plot As frmHalbrPlot = Berechnen("1", "0,4", "11", "")
        Assert.Equal(0.4F, Bx)
        Assert.True(blnBerechnung)
        Assert.True(plot.Visible)
        Assert.False(Formulare.frmHalbr.Visible)
        Assert.Equal(40, sig_A.GetUpperBound(0))
        ' Vergleichswerte: Boussinesqs Punktlastlösungen, unabhängig über die Lastfläche integriert
        Assert.Equal(-81.06, sig_A(20, 20), 2)
        Assert.Equal(2.42, Math.Abs(vz_A(20, 20)), 2)
        Assert.Equal(0.28, Math.Abs(vx_A(25, 20)), 2)
    End Sub

    <Fact>
    Public Sub Horizontallast_addiert_sich_zur_Vertikallast()
        Dim plot As frmHalbrPlot = Berechnen("7", "50")
        ' Cerrutis Lösung über die Lastfläche integriert: 0,0316 mm bei x = 0,5 m
        Assert.Equal(0.032, Math.Abs(vz_Ahor(25, 20)), 3)
        Assert.NotEqual(0.0F, sig_Ahor(30, 20))
        ' Superposition is checked exactly, cell by cell, over the whole grid 0..nTx by 0..nTy.
        For i As Integer = 0 To nTx
            For j As Integer = 0 To nTy
                Assert.Equal(vz_Aver(i, j) + vz_Ahor(i, j), vz_A(i, j))
                Assert.Equal(sig_Aver(i, j) + sig_Ahor(i, j), sig_A(i, j))
            Next
        Next
        ' Each click advances the display by one, from 1 (vz) to 2 (vx) and then 3 (sigz).
        plot.Button1.PerformClick()
        Assert.Equal("2. Verformungen vx, max = " & maxvx.ToString("##0.00 mm"), plot.Label2.Text)
        plot.Button1.PerformClick()
        Assert.Equal("3. Bodenspannungen sigz, max = " & Spitze(sig_A).ToString("##0.00 ") & "kN/m²", plot.Label2.Text)
    End Sub

    <Fact>
    Public Sub Grafik_schaltet_durch_fuenf_Zustandsgroessen()
        Dim plot As frmHalbrPlot = Berechnen()
        Assert.StartsWith("1. Verformungen vz, max = ", plot.Label2.Text)
        Dim Namen() As String = {"Verformungen vx", "Bodenspannungen sigz", "Bodenspannungen sigx", "Bodenspannungen sigy", "Verformungen vz"}
        For i As Integer = 0 To 4
            plot.Button1.PerformClick()
            ' (i + 1) Mod 5 + 1 yields 2, 3, 4, 5 and then 1, e.g. i = 4 gives 5 Mod 5 + 1 = 1, so
            ' the fifth click returns to vz.
            Assert.StartsWith(((i + 1) Mod 5 + 1) & ". " & Namen(i) & ", max = ", plot.Label2.Text)
        Next
    End Sub

    <Fact>
    Public Sub Verzerrung_wird_gelesen_und_neu_gezeichnet()
        Dim plot As frmHalbrPlot = Berechnen()
        ' Moving focus from TextBox1 to TextBox2 is what makes the form take the new text into
        ' verx; an empty box gives 0.
        plot.TextBox1.Focus()
        plot.TextBox1.Text = "0,5"
        plot.TextBox2.Focus()
        Assert.Equal(0.5F, verx)
        plot.TextBox1.Focus()
        plot.TextBox1.Text = ""
        plot.TextBox2.Focus()
        Assert.Equal(0.0F, verx)
        ' Label2 is cleared so the check only passes if Button3 writes it again.
        plot.Label2.Text = ""
        plot.Button3.PerformClick()
        Assert.StartsWith("1. Verformungen vz", plot.Label2.Text)
    End Sub

    <Fact>
    Public Sub Darstellung_setzt_Grundlinien_und_Lastflaeche()
        Dim plot As frmHalbrPlot = Berechnen("7", "50")
        plot.CheckBox2.Checked = True
        plot.CheckBox3.Checked = False
        plot.CheckBox1.Checked = True
        Assert.True(blnGrundlinien)
        Assert.False(blnLastfläche)
        ' With qh = 50 the form does not let the symmetry box stay checked.
        Assert.False(plot.CheckBox1.Checked)
        ' ohne Horizontallast folgt die Symmetrie dem Häkchen
        plot = Berechnen()
        plot.CheckBox1.Checked = True
        Assert.True(blnSymmetrie)
        plot.CheckBox1.Checked = False
        Assert.False(blnSymmetrie)
    End Sub

    <Fact>
    Public Sub Zurueck_schliesst_Grafik_und_zeigt_Hauptfenster()
        Dim plot As frmHalbrPlot = Berechnen()
        plot.Button2.PerformClick()
        Application.DoEvents()
        Assert.True(plot.IsDisposed)
        Assert.True(Formulare.frmHalbr.Visible)
    End Sub

    <Fact>
    Public Sub Massstab_zaehlt_Spitze_in_Spalte_0()
        ' x0 = 2 equals the default half-width lx; the scale MS must map the largest |vz| anywhere
        ' in the grid to XR - 5.
        Dim plot As frmHalbrPlot = Berechnen("10", "2")
        Assert.Equal(plot.XR - 5, plot.MS * Math.Abs(Spitze(vz_A)), 2)
    End Sub

End Class

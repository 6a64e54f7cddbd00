''' <summary>
''' Input window of the half-space calculation: on load it sets the shared module fields to defaults
''' through Vorbelegung and shows them in eleven labelled text boxes. Button1 writes the boxes back
''' into those same fields, runs the calculation and opens frmHalbrPlot; this form is only hidden,
''' so its entries stay for a return from the plot.
''' </summary>
Public Class frmHalbr

    Private Sub frmHalbr_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Vorbelegung must run before the boxes are filled, since each box shows the field's
        ' current value.
        Vorbelegung()
        With Me
            .Text = strPgmName & " " & strVersion
            .Label1.Text = "Lastbreite Bx [m]"
            .TextBox1.Text = Bx.ToString
            .Label2.Text = "Lastbreite By [m]"
            .TextBox2.Text = By.ToString
            .Label3.Text = "Tiefe z [m]"
            .TextBox3.Text = z.ToString
            .Label4.Text = "Steifemodul Es [MN/m²]"
            .TextBox4.Text = Es.ToString
            .Label5.Text = "Querdehnzahl mue [-]"
            .TextBox5.Text = mue.ToString
            .Label6.Text = "Vertikallast qz [kN/m²]"
            .TextBox6.Text = qz.ToString
            .Label7.Text = "Horizontallast qh [kN/m²]"
            .TextBox7.Text = qh.ToString
            .Label8.Text = "Rasterbreite x: ±lx [m]"
            .TextBox8.Text = lx.ToString
            .Label9.Text = "Rasterbreite y: ±ly [m]"
            .TextBox9.Text = ly.ToString
            .Label10.Text = "Verschiebung x0 [m]"
            .TextBox10.Text = x0.ToString
            .Label11.Text = "Verschiebung y0 [m]"
            .TextBox11.Text = y0.ToString
        End With
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Bx = Wert(TextBox1)
        By = Wert(TextBox2)
        z = Wert(TextBox3)
        Es = Wert(TextBox4)
        mue = Wert(TextBox5)
        qz = Wert(TextBox6)
        qh = Wert(TextBox7)
        lx = Wert(TextBox8)
        ly = Wert(TextBox9)
        x0 = Wert(TextBox10)
        y0 = Wert(TextBox11)

        ' Berechnung: der Horizontalanteil baut auf den Ergebnissen aus qz auf
        Dimensionierung()
        BodenSpgVerf_qz()
        If qh <> 0 Then BodenSpgVerf_qx()
        blnBerechnung = True

        frmHalbrPlot.Show()
        Me.Hide()
    End Sub

    Function Wert(ByVal Eing As TextBox) As Single
        ' wie frmHalbrPlot.EingPr: Komma als Dezimalzeichen, leeres Feld = 0
        Return Val(Replace(Eing.Text, ",", "."))
    End Function

End Class

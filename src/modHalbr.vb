''' <summary>
''' Computes displacements and stresses on a rectangular grid of points caused by a uniform load on
''' a rectangular area, summing a closed-form corner function over the four rectangle corners at
''' each point. All inputs, results and grid arrays are module-level fields shared with the rest of
''' the program. Vorbelegung sets default inputs and the grid size, Dimensionierung then allocates
''' the arrays, BodenSpgVerf_qz fills the results for qz, and BodenSpgVerf_qx afterwards adds its qh
''' parts to the vz and sig totals. Each run also stores the signed extreme values as formatted
''' text.
''' </summary>
Module modHalbr
    Public strEHL As String
    Public strEHF As String
    Public strEHS As String
    Public strProjekt As String
    Public strPosition As String
    Public strDateiName As String
    ''' <summary>
    ''' Bx and By are the full side lengths of the loaded rectangle, whose corners sit at ±Bx/2 and
    ''' ±By/2. x0 and y0 shift every grid point, z is the same third coordinate for all points, and
    ''' x and y are overwritten by the grid loops.
    ''' </summary>
    Public Bx, By, z, Es, x, y, x0, y0, qz, qh, mue, EMod, GMod, vx, t As Single
    Public nTx, nTy As Integer
    ''' <summary>
    ''' x runs from -lx in steps of lx/20, so 40 steps end at +lx. The max fields keep the signed
    ''' value of largest magnitude from the last run.
    ''' </summary>
    Public lx, ly, maxvz, maxSig, maxSigx, maxSigy, maxvx, maxvy, verx, very As Single
    Public blnSymmetrie, blnGrundlinien, blnLastfläche, blnAllesSpeichern, blnBerechnung As Boolean
    Public x_A() As Single
    Public vz_A(,), sig_A(,) As Single
    ''' <summary>
    ''' The ...ver arrays receive BodenSpgVerf_qz results and the ...hor arrays BodenSpgVerf_qx
    ''' results. The plain ..._A arrays hold the qz results, and after the second routine vz_A and
    ''' sig_A hold the sums.
    ''' </summary>
    Public vz_Aver(,), vz_Ahor(,), sig_Aver(,), sig_Ahor(,) As Single
    Public sigx_Aver(,), sigx_Ahor(,) As Single
    Public sigy_Aver(,) As Single
    Public sigx_A(,), sigy_A(,) As Single
    Public vx_A(,) As Single
    Public vx_Aver(,), vx_Ahor(,) As Single

    ''' <summary>
    ''' Entries 1 to 4 hold the corner offsets in the order (-,-), (-,+), (+,+), (+,-).
    ''' </summary>
    Public X1(4), Y1(4) As Single
    ''' <summary>
    ''' Entries 1 to 5 pair a caption in strLinie with a formatted extreme in strZahl: vz, vx, sigz,
    ''' sigx, sigy.
    ''' </summary>
    Public strZahl(5), strLinie(5) As String


    Public Const strPgmName = "Halbraum"
    Public Const strVersion = "5.0"
    Public Sub Dimensionierung()
        ' ReDim takes upper bounds, so each grid spans 0..nTx by 0..nTy, matching both calculation
        ' loops. It also clears old results, so it must run after nTx and nTy are set and before
        ' BodenSpgVerf_qz.
        ReDim x_A(nTx)
        ReDim vz_A(nTx, nTy), sig_A(nTx, nTy)
        ReDim vz_Aver(nTx, nTy), vz_Ahor(nTx, nTy), sig_Aver(nTx, nTy), sig_Ahor(nTx, nTy)
        ReDim sigx_Aver(nTx, nTy), sigx_Ahor(nTx, nTy), sigy_Aver(nTx, nTy)
        ReDim sigx_A(nTx, nTy), sigy_A(nTx, nTy), vx_A(nTx, nTy)
        ReDim vx_Aver(nTx, nTy), vx_Ahor(nTx, nTy)
    End Sub
    Public Sub BodenSpgVerf_qz()
        Dim Kx, Ky, E, a, r, vz, sig, sigy, sigx, c, vzFaktor, sigFaktor As Single
        Dim i, j, k As Integer

        strLinie(1) = "Verformungen vz"
        strLinie(2) = "Verformungen vx"
        strLinie(3) = "Bodenspannungen sigz"
        strLinie(4) = "Bodenspannungen sigx"
        strLinie(5) = "Bodenspannungen sigy"
        ' With the defaults this gives "kN/m²", the unit appended to the stress maxima.
        strEHS = strEHF & "/" & strEHL & "²"
        ' This is the standard relation from a constrained modulus to Young's modulus. For
        ' example, Es = 40 and mue = 0.3 give 40·1.3·0.4/0.7 ≈ 29.71, and GMod ≈ 29.71/2.6 ≈
        ' 11.43.
        EMod = Es * (1 + mue) * (1 - 2 * mue) / (1 - mue)
        GMod = EMod / 2 / (1 + mue)

        ' The /1000 here and the later *1000 cancel, so vz = -qz·c/(4π·GMod). Both factors are
        ' negative, and the corner sums below are also negated.
        vzFaktor = -qz / 1000 / 4 / Math.PI / GMod
        sigFaktor = -qz / 2 / Math.PI
        maxvz = 0
        maxvx = 0
        maxSig = 0
        maxSigx = 0
        maxSigy = 0
        For i = 0 To nTx
            ' For lx = 2, i = 0 gives x = -2, i = 20 gives 0 and i = 40 gives +2. With nTx = 20
            ' only x ≤ 0 is covered.
            x = -lx + i * lx / 20
            x_A(i) = x
            X1(1) = -Bx / 2
            X1(2) = -Bx / 2
            X1(3) = Bx / 2
            X1(4) = Bx / 2
            Y1(1) = -By / 2
            Y1(2) = By / 2
            Y1(3) = By / 2
            Y1(4) = -By / 2
            For j = 0 To nTy
                y = -ly + j * ly / 20
                c = 0
                ' The signs (-1)^k run -, +, -, + over the corners, giving the negative of F(b,d)
                ' - F(b,c) - F(a,d) + F(a,c) over the shifted rectangle.
                For k = 1 To 4 Step 1
                    Kx = x0 + x + X1(k)
                    Ky = y0 + y + Y1(k)
                    r = (Kx ^ 2 + Ky ^ 2 + z ^ 2) ^ 0.5
                    E = 2 * (1 - mue) * (Kx * Math.Log(Ky + r) + Ky * Math.Log(Kx + r))
                    E = E - (1 - 2 * mue) * z * Math.Atan(Kx * Ky / z / r)
                    c = c + E * (-1) ^ k
                Next

                vz = vzFaktor * c * 1000
                ' Both grids receive -vz, while maxvz compares and keeps vz itself.
                vz_Aver(i, j) = -vz
                vz_A(i, j) = -vz
                If Math.Abs(vz) > Math.Abs(maxvz) Then maxvz = vz
                c = 0
                For k = 1 To 4 Step 1
                    Kx = x0 + x + X1(k)
                    Ky = y0 + y + Y1(k)
                    r = (Kx ^ 2 + Ky ^ 2 + z ^ 2) ^ 0.5

                    a = z * Math.Log(Ky + r)
                    E = Ky * Math.Log(z + r) + z * Math.Log(Ky + r)
                    ' Near Kx = 0, Atan(Ky/Kx) is undefined. The Else branch adds and then
                    ' subtracts Kx·π/2, so the Kx terms drop out; this is their limit, since Kx
                    ' times a bounded angle tends to zero.
                    If Math.Abs(Kx) > 0.000001 Then
                        E = E + Kx * Math.Atan(Ky / Kx)
                        E = a + (1 - 2 * mue) * (E - Kx * Math.Atan(Ky * z / Kx / r))
                    Else
                        E = E + Kx * Math.PI / 2
                        E = a + (1 - 2 * mue) * (E - Kx * Math.PI / 2)
                    End If
                    c = c + E * (-1) ^ k
                Next
                vx = -vzFaktor * c * 1000
                vx_Aver(i, j) = -vx
                vx_A(i, j) = -vx
                If Math.Abs(vx) > Math.Abs(maxvx) Then maxvx = vx

                c = 0
                For k = 1 To 4 Step 1
                    Kx = x0 + x + X1(k)
                    Ky = y0 + y + Y1(k)
                    r = (Kx ^ 2 + Ky ^ 2 + z ^ 2) ^ 0.5
                    E = (1 / (Kx ^ 2 + z ^ 2) + 1 / (Ky ^ 2 + z ^ 2)) * Kx * Ky * z / r
                    E = E + Math.Atan(Ky * Kx / z / r)
                    c = c + E * (-1) ^ k
                Next
                sig = sigFaktor * c
                sig_Aver(i, j) = -sig
                sig_A(i, j) = -sig
                If Math.Abs(sig) > Math.Abs(maxSig) Then maxSig = sig
                c = 0
                For k = 1 To 4 Step 1
                    Kx = x0 + x + X1(k)
                    Ky = y0 + y + Y1(k)
                    r = (Kx ^ 2 + Ky ^ 2 + z ^ 2) ^ 0.5

                    a = Kx * Ky * z
                    E = a / (Kx ^ 2 + z ^ 2) / r
                    E = E - 2 * mue * Math.Atan(a / z ^ 2 / r)
                    ' As Kx tends to zero, both arctangents tend to the same ±π/2, so omitting
                    ' them gives their limit.
                    If Math.Abs(Kx) > 0.000001 Then
                        E = E - (1 - 2 * mue) * Math.Atan(Ky / Kx)
                        E = E + (1 - 2 * mue) * Math.Atan(Ky * z / Kx / r)
                    End If
                    c = c + E * (-1) ^ k
                Next
                sigx = sigFaktor * c
                ' Unlike vz, vx and sig, the values sigx and sigy are stored without negation.
                sigx_Aver(i, j) = sigx
                sigx_A(i, j) = sigx
                If Math.Abs(sigx) > Math.Abs(maxSigx) Then maxSigx = sigx
                c = 0
                For k = 1 To 4 Step 1
                    Kx = x0 + x + X1(k)
                    Ky = y0 + y + Y1(k)
                    r = (Kx ^ 2 + Ky ^ 2 + z ^ 2) ^ 0.5

                    a = Kx * Ky * z
                    E = a / (Ky ^ 2 + z ^ 2) / r
                    E = E - 2 * mue * Math.Atan(a / z ^ 2 / r)
                    If Math.Abs(Ky) > 0.000001 Then
                        E = E - (1 - 2 * mue) * Math.Atan(Kx / Ky)
                        E = E + (1 - 2 * mue) * Math.Atan(Kx * z / Ky / r)
                    End If
                    c = c + E * (-1) ^ k
                Next
                sigy = sigFaktor * c
                sigy_Aver(i, j) = sigy
                sigy_A(i, j) = sigy
                If Math.Abs(sigy) > Math.Abs(maxSigy) Then maxSigy = sigy
            Next
        Next
        ' The format rounds to two decimals, so -1.234 becomes "-1.23 mm".
        strZahl(1) = maxvz.ToString("##0.00 mm")
        strZahl(2) = maxvx.ToString("##0.00 mm")
        strZahl(3) = maxSig.ToString("##0.00 ") & strEHS
        strZahl(4) = maxSigx.ToString("##0.00 ") & strEHS
        strZahl(5) = maxSigy.ToString("##0.00 ") & strEHS
    End Sub
    Public Sub BodenSpgVerf_qx()
        Dim Kx, Ky, E, G, a, r, vz, sig, vzFaktor, sigFaktor As Single
        Dim i, j, k As Integer
        ' The moduli are recomputed here, so this routine uses the current Es and mue.
        EMod = Es * (1 + mue) * (1 - 2 * mue) / (1 - mue)
        GMod = EMod / 2 / (1 + mue)

        vzFaktor = -qh / 1000 / 4 / Math.PI / GMod
        sigFaktor = -qh / 2 / Math.PI
        ' Only vz and sig get a qh part; vx, sigx and sigy and their maxima from BodenSpgVerf_qz
        ' stay unchanged.
        maxvz = 0
        maxSig = 0
        For i = 0 To nTx
            x = -lx + i * lx / 20
            x_A(i) = x
            X1(1) = -Bx / 2
            X1(2) = -Bx / 2
            X1(3) = Bx / 2
            X1(4) = Bx / 2
            Y1(1) = -By / 2
            Y1(2) = By / 2
            Y1(3) = By / 2
            Y1(4) = -By / 2
            For j = 0 To nTy
                y = -ly + j * ly / 20
                E = 0
                For k = 1 To 4 Step 1
                    Kx = x0 + x + X1(k)
                    Ky = y0 + y + Y1(k)
                    r = (Kx ^ 2 + Ky ^ 2 + z ^ 2) ^ 0.5
                    G = Kx
                    ' G replaces Kx only as a divisor, and a tiny negative Kx also becomes
                    ' +0.000001. The multiplying Kx stays as it is, so that product stays near
                    ' zero.
                    If Math.Abs(G) < 0.000001 Then G = 0.000001
                    a = z * Math.Log(Ky + r)
                    a = a - (1 - 2 * mue) * (Ky * Math.Log(z + r) + z * Math.Log(Ky + r) + Kx * (Math.Atan(Ky / G) - Math.Atan(Ky * z / (G * r))))
                    E = E + a * (-1) ^ k
                Next
                vz = vzFaktor * E * 1000
                vz_Ahor(i, j) = -vz
                ' The total reads vz_Aver from BodenSpgVerf_qz, so that routine must run first on
                ' the same grid (nTx, nTy, lx, ly, x0, y0).
                vz_A(i, j) = vz_Aver(i, j) + vz_Ahor(i, j)
                ' maxvz now tracks the total, not the qh part alone.
                If Math.Abs(vz_A(i, j)) > Math.Abs(maxvz) Then maxvz = vz_A(i, j)
                E = 0
                For k = 1 To 4 Step 1
                    Kx = x0 + x + X1(k)
                    Ky = y0 + y + Y1(k)
                    r = (Kx ^ 2 + Ky ^ 2 + z ^ 2) ^ 0.5
                    a = Ky * z ^ 2 / ((Kx ^ 2 + z ^ 2) * r)
                    E = E + a * (-1) ^ k
                Next
                sig = sigFaktor * E
                sig_Ahor(i, j) = -sig
                ' As with vz, sig_Aver must already hold this grid's qz stresses.
                sig_A(i, j) = sig_Aver(i, j) + sig_Ahor(i, j)
                If Math.Abs(sig_A(i, j)) > Math.Abs(maxSig) Then maxSig = sig_A(i, j)
            Next
        Next
        ' Only entries 1 and 3 are rewritten here, with the maxima of the totals.
        strZahl(1) = maxvz.ToString("##0.00 mm")
        strZahl(3) = maxSig.ToString("##0.00 ") & strEHS
    End Sub
    Public Sub Vorbelegung()
        strEHL = "m"
        strEHF = "kN"
        strProjekt = "Beispiel"
        strPosition = "1"
        Bx = 2
        By = 0.3
        z = 1.3
        Es = 15
        qz = 100
        qh = 0
        lx = 4
        ly = 4
        y0 = 0
        x0 = 0
        Bx = 0.4
        By = 0.4
        z = 0.8
        Es = 40
        qz = 750
        qh = 0
        lx = 2
        ly = 2
        y0 = 0
        x0 = 0

        ' blnSymmetrie is read before being reset to False below, so its value before the call
        ' picks the grid. True gives 20 steps (x from -lx to 0), and False gives 40 (from -lx to
        ' +lx).
        If blnSymmetrie Then
            nTx = 20
            nTy = 20
        Else
            nTx = 40
            nTy = 40
        End If
        mue = 0.3
        verx = 1
        very = 0.6
        blnSymmetrie = False
        blnGrundlinien = False
        blnLastfläche = True
        blnAllesSpeichern = True
    End Sub
End Module

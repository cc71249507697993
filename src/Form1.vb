' Draws a perspective wire-frame of a simulated random sea surface in PictureBox1, using
' parameters typed into the form's text boxes. Button1_Click and Button3_Click sample the surface
' height on a grid by calling one of Wave's three spectrum routines at each point, rotate and
' project each point to a pixel, and draw a border plus one of three line patterns. Button3_Click
' repeats this each frame with a later time until another click replaces it, and Button2_Click
' clears the picture and restores default inputs. Form1_Load must run first because it creates the
' Graphics g that every handler draws through, and the handlers share the form's scratch fields
' and the i and j counters. Inside Wave, each spectrum routine builds its frequency spectrum,
' samples wave directions by inverting a cosine-power spread, calls Newton for each frequency
' bin's wavenumber, and leaves the summed height in retZ for the caller to read.
Imports System.Math
Public Class Form1

    ''' <summary>
    ''' Shared by every drawing loop; each loop sets its colour to blue before drawing.
    ''' </summary>
    Dim pen As New System.Drawing.Pen(System.Drawing.Color.Blue)
    Dim g As Graphics
    ''' <summary>
    ''' Scratch values shared by both drawing handlers: x and y are ground offsets in pixels from
    ''' the picture centre, xx and yy the rotated offsets, Xe, Ye and Ze eye coordinates, and Sx and
    ''' Sy the projected pixel.
    ''' </summary>
    Dim x, y As Double
    Dim Xe, Ye, Ze As Double
    Dim xx, yy As Double
    Dim Sx0, Sy0, Sx, Sy As Integer
    ''' <summary>
    ''' i and j are form fields, not locals, so every loop in both handlers reuses them, the busy
    ''' loop included; no value carries meaning from one loop to the next.
    ''' </summary>
    Dim i, j As Integer
    ''' <summary>
    ''' Counts Button3 clicks; each animation loop keeps its own copy and compares it with this
    ''' field after every frame.
    ''' </summary>
    Dim animation As Integer

    ''' <summary>
    ''' Sines and cosines of the view angles, computed once per click so the per-point projection
    ''' needs only multiplications.
    ''' </summary>
    Dim SinTheta, CosTheta, SinPhi, CosPhi As Double
    ''' <summary>
    ''' Sine and cosine of -Theta; since STheta = -SinTheta, the rotation gives xx = x·cosθ + y·sinθ
    ''' and yy = -x·sinθ + y·cosθ.
    ''' </summary>
    Dim STheta, CTheta As Double
    Dim retZ As Double
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Lines drawn through this Graphics are not retained by the PictureBox, so anything that
        ' repaints the control can erase a frame; the same object is reused by every handler.
        g = PictureBox1.CreateGraphics()


    End Sub

    ''' <summary>
    ''' Draws one frame at time 0: reads the inputs, samples the surface on a grid, projects each
    ''' sample, then draws the border and the chosen line pattern.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim XdisV, YdisV As Integer
        Dim LeeV, LssV As Integer
        Dim ThetaV, PhiV As Double
        Dim WtypeV As Double
        Dim spec As Double
        Dim DirectionV As Double
        Dim maxSV As Double
        Dim DnumV As Integer
        '以上可變動參數--------------------------------------
        Dim depthV, Cyc, Hei As Double
        Dim NumfV As Integer


        ' Each Parse throws FormatException on blank or non-numeric text, so every field must hold
        ' a number before the click.
        XdisV = Integer.Parse(Xdis.Text)
        YdisV = Integer.Parse(Ydis.Text)
        LeeV = Integer.Parse(Lee.Text)
        LssV = Integer.Parse(Lss.Text)
        ThetaV = Double.Parse(Thetaa.Text)
        PhiV = Double.Parse(Phii.Text)
        ' WtypeV selects the line pattern (1, 2 or 3) and spec the spectrum (1, 2 or 3); with any
        ' other spec no routine runs, Waven.retZ stays 0 and the surface is flat.
        WtypeV = Double.Parse(Wtype.Text)
        spec = Double.Parse(spectrum.Text)
        DirectionV = Double.Parse(Direction.Text)
        maxSV = Double.Parse(maxS.Text)
        DnumV = Integer.Parse(Dnum.Text)

        depthV = Double.Parse(Depth.Text)
        Cyc = Double.Parse(Period.Text)
        Hei = Double.Parse(Height.Text)
        NumfV = Integer.Parse(Numf.Text)
        '----以上讀入變數----
        Dim Waven As New Wave
        ' Degrees to radians; Theta enters only the horizontal rotation, and Phi is the only angle
        ' that mixes the height into Ye and Ze.
        ThetaV = PI * ThetaV / 180
        PhiV = PI * PhiV / 180

        '------------------------------------------------------
        Dim NY, NX As Integer
        Dim yWave As Integer
        Dim dv, dvv As Double
        Dim iMax, jMax, xWave As Integer
        NY = PictureBox1.Height
        NX = PictureBox1.Width
        ' dv scales pixel offsets to the integer coordinates passed to the spectrum routines; dvv
        ' scales the returned height back to pixels.
        dv = 0.2
        dvv = 5
        ' Integer assignment rounds: 636/10 = 63.6 gives iMax = 64, and 391/10 gives jMax = 39.
        ' XdisV and YdisV must be positive; zero makes the quotient infinite and its conversion
        ' throws.
        iMax = NX / XdisV
        jMax = NY / YdisV
        ' j reaches jMax + 1 at Sw2 = NY (1 + 391/10 = 40.1 rounds to 40), which the second spare
        ' row holds; the drawing loops stop at jMax.
        Dim XA(iMax + 1, jMax + 2) As Integer
        Dim YA(iMax + 1, jMax + 2) As Integer
        ' S and T2 hold one tracked screen Y per drawn line, indexed by column i or row j, so only
        ' slots up to iMax or jMax are used.
        Dim S((2 * iMax + 1) * (2 * jMax + 1)) As Integer
        Dim T2((2 * iMax + 1) * (2 * jMax + 1)) As Integer
        Dim X1, X2, Y1, Y2 As Integer
        Dim time As Double = 0
        ' Screen position of the ground point x = y = 0 at zero height; Integer assignment rounds,
        ' giving 318 for a width of 636.
        Sx0 = CInt(PictureBox1.Width / 2)
        Sy0 = CInt(PictureBox1.Height / 2)
        SinTheta = Sin(ThetaV)
        SinPhi = Sin(PhiV)
        CosTheta = Cos(ThetaV)
        CosPhi = Cos(PhiV)
        STheta = Sin(-ThetaV)
        CTheta = Cos(-ThetaV)

        '-----------------------------------------------------------

        Dim Sw1, Sw2 As Integer
        '--------------------------------------------
        For Sw1 = 0 To NX Step XdisV
            ' Sw1 is a multiple of XdisV, so i is exact: Sw1 = 0 gives i = 1 and, for a width of
            ' 636, Sw1 = 630 gives i = 64 = iMax.
            i = 1 + Sw1 / XdisV
            ' x falls as Sw1 grows, so column 1 lies at the positive-x edge of the grid.
            x = NX / 2 - Sw1
            ' dv = 0.2 maps pixel offsets to wave coordinates; the column at Sw1 = 0 has x = 318
            ' and xWave = 64.
            xWave = x * dv

            ' Sw2 steps by one pixel, not by YdisV, so several consecutive rows round to the same
            ' j (Sw2 = 12 and 14 both give j = 2); each still calls the spectrum routine, and the
            ' last write to a j is the one drawn. A 636 by 391 picture needs 64 × 392 = 25088
            ' calls per frame.
            For Sw2 = 0 To NY
                j = 1 + Sw2 / YdisV
                y = NY / 2 - Sw2
                yWave = y * dv

                ' Each call rebuilds the spectrum, directions and phases from fixed seeds, so
                ' every point sees the same wave components and only x, y and time differ; the
                ' height comes back in Waven.retZ rather than as a return value.
                If spec = 1 Then Waven.JONSWAP(depthV, xWave, yWave, time, Hei, Cyc, NumfV, DnumV, maxSV, DirectionV)
                If spec = 2 Then Waven.BMO(depthV, xWave, yWave, time, Hei, Cyc, NumfV, DnumV, maxSV, DirectionV)
                If spec = 3 Then Waven.BMS(depthV, xWave, yWave, time, Hei, Cyc, NumfV, DnumV, maxSV, DirectionV)

                '------------- z----------------
                '------------- x----------------

                retZ = Waven.retZ * dvv
                xx = x * CTheta - y * STheta
                yy = x * STheta + y * CTheta


                ' Viewing transform for an eye at distance LeeV: Xe and Ye lie across the line of
                ' sight and Ze along it. A point at x = y = 0 with zero height gives Xe = Ye = 0
                ' and Ze = LeeV, so it projects to (Sx0, Sy0).
                Xe = -xx * SinTheta + yy * CosTheta
                Ye = -xx * CosTheta * CosPhi - yy * SinTheta * CosPhi + retZ * SinPhi
                Ze = -xx * CosTheta * SinPhi - yy * SinTheta * SinPhi - retZ * CosPhi + LeeV

                ' Perspective divide with screen distance LssV; Sy subtracts because screen Y
                ' grows downward. With θ = 0, φ = 30°, LeeV = 1000 and LssV = 800, the point x =
                ' 100, y = 0 at zero height gives Ye = -86.6, Ze = 950 and Sy = Sy0 + 73. Ze must
                ' stay positive, and at zero the Integer assignment throws.
                Sx = Sx0 + LssV * Xe / Ze
                Sy = Sy0 - LssV * Ye / Ze


                XA(i, j) = Sx
                YA(i, j) = Sy
                '------------------------------------------------------
            Next
        Next
        pen.Color = System.Drawing.Color.Blue
        ' The frame is drawn first: rows j = jMax and j = 1, then columns i = iMax and i = 1.
        For i = 1 To iMax - 1
            X1 = XA(i, jMax)
            Y1 = YA(i, jMax)
            X2 = XA(i + 1, jMax)
            Y2 = YA(i + 1, jMax)
            g.DrawLine(pen, X1, Y1, X2, Y2)

            X1 = XA(i, 1)
            Y1 = YA(i, 1)
            X2 = XA(i + 1, 1)
            Y2 = YA(i + 1, 1)
            g.DrawLine(pen, X1, Y1, X2, Y2)

        Next
        For j = 1 To jMax - 1
            X1 = XA(iMax, j)
            Y1 = YA(iMax, j)
            X2 = XA(iMax, j + 1)
            Y2 = YA(iMax, j + 1)
            g.DrawLine(pen, X1, Y1, X2, Y2)

            X1 = XA(1, j)
            Y1 = YA(1, j)
            X2 = XA(1, j + 1)
            Y2 = YA(1, j + 1)
            g.DrawLine(pen, X1, Y1, X2, Y2)
        Next

        '-------------------------波峰-------------------------------
        '計算波浪極值
        For i = 0 To iMax * jMax
            S(i) = 0
            T2(i) = PictureBox1.Height
        Next

        '同一條線內比較大小,挑選最大者畫線

        pen.Color = System.Drawing.Color.Blue

        ' Pattern 1 draws the lines of constant i, along j. Because T2 and S are both set to the
        ' end just drawn, each later segment on a line is drawn only when its end's screen Y
        ' differs from the last drawn end's Y.
        If WtypeV = 1 Then
            For i = 1 To iMax
                For j = 1 To jMax - 1

                    X1 = XA(i, j)
                    Y1 = YA(i, j)
                    X2 = XA(i, j + 1)
                    Y2 = YA(i, j + 1)

                    ' T2 starts at the picture height, so any end above the bottom edge passes on
                    ' first visit.
                    If Y2 < T2(i) Or Y2 > S(i) Then
                        T2(i) = Y2
                        S(i) = Y2
                        g.DrawLine(pen, X1, Y1, X2, Y2)
                    End If

                Next
            Next
        End If

        '----------------------------------------------------------
        If WtypeV = 2 Then
            ' Pattern 2 draws the lines of constant j, along i, using the same test keyed by j.
            For j = 1 To jMax
                For i = 1 To iMax - 1

                    X1 = XA(i, j)
                    Y1 = YA(i, j)
                    X2 = XA(i + 1, j)
                    Y2 = YA(i + 1, j)
                    If Y2 < T2(j) Or Y2 > S(j) Then
                        T2(j) = Y2
                        S(j) = Y2
                        g.DrawLine(pen, X1, Y1, X2, Y2)
                    End If
                Next
            Next
        End If

        ''-------------------------網格---
        If WtypeV = 3 Then
            ' Pattern 3 draws both families, the constant-i lines first and then the constant-j
            ' lines.
            For i = 1 To iMax
                For j = 1 To jMax - 1

                    X1 = XA(i, j)
                    Y1 = YA(i, j)
                    X2 = XA(i, j + 1)
                    Y2 = YA(i, j + 1)

                    If Y2 < T2(i) Or Y2 > S(i) Then
                        T2(i) = Y2
                        S(i) = Y2


                        g.DrawLine(pen, X1, Y1, X2, Y2)
                    End If

                Next
            Next

            For j = 1 To jMax
                For i = 1 To iMax - 1

                    X1 = XA(i, j)
                    Y1 = YA(i, j)
                    X2 = XA(i + 1, j)
                    Y2 = YA(i + 1, j)
                    If Y2 < T2(j) Or Y2 > S(j) Then
                        T2(j) = Y2
                        S(j) = Y2


                        g.DrawLine(pen, X1, Y1, X2, Y2)
                    End If


                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Clears the picture and restores default inputs. Depth, Period and Height are set to a single
    ''' space, which Double.Parse rejects, so they must be typed before drawing; Integer.Parse
    ''' accepts the trailing space in "64 ".
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        g.Clear(Color.LightGray)
        Period.Text = " "
        Height.Text = " "
        Numf.Text = "64 "
        Depth.Text = " "
        Period.Text = " "
        Height.Text = " "
        Xdis.Text = "10"
        Ydis.Text = "10"
        Thetaa.Text = "30"
        Phii.Text = "30"
        Lee.Text = "1000"
        Lss.Text = "800"
        spectrum.Text = "2"
        Wtype.Text = "3"
        Direction.Text = "90"
        maxS.Text = "25"
        Dnum.Text = "20"

    End Sub
    ''' <summary>
    ''' Computes the surface height at one point. Each spectrum routine fills retZ, and Newton fills
    ''' k, L, C and Cg as a side effect for the bin being processed.
    ''' </summary>
    Class Wave
        Public k, L, C, Cg As Double
        Public d, T As Double  ''水深 週期
        Public time As Double     ''時間
        Public retZ As Double
        ''' <summary>
        ''' Working values used only by JONSWAP; BMO and BMS declare their own f, f1 and f2 locals,
        ''' which hide these fields.
        ''' </summary>
        Dim gamma As Double
        Dim alpha As Double
        Dim beta As Double
        Dim tpeak As Double
        Dim fpeak As Double
        Dim c1j As Double
        Dim c2j As Double
        Dim sigma As Double
        Dim f As Double          '波譜函數   
        Dim f0 As Double         '波譜函數
        Dim f1 As Double         '波譜函數
        Dim f2 As Double         '波譜函數 

        ''' <summary>
        ''' Solves the linear dispersion relation kh·tanh(kh) = k0h by Newton–Raphson for depth d
        ''' and period T, with gravity 9.8, and stores wavelength, phase speed, group speed and
        ''' wavenumber in the fields.
        ''' </summary>
        Sub Newton(ByVal d As Double, ByVal T As Double)
            Dim pi2 As Double = 2 * PI
            Dim nt As Integer
            Dim cp As Double
            Dim Th As Double
            Dim yy As Double
            Dim ytmp As Double
            Dim tanhy As Double
            Dim hh As Double
            Dim dy As Double
            Dim k0h2 As Double
            Dim k0h As Double
            '除波數,波長,波速,群速
            'T=週期 d=水深
            'newton-Raphson Method 牛頓疊代法
            nt = 100
            ' Deep-water wavenumber 2π/L0, with L0 = 9.8·T²/2π, times d. For d = 10 and T = 8, L0
            ' ≈ 99.8 and k0h2 ≈ 0.63, so the shallow branch runs.
            k0h2 = pi2 * d / (9.8 * T * T / pi2)
            ' dy starts at 10 so each loop body runs at least once; yy is the tolerance on the
            ' relative change between successive estimates.
            dy = 10
            yy = 0.00001

            cp = 0
            If k0h2 > nt Then '深海波
                cp = k0h2
            ElseIf k0h2 < 1 Then '淺海波
                ' In shallow water tanh(kh) ≈ kh, so √k0h2 is the starting guess; the middle range
                ' starts from k0h2 itself.
                k0h = System.Math.Sqrt(k0h2)
                Do While Abs(dy) > yy
                    ytmp = Sinh(k0h)
                    tanhy = Cosh(k0h) / ytmp
                    ' Newton step for g(x) = x - k0h2·coth(x), whose derivative is 1 + k0h2·(coth²
                    ' - 1); the root satisfies x·tanh(x) = k0h2, and for k0h2 ≈ 0.63 it settles
                    ' near 0.89.
                    cp = k0h - (k0h - k0h2 * tanhy) / (1 + k0h2 * (tanhy * tanhy - 1))
                    dy = 1 - (cp / k0h)
                    k0h = cp
                Loop
            Else '一般波 Newton-Raphson Method計算深淺波變化
                k0h = k0h2
                Do While Abs(dy) > yy
                    ytmp = Sinh(k0h)
                    tanhy = Cosh(k0h) / ytmp
                    cp = k0h - (k0h - k0h2 * tanhy) / (1 + k0h2 * (tanhy * tanhy - 1))
                    dy = 1 - (cp / k0h)
                    k0h = cp
                Loop
            End If

            Th = cp
            ' Th is kh, so L = 2πd/kh = 2π/k; in the example above, L ≈ 62.8/0.89 ≈ 71 m, and C is
            ' L/T.
            L = pi2 * d / Th '波長
            C = pi2 * d / T / Th '波速

            hh = Sinh(2 * Th)
            ' The factor (1 + 2kh/sinh 2kh)/2 tends to 1/2 in deep water and to 1 in shallow
            ' water.
            Cg = C / 2 * (1 + 2 * Th / hh) '群速
            k = Th / d '波數
        End Sub

        ''' <summary>
        ''' Builds a JONSWAP spectrum from H13 and T13, draws numD directions from a cos^(2·Iww)
        ''' spread, then sums nspec·numD cosine components at (x, y, time) into retZ. Every random
        ''' number comes from a 15-bit linear congruential generator restarted at 13 on each call,
        ''' so every call uses identical directions and phases.
        ''' </summary>
        Sub JONSWAP(ByVal d As Double, ByVal x As Integer, ByVal y As Integer, ByVal time As Double, ByVal H13 As Double,
                    ByVal T13 As Double, ByVal nspec As Integer, ByVal numD As Integer, ByVal Smax As Double, ByVal mainD As Double)
            Dim dirSign As Double
            ' spc is indexed from 1 to nspec, so nspec must not exceed 4096.
            Dim spc(4096) As Double
            Dim angle(60) As Double
            Dim i As Integer
            Dim ii As Integer
            Dim period As Double
            Dim kx As Double
            Dim ky As Double
            Dim ranNum1 As Double
            Dim ranP As Double
            Dim Theta As Double
            Dim serN As Double
            Dim ran As Integer
            Dim ranNum2 As Double
            Dim omega As Double
            Dim wid As Double
            ' main_s and main_e are periods in seconds; the difference of their reciprocals, 1 -
            ' 0.05 = 0.95, is the band width divided into nspec bins.
            Dim main_s As Double = 1
            Dim main_e As Double = 20
            Dim df_s As Double = 1.0 / main_s
            Dim df_e As Double = 1.0 / main_e
            Dim df1 As Double
            ' With nspec = 64, df1 = 0.95/64 ≈ 0.0148, so bin frequencies df1·(i-1) run from 0 to
            ' about 0.94.
            df1 = (df_s - df_e) / nspec
            Dim pi2 As Double = 2 * Math.PI
            Dim Idum As Integer = 13
            Dim halfPi As Double = PI / 2
            Dim Ndum As Integer = 13
            Dim seed As Integer
            Dim Iww As Integer
            Dim Num2 As Integer
            Dim Numw As Integer
            Dim Num1 As Integer
            Dim n As Integer
            Dim co As Double
            Dim c1 As Double
            Dim c2 As Double
            Dim Thetaa As Double
            Dim pfi As Double
            ' Main direction in radians; 90° makes the shift applied to sampled directions zero.
            Dim ObliqueD As Double = mainD / 180 * PI

            '以下foF(w,f)波譜形式.波向函數-----------------------------------------------------------------
            gamma = 3.3
            alpha = 0.0624 / (0.23 + 0.0336 * gamma - 0.185 / (1.9 + gamma))
            beta = alpha * (1.094 - 0.01915 * Log(gamma))
            ' For γ = 3.3 the divisor is 1 - 0.132·3.5^-0.559 ≈ 0.934, so T13 = 10 s gives tpeak ≈
            ' 10.7 s and fpeak ≈ 0.093 Hz, close to bin 7 (f ≈ 0.089) when nspec = 64.
            tpeak = T13 / (1.0 - 0.132 * (gamma + 0.2) ^ (-0.559))     ' 尖峰週期
            fpeak = 1 / tpeak             '尖峰頻率
            ' Folded constants, so that spc = c1j·f^-5·exp(c2j·f^-4)·γ^exp(f2), which is
            ' β·H²·Tp^-4·f^-5·exp(-1.25·(Tp·f)^-4) times the peak factor.
            c1j = beta * (H13 ^ 2) * (tpeak ^ (-4.0))
            c2j = -1.25 * (tpeak ^ (-4.0))

            For i = 1 To nspec
                ' Bin 1 has f = 0, where f^-5 is infinite, so it is forced to zero.
                If i = 1 Then spc(i) = 0.0
                If i <> 1 Then
                    f = df1 * (i - 1)
                    ' The peak width is 0.07 below the peak frequency and 0.09 at or above it.
                    If f < fpeak Then sigma = 0.07
                    If f >= fpeak Then sigma = 0.09
                    f1 = c2j * f ^ (-4)
                    f2 = -((tpeak * f - 1.0) ^ 2) / (2 * sigma ^ 2)      '尖峰因素
                    ' Below -25, exp(f2) is under 1.4e-11, so γ^exp(f2) differs from 1 by less
                    ' than 2e-11 and is set to 1.
                    If f2 < -25 Then f0 = 1.0      '尖峰因素
                    If f2 >= -25 Then f0 = gamma ^ Exp(f2)
                    ' Bins whose exponential factor is under exp(-25) are zeroed: with tpeak =
                    ' 10.7 and nspec = 64, bins 2 and 3 give f1 ≈ -1970 and -123 and are cut,
                    ' while bin 4 gives about -24.3 and is kept.
                    If f1 < -25 Then
                        spc(i) = 0.0
                    End If
                    If f1 >= -25 Then spc(i) = c1j * f ^ (-5) * Exp(f1) * f0
                End If
            Next 'NEXT I

            '以下方向分布 Smax可調整
            Iww = 0.11 * Smax + 0.55
            Num2 = 2 * Iww

            Num1 = 1
            Numw = 1
            ' Num1 collects the even product 2n·(2n-2)···2 and Numw the odd product (2n-1)···1;
            ' for Iww = 3 these are 48 and 15, so co = 15π/48 ≈ 0.982, the area under cos^6 from
            ' -π/2 to π/2.
            Do
                Num1 = Num1 * Num2
                Numw = Numw * (Num2 - 1)
                Num2 = Num2 - 2
            Loop While Num2 > 0
            co = (PI * Numw) / Num1
            ' Restarting at 13 on every call gives every grid point the same direction set.
            seed = Ndum
            ' numD must not exceed 60, the upper bound of angle.
            For ii = 1 To numD
                Do
                    ' Linear congruential step modulo 2^15: from seed 13 the first value is 174222
                    ' mod 32768 = 10382, so ranNum2 ≈ 0.317. After the first step seed stays below
                    ' 32768, so the product stays within Integer range.
                    ran = (12869 * seed + 6925) Mod 32768
                    ranNum2 = ran / 2 ^ 15
                    seed = ran
                    ' The target area is a uniform fraction of co, so inverting the cumulative
                    ' area gives a direction whose density is proportional to cos^(2·Iww).
                    ranP = ranNum2 * co
                    ' Bisection on Thetaa over [0, π], which the cosine sees as -π/2 to π/2.
                    Theta = 0.0
                    pfi = PI
                    Do
                        Thetaa = (Theta + pfi) / 2.0
                        wid = pfi - Theta

                        c1 = Thetaa
                        c2 = Thetaa - halfPi
                        For n = 1 To Iww
                            ' This is the reduction formula: each pass raises the cosine power by
                            ' two, and the term at -π/2 vanishes because the cosine there is zero.
                            ' After the loop, c1 is the area under cos^(2·Iww) from -π/2 to
                            ' Thetaa - π/2, the same power as co.
                            c1 = (Math.Sin(c2) * (Math.Cos(c2) ^ (2 * n - 1)) +
                            ((2 * (n) - 1) * (c1))) / (2 * (n))
                        Next 'NEXT n
                        ' c1 > 0 means the area up to Thetaa exceeds the target, so the upper
                        ' bound moves down; otherwise the lower bound moves up. The loop stops
                        ' once the bracket is narrower than half a degree, after at most 10
                        ' passes.
                        c1 = c1 - ranP
                        If c1 = 0.0 Then
                            Exit Do
                        Else
                            If c1 > 0.0 Then

                                pfi = Thetaa
                            End If
                            If c1 < 0.0 Then

                                Theta = Thetaa
                            End If
                        End If

                    Loop While wid >= PI / 360
                    ' With mainD = 0 no shift is made; otherwise the sample moves by ObliqueD -
                    ' π/2.
                    If mainD <> 0 Then
                        Thetaa -= halfPi - ObliqueD
                    End If
                    ' Failing this test jumps to aa, which repeats the outer Do with the next
                    ' random number; passing stores the angle and jumps to ppp for the next
                    ' direction.
                    If dirSign > 0 And (Thetaa <= ObliqueD - halfPi Or Thetaa >= PI) Or dirSign < 0 And (Thetaa <= 0.0 Or Thetaa >= halfPi + ObliqueD) Then
                        GoTo aa
                    End If

                    ' Stores Thetaa - 3π/2; for mainD = 90 the draws centre on Thetaa = π/2, so
                    ' the stored angles centre on -π.
                    angle(ii) = Thetaa - halfPi - PI
                    GoTo ppp
aa:
                Loop
ppp:
            Next 'NEXT I

            'Integral of energies for all directions
            serN = 0.0

            ' Phases also restart at 13, so a given bin and direction keep the same phase at every
            ' point and time; only the kx, ky and omega·time terms vary.
            seed = Idum
            For i = 1 To nspec
                period = 1 / (df1 * (i - 1))
                ' This is the period of the bin's frequency df1·(i-1). Newton overwrites k, L, C and
                ' Cg, so kx and ky must follow it to use this bin's k; bin 1 (f = 0) gets NaN,
                ' which its zero energy leaves unused. After the loop those fields describe the
                ' last bin, whose period is 1/(df1·(nspec-1)) ≈ 1.07 s for nspec = 64, not the
                ' input period.
                Newton(d, period)

                kx = k * x
                ky = k * y

                For ii = 1 To numD

                    ran = (12869 * seed + 6925) Mod 32768
                    ranNum1 = ran / 2 ^ 15
                    ' Phase uniform in [0, 2π).
                    ranP = ranNum1 * pi2
                    seed = ran
                    omega = pi2 * df1 * (i - 1)
                    If spc(i) <> 0 Then

                        ' Each of the numD directions adds a component of amplitude
                        ' √(2·df1·S(f)/numD) with its own phase, so together they carry the bin's
                        ' energy. Bins with zero energy are skipped but still draw a random
                        ' number, so the phase sequence does not depend on the spectrum.
                        serN = serN + Sqrt(2 * df1 * spc(i) / numD) *
                            Math.Cos(kx * Math.Cos(angle(ii)) +
                            ky * Math.Sin(angle(ii)) - omega * time + ranP)
                    End If
                Next
            Next
            retZ = serN

        End Sub








        ''' <summary>
        ''' Same sequence of steps as JONSWAP, but the spectrum is
        ''' 0.257·H13²·T13^-4·f^-5·exp(-1.03·(T13·f)^-4), with no peak factor; directions, phases
        ''' and the summation match JONSWAP's.
        ''' </summary>
        Sub BMO(ByVal d As Double, ByVal x As Integer, ByVal y As Integer, ByVal time As Double, ByVal H13 As Double,
             ByVal T13 As Double, ByVal nspec As Integer, ByVal numD As Integer, ByVal Smax As Double, ByVal mainD As Double)
            Dim dirSign As Double
            Dim spc(4096) As Double
            Dim angle(60) As Double
            Dim i As Integer
            Dim ii As Integer
            Dim f As Double
            Dim f1 As Double
            Dim f2 As Double
            Dim period As Double
            Dim kx As Double
            Dim ky As Double
            Dim ranNum1 As Double
            Dim ranP As Double
            Dim Theta As Double
            Dim serN As Double
            Dim ran As Integer
            Dim ranNum2 As Double
            Dim omega As Double
            Dim wid As Double
            Dim main_s As Double = 1
            Dim main_e As Double = 20
            Dim df_s As Double = 1.0 / main_s
            Dim df_e As Double = 1.0 / main_e
            Dim df1 As Double
            ' Same bin width, 0.95/nspec, as JONSWAP; nspec must stay within 4096 and numD within
            ' 60.
            df1 = (df_s - df_e) / nspec
            Dim pi2 As Double = 2 * Math.PI
            Dim Idum As Integer = 13
            Dim halfPi As Double = PI / 2
            Dim Ndum As Integer = 13
            Dim seed As Integer
            Dim Iww As Integer
            Dim Num2 As Integer
            Dim Numw As Integer
            Dim Num1 As Integer
            Dim n As Integer
            Dim co As Double
            Dim c1 As Double
            Dim c2 As Double
            Dim Thetaa As Double
            Dim pfi As Double
            Dim ObliqueD As Double = mainD / 180 * PI

            '以下
            Dim cHs As Double = 0.257 * H13 ^ 2
            Dim omgp As Double
            Dim omgm As Double
            omgp = T13 ^ (-4)
            omgm = -1.03 * omgp
            ' c2 holds the spectrum scale only until the spectrum loop ends, because the bisection
            ' reuses it for Thetaa - π/2; this loop must therefore run first.
            c2 = cHs * omgp
            For i = 1 To nspec
                If i = 1 Then spc(i) = 0.0
                If i <> 1 Then
                    f = df1 * (i - 1)
                    f1 = f ^ (-4)
                    f2 = omgm * f1
                    ' For T13 = 10 and nspec = 64, the exponent is below -25 for bins 2 to 4 (f up
                    ' to about 0.045), which are zeroed; bin 5 at f ≈ 0.059 gives about -8.3.
                    If f2 < (-25) Then spc(i) = 0.0
                    ' f1/f is f^-5.
                    If f2 >= -25 Then spc(i) = (c2 * f1 / f) * Exp(f2)
                End If
            Next 'NEXT I
            ' Same spread as JONSWAP: Iww is 0.11·Smax + 0.55 rounded, and co is the area under
            ' cos^(2·Iww).
            Iww = 0.11 * Smax + 0.55
            Num2 = 2 * Iww
            Num1 = 1
            Numw = 1
            Do
                Num1 = Num1 * Num2
                Numw = Numw * (Num2 - 1)
                Num2 = Num2 - 2
            Loop While Num2 > 0
            co = (PI * Numw) / Num1
            ' Same seed and generator as JONSWAP, so all three routines draw identical directions
            ' for equal numD, Smax and mainD.
            seed = Ndum
            For ii = 1 To numD
                Do
                    ran = (12869 * seed + 6925) Mod 32768
                    ranNum2 = ran / 2 ^ 15
                    seed = ran
                    ranP = ranNum2 * co
                    Theta = 0.0
                    pfi = PI
                    Do
                        Thetaa = (Theta + pfi) / 2.0
                        wid = pfi - Theta

                        c1 = Thetaa
                        c2 = Thetaa - halfPi
                        For n = 1 To Iww
                            c1 = (Math.Sin(c2) * (Math.Cos(c2) ^ (2 * n - 1)) +
                            ((2 * (n) - 1) * (c1))) / (2 * (n))
                        Next 'NEXT n
                        c1 = c1 - ranP
                        If c1 = 0.0 Then
                            Exit Do
                        Else
                            If c1 > 0.0 Then


                                pfi = Thetaa
                            End If
                            If c1 < 0.0 Then


                                Theta = Thetaa
                            End If
                        End If

                    Loop While wid >= PI / 360
                    If mainD <> 0 Then
                        Thetaa -= halfPi - ObliqueD
                    End If
                    If dirSign > 0 And (Thetaa <= ObliqueD - halfPi Or Thetaa >= PI) Or dirSign < 0 And (Thetaa <= 0.0 Or Thetaa >= halfPi + ObliqueD) Then
                        GoTo aa
                    End If


                    angle(ii) = Thetaa - halfPi - PI
                    GoTo ppp '離開DO-LOOP UNTIL而跳到PPP接下一行
aa:
                Loop
ppp:
            Next 'NEXT I

            'Integral of energies for all directions
            serN = 0.0

            ' Phases restart at 13, giving each bin and direction the same phase at every grid
            ' point.
            seed = Idum
            For i = 1 To nspec
                period = 1 / (df1 * (i - 1))
                ' Bin 1's period is 1/0; as in JONSWAP, its zero energy keeps the result out of
                ' serN.
                Newton(d, period)

                '按頻率..........................
                kx = k * x
                ky = k * y
                '按方向............................
                For ii = 1 To numD
                    ran = (12869 * seed + 6925) Mod 32768
                    ranNum1 = ran / 2 ^ 15
                    ranP = ranNum1 * pi2
                    seed = ran
                    omega = pi2 * df1 * (i - 1)
                    If spc(i) <> 0 Then
                        serN = serN + Sqrt(2 * df1 * spc(i) / numD) *
                        Math.Cos(kx * Math.Cos(angle(ii)) +
                        ky * Math.Sin(angle(ii)) - omega * time + ranP)
                    End If
                Next

            Next
            retZ = serN
        End Sub



        ''' <summary>
        ''' Same as BMO, with 0.205 and -0.75 in place of 0.257 and -1.03. For T13 = 10 and nspec =
        ''' 64, only bins 2 and 3 fall below -25, and bin 4 gives about -19.
        ''' </summary>
        Sub BMS(ByVal d As Double, ByVal x As Integer, ByVal y As Integer, ByVal time As Double, ByVal H13 As Double,
          ByVal T13 As Double, ByVal nspec As Integer, ByVal numD As Integer, ByVal Smax As Double, ByVal mainD As Double)
            Dim dirSign As Double
            Dim spc(4096) As Double
            Dim angle(60) As Double
            Dim i As Integer
            Dim ii As Integer
            Dim f As Double
            Dim f1 As Double
            Dim f2 As Double
            Dim period As Double
            Dim kx As Double
            Dim ky As Double
            Dim ranNum1 As Double
            Dim ranP As Double
            Dim Theta As Double
            Dim serN As Double
            Dim ran As Integer
            Dim ranNum2 As Double
            Dim omega As Double
            Dim wid As Double
            Dim main_s As Double = 1
            Dim main_e As Double = 20
            Dim df_s As Double = 1.0 / main_s
            Dim df_e As Double = 1.0 / main_e
            Dim df1 As Double
            ' Bin width 0.95/nspec, as in the other two routines; nspec must stay within 4096 and
            ' numD within 60.
            df1 = (df_s - df_e) / nspec
            Dim pi2 As Double = 2 * Math.PI
            Dim halfPi As Double = PI / 2
            Dim Idum As Integer = 13
            Dim Ndum As Integer = 13
            Dim seed As Integer
            Dim Iww As Integer
            Dim Num2 As Integer
            Dim Numw As Integer
            Dim Num1 As Integer
            Dim n As Integer
            Dim co As Double
            Dim c1 As Double
            Dim c2 As Double
            Dim Thetaa As Double
            Dim pfi As Double
            Dim ObliqueD As Double = mainD / 180 * PI

            '以下
            Dim cHs As Double = 0.205 * H13 ^ 2
            Dim omgp As Double
            Dim omgm As Double
            omgp = T13 ^ (-4)
            omgm = -0.75 * omgp
            ' As in BMO, c2 is overwritten by the bisection, so the spectrum loop must come first.
            c2 = cHs * omgp
            For i = 1 To nspec
                If i = 1 Then spc(i) = 0.0
                If i <> 1 Then
                    f = df1 * (i - 1)
                    f1 = f ^ (-4)
                    f2 = omgm * f1
                    If f2 < (-25) Then spc(i) = 0.0
                    If f2 >= -25 Then spc(i) = (c2 * f1 / f) * Exp(f2)
                End If
            Next 'NEXT I
            Iww = 0.11 * Smax + 0.55
            Num2 = 2 * Iww
            Num1 = 1
            Numw = 1
            Do
                Num1 = Num1 * Num2
                Numw = Numw * (Num2 - 1)
                Num2 = Num2 - 2
            Loop While Num2 > 0
            co = (PI * Numw) / Num1
            ' Directions start from seed 13, matching the other routines.
            seed = Ndum
            For ii = 1 To numD
                Do
                    ran = (12869 * seed + 6925) Mod 32768
                    ranNum2 = ran / 2 ^ 15
                    seed = ran
                    ranP = ranNum2 * co
                    Theta = 0.0
                    pfi = PI
                    Do
                        Thetaa = (Theta + pfi) / 2.0
                        wid = pfi - Theta

                        c1 = Thetaa
                        c2 = Thetaa - halfPi
                        For n = 1 To Iww
                            c1 = (Math.Sin(c2) * (Math.Cos(c2) ^ (2 * n - 1)) +
                            ((2 * (n) - 1) * (c1))) / (2 * (n))
                        Next 'NEXT n
                        c1 = c1 - ranP
                        If c1 = 0.0 Then
                            Exit Do
                        Else
                            If c1 > 0.0 Then


                                pfi = Thetaa
                            End If
                            If c1 < 0.0 Then


                                Theta = Thetaa
                            End If
                        End If

                    Loop While wid >= PI / 360
                    If mainD <> 0 Then
                        Thetaa -= halfPi - ObliqueD
                    End If
                    If dirSign > 0 And (Thetaa <= ObliqueD - halfPi Or Thetaa >= PI) Or dirSign < 0 And (Thetaa <= 0.0 Or Thetaa >= halfPi + ObliqueD) Then
                        GoTo aa
                    End If
                    angle(ii) = Thetaa - halfPi - PI
                    GoTo ppp '離開DO-LOOP UNTIL而跳到PPP接下一行
aa:
                Loop
ppp:
            Next 'NEXT I

            'Integral of energies for all directions
            serN = 0.0

            ' Phases restart at 13, so every point shares them.
            seed = Idum
            For i = 1 To nspec
                period = 1 / (df1 * (i - 1))
                Newton(d, period)

                '按頻率..........................
                kx = k * x
                ky = k * y
                '按方向............................
                For ii = 1 To numD
                    ran = (12869 * seed + 6925) Mod 32768
                    ranNum1 = ran / 2 ^ 15
                    ranP = ranNum1 * pi2
                    seed = ran
                    omega = pi2 * df1 * (i - 1)
                    If spc(i) <> 0 Then
                        serN = serN + Sqrt(2 * df1 * spc(i) / numD) *
                        Math.Cos(kx * Math.Cos(angle(ii)) +
                        ky * Math.Sin(angle(ii)) - omega * time + ranP)
                    End If
                Next

            Next
            retZ = serN
        End Sub


    End Class
    ''' <summary>
    ''' This loop runs until the next click starts another; the earlier loop ends at its Await,
    ''' after it has finished its frame.
    ''' </summary>
    Private Async Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim XdisV, YdisV As Integer
        Dim LeeV, LssV As Integer
        Dim ThetaV, PhiV As Double
        Dim WtypeV As Double
        Dim spec As Double
        Dim DirectionV As Double
        Dim maxSV As Double
        Dim DnumV As Integer
        '以上可變動參數--------------------------------------
        Dim depthV, Cyc, Hei As Double
        Dim NumfV As Integer


        ' Parsing and setup repeat Button1's, under the same rules: positive XdisV and YdisV, and
        ' numeric text in every field.
        XdisV = Integer.Parse(Xdis.Text)
        YdisV = Integer.Parse(Ydis.Text)
        LeeV = Integer.Parse(Lee.Text)
        LssV = Integer.Parse(Lss.Text)
        ThetaV = Double.Parse(Thetaa.Text)
        PhiV = Double.Parse(Phii.Text)
        WtypeV = Double.Parse(Wtype.Text)
        spec = Double.Parse(spectrum.Text)
        DirectionV = Double.Parse(Direction.Text)
        maxSV = Double.Parse(maxS.Text)
        DnumV = Integer.Parse(Dnum.Text)

        depthV = Double.Parse(Depth.Text)
        Cyc = Double.Parse(Period.Text)
        Hei = Double.Parse(Height.Text)
        NumfV = Integer.Parse(Numf.Text)
        '----以上讀入變數----
        Dim Waven As New Wave
        ThetaV = PI * ThetaV / 180
        PhiV = PI * PhiV / 180

        '------------------------------------------------------
        Dim NY, NX As Integer
        Dim yWave As Integer
        Dim dv, dvv As Double
        Dim iMax, jMax, xWave As Integer
        NY = PictureBox1.Height
        NX = PictureBox1.Width
        dv = 0.2
        dvv = 5
        iMax = NX / XdisV
        jMax = NY / YdisV
        Dim XA(iMax + 1, jMax + 2) As Integer
        Dim YA(iMax + 1, jMax + 2) As Integer
        Dim S((2 * iMax + 1) * (2 * jMax + 1)) As Integer
        Dim T2((2 * iMax + 1) * (2 * jMax + 1)) As Integer
        Dim X1, X2, Y1, Y2 As Integer
        Sx0 = CInt(PictureBox1.Width / 2)
        Sy0 = CInt(PictureBox1.Height / 2)
        SinTheta = Sin(ThetaV)
        SinPhi = Sin(PhiV)
        CosTheta = Cos(ThetaV)
        CosPhi = Cos(PhiV)
        STheta = Sin(-ThetaV)
        CTheta = Cos(-ThetaV)

        '-----------------------------------------------------------

        Dim Sw1, Sw2 As Integer
        Dim time As Double
        Dim timeStep As Double
        Dim ii As Integer


        time = 0
        ' The counter is read and written only by handler code on the UI thread, since an await in
        ' a WinForms handler resumes there.
        animation += 1
        Dim thisAnimation As Integer = animation
        ' Sixteen frames per significant period; each frame passes a time timeStep later to the
        ' spectrum routines.
        timeStep = Cyc / 16
        ' Each pass repeats Button1's sampling, projection and drawing at the current time; only
        ' the -omega·time term of each component changes between frames.
        Do
            '--------------------------------------------
            For Sw1 = 0 To NX Step XdisV
                i = 1 + Sw1 / XdisV
                x = NX / 2 - Sw1
                xWave = x * dv

                For Sw2 = 0 To NY
                    j = 1 + Sw2 / YdisV
                    y = NY / 2 - Sw2
                    yWave = y * dv

                    If spec = 1 Then Waven.JONSWAP(depthV, xWave, yWave, time, Hei, Cyc, NumfV, DnumV, maxSV, DirectionV)
                    If spec = 2 Then Waven.BMO(depthV, xWave, yWave, time, Hei, Cyc, NumfV, DnumV, maxSV, DirectionV)
                    If spec = 3 Then Waven.BMS(depthV, xWave, yWave, time, Hei, Cyc, NumfV, DnumV, maxSV, DirectionV)

                    '------------- z----------------
                    '------------- x----------------

                    retZ = Waven.retZ * dvv
                    xx = x * CTheta - y * STheta
                    yy = x * STheta + y * CTheta


                    Xe = -xx * SinTheta + yy * CosTheta
                    Ye = -xx * CosTheta * CosPhi - yy * SinTheta * CosPhi + retZ * SinPhi
                    Ze = -xx * CosTheta * SinPhi - yy * SinTheta * SinPhi - retZ * CosPhi + LeeV

                    Sx = Sx0 + LssV * Xe / Ze
                    Sy = Sy0 - LssV * Ye / Ze


                    XA(i, j) = Sx
                    YA(i, j) = Sy
                    '------------------------------------------------------
                Next
            Next
            pen.Color = System.Drawing.Color.Blue
            For i = 1 To iMax - 1
                X1 = XA(i, jMax)
                Y1 = YA(i, jMax)
                X2 = XA(i + 1, jMax)
                Y2 = YA(i + 1, jMax)
                g.DrawLine(pen, X1, Y1, X2, Y2)

                X1 = XA(i, 1)
                Y1 = YA(i, 1)
                X2 = XA(i + 1, 1)
                Y2 = YA(i + 1, 1)
                g.DrawLine(pen, X1, Y1, X2, Y2)

            Next
            For j = 1 To jMax - 1
                X1 = XA(iMax, j)
                Y1 = YA(iMax, j)
                X2 = XA(iMax, j + 1)
                Y2 = YA(iMax, j + 1)
                g.DrawLine(pen, X1, Y1, X2, Y2)

                X1 = XA(1, j)
                Y1 = YA(1, j)
                X2 = XA(1, j + 1)
                Y2 = YA(1, j + 1)
                g.DrawLine(pen, X1, Y1, X2, Y2)
            Next

            '-------------------------波峰-------------------------------
            '計算波浪極值
            For i = 0 To iMax * jMax
                S(i) = 0
                T2(i) = PictureBox1.Height
            Next

            '同一條線內比較大小,挑選最大者畫線

            pen.Color = System.Drawing.Color.Blue

            If WtypeV = 1 Then
                For i = 1 To iMax
                    For j = 1 To jMax - 1

                        X1 = XA(i, j)
                        Y1 = YA(i, j)
                        X2 = XA(i, j + 1)
                        Y2 = YA(i, j + 1)

                        If Y2 < T2(i) Or Y2 > S(i) Then
                            T2(i) = Y2
                            S(i) = Y2
                            g.DrawLine(pen, X1, Y1, X2, Y2)
                        End If

                    Next
                Next
            End If

            '----------------------------------------------------------
            If WtypeV = 2 Then
                For j = 1 To jMax
                    For i = 1 To iMax - 1

                        X1 = XA(i, j)
                        Y1 = YA(i, j)
                        X2 = XA(i + 1, j)
                        Y2 = YA(i + 1, j)
                        If Y2 < T2(j) Or Y2 > S(j) Then
                            T2(j) = Y2
                            S(j) = Y2
                            g.DrawLine(pen, X1, Y1, X2, Y2)
                        End If
                    Next
                Next
            End If

            ''-------------------------網格---
            If WtypeV = 3 Then
                For i = 1 To iMax
                    For j = 1 To jMax - 1

                        X1 = XA(i, j)
                        Y1 = YA(i, j)
                        X2 = XA(i, j + 1)
                        Y2 = YA(i, j + 1)

                        If Y2 < T2(i) Or Y2 > S(i) Then
                            T2(i) = Y2
                            S(i) = Y2


                            g.DrawLine(pen, X1, Y1, X2, Y2)
                        End If

                    Next
                Next

                For j = 1 To jMax
                    For i = 1 To iMax - 1

                        X1 = XA(i, j)
                        Y1 = YA(i, j)
                        X2 = XA(i + 1, j)
                        Y2 = YA(i + 1, j)
                        If Y2 < T2(j) Or Y2 > S(j) Then
                            T2(j) = Y2
                            S(j) = Y2


                            g.DrawLine(pen, X1, Y1, X2, Y2)
                        End If


                    Next
                Next
            End If

            ' Each body line rounds back to Integer, so it adds exactly 1. ii grows by 3 per pass,
            ' so the innermost loop runs about 33 million times; by then i and j are far past
            ' their bounds, and both outer loops end after one pass. The window does not respond
            ' while this runs on the UI thread.
            For i = 1 To 100000
                For j = 1 To 10000000
                    For ii = 1 To 100000000
                        i = i + Math.Sqrt(2)
                        j = j + Math.Sqrt(2)
                        ii = ii + Math.Sqrt(2)
                        i = i + Math.Sqrt(2)
                        j = j + Math.Sqrt(2)
                        ii = ii + Math.Sqrt(2)
                    Next
                Next
            Next

            ' The Await hands control back to the message loop, which is when repaints and further
            ' clicks are handled.
            Await Task.Delay(500)
            ' Because this check comes before Clear, a replaced loop exits without clearing, and
            ' the new loop's first frame is drawn over its last one.
            If thisAnimation <> animation Then Exit Do
            ' Clears to the control colour, while Button2 clears to LightGray.
            g.Clear(SystemColors.Control)
            ' With Cyc = 10, each frame advances the simulated time by 0.625 s.
            time = time + timeStep
        Loop
    End Sub
End Class

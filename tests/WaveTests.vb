''' <summary>
''' Checks the wave arithmetic with no form shown. Newton's wavenumber is tested against ω² =
''' g·k·tanh(k·d) with g = 9.8, and the JONSWAP, BMO and BMS elevations are tested for variance over
''' a grid. Two more tests check the k a BMO sum leaves behind and how BMS answers a change of its
''' last argument. Each test reads the public k, L or retZ after a call, so it relies on that call
''' overwriting them.
''' </summary>
Public Class WaveTests

    <Theory>
    <InlineData(10.0, 8.0)>
    <InlineData(20.0, 5.0)>
    <InlineData(1000.0, 5.0)>
    Public Sub NewtonSolvesTheDispersionRelationInEachBranch(d As Double, period As Double)
        ' k0h2 = 4π²d/(gT²) is 0.63, 3.2 and 161: the shallow, general and deep branches.
        Dim w As New Muti3D.Form1.Wave
        w.Newton(d, period)
        Dim omega = 2 * Math.PI / period
        ' The tolerance is 1e-4 of ω²: for T = 8, ω ≈ 0.785 and ω² ≈ 0.617, so the allowed error
        ' is about 6e-5.
        Assert.Equal(omega * omega, 9.8 * w.k * Math.Tanh(w.k * d), omega * omega * 0.0001)
        Assert.Equal(2 * Math.PI / w.k, w.L, 0.000001)
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    Public Sub SeaVarianceMatchesTheSignificantHeight(spec As Integer)
        ' A sea of H1/3 = 1 m has a variance near H²/16, and its elevations are not rounded off.
        Dim w As New Muti3D.Form1.Wave
        Dim z As New List(Of Double)
        ' This is 31 by 31 points, so 961 elevations.
        For x = -300 To 300 Step 20
            For y = -300 To 300 Step 20
                If spec = 1 Then w.JONSWAP(10, x, y, 0, 1, 8, 64, 20, 25, 90)
                If spec = 2 Then w.BMO(10, x, y, 0, 1, 8, 64, 20, 25, 90)
                If spec = 3 Then w.BMS(10, x, y, 0, 1, 8, 64, 20, 25, 90)
                z.Add(w.retZ)
            Next
        Next
        Dim mean = z.Average()
        ' The band 0.9 to 1.3 on 16·variance allows a variance of about 0.056 to 0.081 around 1/16
        ' = 0.0625.
        Assert.InRange(z.Average(Function(v) (v - mean) ^ 2) * 16, 0.9, 1.3)
        ' At least 481 of the 961 values must differ.
        Assert.True(z.Distinct().Count() > z.Count / 2)
    End Sub

    <Fact>
    Public Sub SynthesisTakesEachBinsWavenumberFromItsFrequency()
        ' After the sum, k belongs to the last bin, frequency df1·(nspec-1) with df1 = 0.95/nspec.
        Dim w As New Muti3D.Form1.Wave
        w.BMO(10, 0, 0, 0, 2, 8, 64, 20, 25, 90)
        ' 0.95/64·63 ≈ 0.935, so ω ≈ 5.876.
        Dim omega = 2 * Math.PI * 0.95 / 64 * 63
        Assert.Equal(omega * omega, 9.8 * w.k * Math.Tanh(w.k * 10), omega * omega * 0.0001)
    End Sub

    <Fact>
    Public Sub TurningTheMainDirectionAQuarterTurnsTheSea()
        Dim w As New Muti3D.Form1.Wave
        For Each p In {New Point(7, 0), New Point(0, 11), New Point(-23, 40), New Point(50, -31)}
            w.BMS(10, p.X, p.Y, 0, 2, 8, 64, 20, 25, 180)
            Dim turned = w.retZ
            ' (y, −x) is (x, y) turned a quarter clockwise, e.g. (7, 0) becomes (0, −7); both
            ' results are compared after rounding to 9 decimals.
            w.BMS(10, p.Y, -p.X, 0, 2, 8, 64, 20, 25, 90)
            Assert.Equal(w.retZ, turned, 9)
        Next
    End Sub

End Class

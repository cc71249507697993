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
        Assert.Equal(omega * omega, 9.8 * w.k * Math.Tanh(w.k * d), omega * omega * 0.0001)
        Assert.Equal(2 * Math.PI / w.k, w.L, 0.000001)
    End Sub

    <Fact>
    Public Sub EachSpectrumGivesItsOwnNonZeroRow()
        Dim w As New Muti3D.Form1.Wave
        Dim rows As New List(Of String)
        For spec = 1 To 3
            Dim row As New List(Of Integer)
            For x = -60 To 60 Step 6
                If spec = 1 Then w.JONSWAP(10, x, 0, 0, 2, 8, 64, 20, 25, 90)
                If spec = 2 Then w.BMO(10, x, 0, 0, 2, 8, 64, 20, 25, 90)
                If spec = 3 Then w.BMS(10, x, 0, 0, 2, 8, 64, 20, 25, 90)
                row.Add(w.retZ)
            Next
            Assert.Contains(row, Function(z) z <> 0)
            rows.Add(String.Join(",", row))
        Next
        Assert.Equal(3, rows.Distinct().Count())
    End Sub

End Class

' The rules the result and save jobs rest on: the API grade and the module's helpers.
Public Class ResultTests

    Private Function Measured(ri As Short, capPrz As Short, enPrz As Short, nennC As Integer, avgC As Double) As ClassData
        Dim d As New ClassData
        d.Mess_Ri = ri
        d.Mess_CapacityPrz = capPrz
        d.Mess_EnergyPrz = enPrz
        d.Bat_NennC = nennC
        d.Mess_AVGC = avgC
        Return d
    End Function

    <Fact>
    Public Sub Api_AveragesTheFourScores()
        ' Ri 50 -> 100, capacity 95 % -> 100, energy 95 % -> 100, current 1C -> 80
        Assert.Equal(95S, Get_API(Measured(50, 95, 95, 2000, 2000)))
        ' Ri 250 -> 10, capacity 40 % -> 35, energy 60 % -> 50, current 0.25C -> 30
        Assert.Equal(31S, Get_API(Measured(250, 40, 60, 2000, 500)))
        ' Capacity and energy differ in the 81..91 band: 85 against 90
        Assert.Equal(CShort((85 + 100 + 90 + 80) / 4), Get_API(Measured(50, 85, 85, 1000, 1000)))
        ' A current between two bands (30.5 % of 1C) scores as the band above 30 %: 50
        Assert.Equal(CShort((100 + 100 + 100 + 50) / 4), Get_API(Measured(50, 95, 95, 2000, 610)))
    End Sub

    <Fact>
    Public Sub FormatZeit_PadsHoursMinutesSeconds()
        Assert.Equal("01:01:05", Show_FormatZeit(3665))
        Assert.Equal("00:00:00", Show_FormatZeit(0))
    End Sub
End Class

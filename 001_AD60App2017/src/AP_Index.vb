''' <summary>
''' Turns the battery measurements in a ClassData into one score. Get_API maps internal resistance,
''' energy percentage, capacity percentage and average current relative to nominal capacity onto
''' point scales, then averages the four. Each scale is a Select Case in which the first matching
''' Case wins, so a value on a shared boundary goes to the earlier Case. The voltage and
''' time-below-nominal graders first shift their thresholds by a NoteStrom grade from 1 to 6.
''' </summary>
Module AP_Index

    'API Index berechnen
    Public Function Get_API(ByVal cls As ClassData) As Short

        Dim Bew_ri As Long = get_Ri_Points(CShort(cls.Mess_Ri))

        Dim Bew_EnergyPrz As Long = get_Energy_Points(cls.Mess_EnergyPrz)

        Dim Bew_Capacityprz As ULong = get_Capacity_Points(cls.Mess_CapacityPrz)

        Dim bew_Strom As Long = Bewerte_durchschnitt_Strom(cls.Bat_NennC, cls.Mess_AVGC)

        ' Because / is used, the sum is divided as a Double, and CShort rounds it to even on .5.
        ' For example, 85+100+90+80 = 355, and 355/4 = 88.75, which returns 89. The scales keep
        ' the result between 13 and 100.
        Return CShort(((CLng(Bew_Capacityprz) + Bew_ri + Bew_EnergyPrz + bew_Strom) / 4))
    End Function

    ''' <summary>
    ''' Lower resistance earns more points; zero, negative or anything above 300 falls to Case Else
    ''' and gets 1 point.
    ''' </summary>
    Private Function get_Ri_Points(ByVal Ri As Short) As Byte
        Dim points As Byte = 0
        Select Case Ri
            Case 1 To 90
                points = 100
            Case 91 To 129
                points = 70
            Case 130 To 170
                points = 50
            Case 171 To 199
                points = 30
            Case 200 To 300
                points = 10
            Case Else
                points = 1
        End Select
        Return points
    End Function

    Private Function get_Energy_Points(ByVal WsProzent As Short) As Byte
        Dim points As Byte = 0
        Select Case WsProzent
            Case 0 To 29
                points = 10
            Case 30 To 49
                points = 35
            Case 50 To 66
                points = 50
            Case 67 To 80
                points = 75
            Case 81 To 91
                points = 90
            Case Else
                points = 100
        End Select
        Return points
    End Function
    ''' <summary>
    ''' Uses the same bands as get_Energy_Points, except that 81 to 91 gives 85 instead of 90;
    ''' negative values and anything from 92 up get 100.
    ''' </summary>
    Private Function get_Capacity_Points(ByVal mAhProzent As Short) As Byte
        Dim points As Byte = 0
        Select Case mAhProzent
            Case 0 To 29
                points = 10
            Case 30 To 49
                points = 35
            Case 50 To 66
                points = 50
            Case 67 To 80
                points = 75
            Case 81 To 91
                points = 85
            Case Else
                points = 100
        End Select
        Return points
    End Function

    Private Function Bewerte_durchschnitt_Strom(ByVal NennC As Int32, ByVal AVGstrom As Double) As Byte
        ' Punkte erhalten je nach Strom Kennlinie
        Dim Points As Byte = 0
        ' Average current as a percentage of NennC, e.g. 1000 over 2000 gives 50, which matches
        ' Case 30 To 50 first and scores 50. A NennC of zero gives Infinity or NaN, which lands in
        ' Case Else.
        Dim keyValue As Double = (AVGstrom * 100) / NennC
        ' keyValue is a Double: each range starts where the one before ends, so a fraction such
        ' as 30.5 falls in the next range up.
        Select Case keyValue
            Case 0 To 30
                Points = 30
            Case 30 To 50
                Points = 50
            Case 50 To 75
                Points = 70
            Case 75 To 125
                Points = 80
            Case 125 To 400
                Points = 90
            Case Else
                Points = 100
        End Select
        Return Points
    End Function

    Private Function Get_Volladung_Prozente(ByVal nominalFullBattery As Double, ByVal StartU As Double) As Byte
        Return 0
    End Function

    Private Function Bewerte_U_AVG(ByVal AVG_U As Double, ByVal NennU As Double, ByVal AbschaltU As Double, ByVal NoteStrom As Byte) As Byte
        Dim Points As Byte = 0
        Dim Spannungslimit As Double
        ' Grades 1 to 3 raise the nominal voltage and 5 and 6 lower it, while 4 or any other grade
        ' leaves it unchanged; NennU is ByVal, so the caller's value is untouched.
        Select Case NoteStrom
            Case 1 To 3
                NennU = NennU / 0.95
            Case 4
            Case 5
                NennU = NennU * 0.95
            Case 6
                NennU = NennU * 0.9
        End Select

        Spannungslimit = NennU - AbschaltU

        ' Position of the average voltage between cutoff and adjusted nominal, in percent: NennU
        ' 3.7, AbschaltU 3.0, grade 4 and AVG_U 3.56 give 80, which scores 4.
        Dim keyValue As Double = (AVG_U - AbschaltU) * 100 / Spannungslimit

        Select Case keyValue
            Case -10000 To 1
                Points = 0
            Case 0 To 29
                Points = 1
            Case 30 To 50
                Points = 2
            Case 51 To 70
                Points = 3
            Case 71 To 84
                Points = 4
            Case 85 To 95
                Points = 5
            Case Else
                Points = 6
        End Select
        Return Points
    End Function

    Private Function Bewerte_NennU_Abfall(ByVal EntladeZeit As Int64, ByVal Zeit_unter_NennU As Int64, ByVal NoteStrom As Byte) As Byte
        Dim Points As Byte = 0
        Dim Passung As Integer = 100
        Select Case NoteStrom
            Case 1 To 3
                Passung = 95
            Case 4
                Passung = 100
            Case 5
                Passung = 105
            Case 6
                Passung = 110
        End Select

        ' Zeit_unter_NennU * Passung is an Int64 product formed before the Double division; e.g.
        ' 3000 of 3600 at grade 4 gives 83.3, which scores 4.
        Dim keyValue As Double = Zeit_unter_NennU * Passung / CDbl(EntladeZeit)

        Select Case keyValue
            Case 0 To 29
                Points = 1
            Case 30 To 59
                Points = 2
            Case 60 To 76
                Points = 3
            Case 77 To 89
                Points = 4
            Case 90 To 95
                Points = 5
            Case Else
                Points = 6
        End Select
        Return Points
    End Function


    Private Function Get_Soll_Zeit_Entladung(NennC As Int64, AVGstrom As Double) As Int64
        ' The ratio times 3600 is narrowed implicitly to Int64 with rounding; an AVGstrom of zero
        ' gives Infinity, whose conversion throws OverflowException.
        Return NennC / AVGstrom * 60 * 60
    End Function

End Module

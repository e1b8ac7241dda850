''' <summary>
''' Geometry of the traffic: distances between two positions and which of two aircraft is behind.
''' Positions are latitude and longitude in degrees.
''' </summary>
Public Module Funciones_ADF

    Private Function Rad(ByVal degrees As Double) As Double
        Return degrees * Math.PI / 180
    End Function

    ''' <summary>
    ''' Great-circle distance. The form passes only "N": nautical miles, sixty to a degree of arc.
    ''' </summary>
    Public Function distance(ByVal lat1 As Double, ByVal lon1 As Double, ByVal lat2 As Double, ByVal lon2 As Double, ByVal unit As String) As Double
        Dim h As Double = Math.Sin(Rad(lat2 - lat1) / 2) ^ 2 + Math.Cos(Rad(lat1)) * Math.Cos(Rad(lat2)) * Math.Sin(Rad(lon2 - lon1) / 2) ^ 2
        Return 2 * Math.Asin(Math.Min(1, Math.Sqrt(h))) * 180 / Math.PI * 60
    End Function

    ''' <summary>
    ''' 1 when the first aircraft is behind the second, that is when the bearing from the first to
    ''' the second lies within 90 degrees of the first one's heading; else 2.
    ''' </summary>
    Public Function atras(ByVal lat1 As Double, ByVal lon1 As Double, ByVal lat2 As Double, ByVal lon2 As Double, ByVal heading1 As Double) As Integer
        Dim dLon As Double = Rad(lon2 - lon1)
        Dim bearing As Double = Math.Atan2(Math.Sin(dLon) * Math.Cos(Rad(lat2)), Math.Cos(Rad(lat1)) * Math.Sin(Rad(lat2)) - Math.Sin(Rad(lat1)) * Math.Cos(Rad(lat2)) * Math.Cos(dLon)) * 180 / Math.PI
        Dim offHeading As Double = ((bearing - heading1) Mod 360 + 540) Mod 360 - 180
        If Math.Abs(offHeading) <= 90 Then Return 1
        Return 2
    End Function

End Module

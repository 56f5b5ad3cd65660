''' <summary>
''' Parameters for the single nozzle and its spray sheet. SI units: Q in m3/s, lengths in m, C1
''' and C2 in radians, RHOl in kg/m3.
''' </summary>
Public Class NozzleData
    Public NozzleType As String
    Public Analyser As String
    Public NozzlePressure As Single
    Public Q As Single
    Public SSFx As Single
    Public SSFy As Single
    Public Lpx As Single
    Public Lpy As Single
    Public C1 As Single
    Public C2 As Single
    Public Vl0 As Single
    Public r0 As Single
    Public RHOl As Single
    Public Bins As New List(Of DropletBin)

    ''' <summary>
    ''' The number of droplet size classes, always that of Bins.
    ''' </summary>
    Public ReadOnly Property NSizes() As Integer
        Get
            Return Bins.Count
        End Get
    End Property
End Class

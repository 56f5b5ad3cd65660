''' <summary>
''' The area analyser: nxvals cells of xint m across, nh height bins of hint m, tracked up to dist
''' m downwind.
''' </summary>
Public Class AreaProfile
    Public nh As Integer
    Public nxvals As Integer
    Public hint As Single
    Public xint As Single
    Public dist As Single
End Class

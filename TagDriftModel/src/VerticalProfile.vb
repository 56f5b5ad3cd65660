''' <summary>
''' The vertical profile analyser: np2 poles up to maxpd m downwind, each with nh height bins up to
''' maxsh m. np is the nozzle count, set from the environment.
''' </summary>
Public Class VerticalProfile
    Public np As Integer
    Public np2 As Integer = 10
    Public nh As Integer = 10
    Public maxpd As Single = 10
    Public maxsh As Single = 2
End Class

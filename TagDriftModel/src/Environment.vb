''' <summary>
''' The boom, the crop and the weather. Lengths in m, speeds in m/s, angles in radians, wbd (wet
''' bulb depression) in degrees C. The initial values are one plausible case: a 0.5 m boom over a
''' 0.5 m crop, a 2 m/s wind at 3 m blowing across the travel direction.
''' </summary>
Public Class Environment
    Public s As Single = 0.5
    Public psi As Single = 0
    Public h As Single = 0.5
    Public Ch As Single = 0.5
    Public Fs As Single = 2
    Public Ws3m As Single = 2
    Public Vh As Single = 0.5
    Public Gh As Single = 0.1
    Public wbd As Single = 5
    Public delta As Single = Math.PI / 2
    Public Nnozzles As Integer = 12
End Class

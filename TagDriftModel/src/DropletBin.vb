''' <summary>
''' One class of the droplet spectrum: midpoint size (µm), share of the volume (%) and mean
''' velocity (m/s).
''' </summary>
Public Class DropletBin
    Public Size As Single
    Public PercentageVolume As Single
    Public MeanVelocity As Single

    Public Sub New()
    End Sub

    Public Sub New(ByVal size As Single, ByVal percentageVolume As Single, ByVal meanVelocity As Single)
        Me.Size = size
        Me.PercentageVolume = percentageVolume
        Me.MeanVelocity = meanVelocity
    End Sub
End Class

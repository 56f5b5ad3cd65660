''' <summary>
''' Raised by DriftModel.progress; a handler sets cancel to end the run.
''' </summary>
Public Class ModelEventArgs
    Inherits EventArgs

    Public message As String
    Public percentage As Integer
    Public cancel As Boolean

    Public Sub New(ByVal message As String, ByVal percentage As Integer)
        Me.message = message
        Me.percentage = percentage
    End Sub
End Class

''' <summary>
''' A full input dataset, the root of a .taginp file. Library names a .taglib that supplies the
''' parts left out.
''' </summary>
Public Class InputData
    Public Library As String
    Public Model As DriftModel
    Public Nozzle As NozzleData
    Public Env As Environment
    Public Profile As VerticalProfile
End Class

Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' A nozzle library entry, the root of a .taglib file: the nozzle and its model settings.
''' </summary>
Public Class LibraryData
    Public Model As DriftModel
    Public Nozzle As NozzleData

    Public Shared Function Open(ByVal filename As String) As LibraryData
        Using input As FileStream = File.Open(filename, FileMode.Open)
            Dim xmlSer As New XmlSerializer(GetType(LibraryData))
            Return CType(xmlSer.Deserialize(input), LibraryData)
        End Using
    End Function

    Public Sub Save(ByVal filename As String)
        Using output As FileStream = File.Open(filename, FileMode.Create)
            Dim xmlSer As New XmlSerializer(GetType(LibraryData))
            xmlSer.Serialize(output, Me)
        End Using
    End Sub
End Class

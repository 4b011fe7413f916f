Imports System.IO
Imports System.Runtime.Serialization.Formatters.Soap

''' <summary>
''' Writes and reads whole serializable objects as SOAP files: the format of every list and
''' settings file of the program.
''' </summary>
Public Class HH_ObjectFileHandler

    Public Shared Sub saveSoapData(ByVal filename As String, ByVal obj As Object)
        Using fs As New FileStream(filename, FileMode.Create)
            Dim sf As New SoapFormatter
            sf.Serialize(fs, obj)
        End Using
    End Sub

    Public Shared Function loadSoapData(ByVal filename As String) As Object
        Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read)
            Dim sf As New SoapFormatter
            Return sf.Deserialize(fs)
        End Using
    End Function

End Class

Imports System.IO
Imports System.Runtime.Serialization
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
            Dim selector As New SurrogateSelector
            selector.AddSurrogate(GetType(DateTime), New StreamingContext(StreamingContextStates.All), New DateTimeAsRead)
            sf.SurrogateSelector = selector
            Return sf.Deserialize(fs)
        End Using
    End Function

    ''' <summary>
    ''' Mono's SOAP reader parses a DateTime field itself and then completes it like an
    ''' ISerializable object with no SerializationInfo, which fails; this keeps the value as read.
    ''' </summary>
    Private Class DateTimeAsRead
        Implements ISerializationSurrogate

        Public Sub GetObjectData(ByVal obj As Object, ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializationSurrogate.GetObjectData
            Throw New NotSupportedException
        End Sub

        Public Function SetObjectData(ByVal obj As Object, ByVal info As SerializationInfo, ByVal context As StreamingContext, ByVal selector As ISurrogateSelector) As Object Implements ISerializationSurrogate.SetObjectData
            Return obj
        End Function
    End Class

End Class

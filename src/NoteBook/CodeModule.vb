Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization
Imports System.IO
Imports System.Diagnostics

Namespace NoteBook
Module CodeModule

    ''' <summary>
    ''' Lets deserialization produce only DataObject; any other type name throws
    ''' SerializationException, which OpenEncryptedFile logs before returning Nothing.
    ''' </summary>
    Private Class DataObjectBinder
        Inherits SerializationBinder

        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            If typeName = GetType(DataObject).FullName Then
                Return GetType(DataObject)
            End If
            Throw New SerializationException(String.Format("Type not allowed: {0}", typeName))
        End Function
    End Class

    ''' <summary>
    ''' Serializes the fields as they stand, so _data is ciphertext on disk only if EncryptData ran
    ''' first; a null argument or serialization failure is logged and gives False.
    ''' </summary>
    Public Function SaveEncryptedFile(path As String, dataObj As DataObject) As Boolean
        ' Create truncates an existing file; a failure while opening occurs before the Try and
        ' reaches the caller.
        Dim fileStream As New FileStream(path, FileMode.Create)
        Dim Formatter As New BinaryFormatter

        Try
            Formatter.Serialize(fileStream, dataObj)
            Return True
        Catch ex As ArgumentNullException
            LogError(ex)
            Return False
        Catch ex As SerializationException
            LogError(ex)
            Return False
        Finally
            fileStream.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing for a missing file or content that cannot be read as a DataObject; other
    ''' exceptions propagate after Finally closes the stream.
    ''' </summary>
    Public Function OpenEncryptedFile(path As String) As DataObject
        If File.Exists(path) Then
            Dim fileStream As New FileStream(path, FileMode.Open)
            Try
                Dim formatter As New BinaryFormatter
                formatter.Binder = New DataObjectBinder()
                Return CType(formatter.Deserialize(fileStream), DataObject)
            Catch ex As ArgumentNullException
                LogError(ex)
                Return Nothing
            Catch ex As SerializationException
                LogError(ex)
                Return Nothing
            Finally
                fileStream.Close()
            End Try
        End If
        Return Nothing
    End Function

    Public Sub LogError(ex As Exception)
        Dim stackTrace As String = String.Empty

        Trace.WriteLine(String.Format("Time: {0}", Now))
        Trace.WriteLine(String.Format("Message: {0}", ex.Message))

        ' Prefers the exception's own trace when there is no inner exception; an inner exception
        ' without a trace leaves the empty string to be written.
        If ex.InnerException Is Nothing Then
            stackTrace = ex.StackTrace
        ElseIf Not ex.InnerException.StackTrace Is Nothing Then
            stackTrace = ex.InnerException.StackTrace
        End If

        Trace.WriteLine(String.Format("Exception: {0}", stackTrace))
        Trace.WriteLine("===============================")
    End Sub

End Module
End Namespace

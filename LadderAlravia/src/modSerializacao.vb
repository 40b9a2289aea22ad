Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

Public Module modSerializacao
    Public Function SerializeBinary(ByVal obj As Object, ByVal Arquivo As String)

        Dim formatter As New BinaryFormatter
        Dim fs As New FileStream(Arquivo, FileMode.Create, FileAccess.Write, FileShare.None)
        Try
            formatter.Serialize(fs, obj)
        Finally
            fs.Close()
        End Try

    End Function

    Public Function DeserializeBinary(ByVal Arquivo As String)

        Dim formatter As New BinaryFormatter With {.Binder = New TiposDoPrograma}
        Dim fs As New FileStream(Arquivo, FileMode.Open, FileAccess.Read, FileShare.None)
        Dim obj As Object
        Try
            obj = formatter.Deserialize(fs)
        Finally
            fs.Close()
        End Try
        Return obj

    End Function

    ''' <summary>
    ''' The formatter builds only the types that the program's files hold: those of the program's
    ''' own assemblies and the Collection that holds a routine or a variable list. A file that names
    ''' any other type is refused with a SerializationException before that type is built.
    ''' </summary>
    Private Class TiposDoPrograma
        Inherits SerializationBinder

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Select Case New AssemblyName(assemblyName).Name
                Case "CLP", "Ladder", "IL", "LadderAlravia"
                    Return Nothing
            End Select
            If typeName = GetType(Collection).FullName Then Return GetType(Collection)
            Throw New SerializationException("Tipo não permitido no arquivo: " & typeName)
        End Function
    End Class
End Module

Imports System.IO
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

        Dim formatter As New BinaryFormatter
        Dim fs As New FileStream(Arquivo, FileMode.Open, FileAccess.Read, FileShare.None)
        Dim obj As Object
        Try
            obj = formatter.Deserialize(fs)
        Finally
            fs.Close()
        End Try
        Return obj

    End Function
End Module

Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Module modSerializacao
    Public Function SerializeBinary(ByVal obj As Object, ByVal Arquivo As String)

        Dim formatter As New BinaryFormatter
        Dim fs As New FileStream(Arquivo, FileMode.Create, FileAccess.Write, FileShare.None)
        formatter.Serialize(fs, obj)
        fs.Close()

    End Function

    Public Function DeserializeBinary(ByVal Arquivo As String)

        Dim formatter As New BinaryFormatter
        Dim fs As New FileStream(Arquivo, FileMode.Open, FileAccess.Read, FileShare.None)
        Dim obj As Object
        obj = formatter.Deserialize(fs)
        fs.Close()
        Return obj

    End Function
End Module

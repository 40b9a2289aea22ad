''' <summary>
''' Registro do software: identificação do usuário e o serial do disco onde o programa foi
''' registrado. Gravado em "reginfo" na pasta do programa (modSalvar.SalvaRegistro).
''' </summary>
<Serializable()> Public Class clsRegistro
    Public Nome As String
    Public Empresa As String
    Public Email As String
    Public HD As Long

    ''' <summary>
    ''' True when Arquivo holds a registration written by Registra for the serial of the drive that
    ''' holds Arquivo (the same drive Registro reads at start-up).
    ''' </summary>
    Public Function Verificao(ByVal Arquivo As String) As Boolean
        If Not IO.File.Exists(Arquivo) Then Return False
        Try
            Dim Reg As clsRegistro = DeserializeBinary(Arquivo)
            Return Reg.HD = GetDriveSerialNumber(Arquivo.Substring(0, 3))
        Catch
            Return False
        End Try
    End Function

    Public Function Registra(ByVal Reg As clsRegistro, ByVal Arquivo As String) As Boolean
        Return SalvaRegistro(Reg, Arquivo)
    End Function
End Class

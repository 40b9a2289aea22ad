''' <summary>
''' Reads a drive's volume serial number through the scripting FileSystemObject, and returns -1 when
''' the drive isn't ready.
''' </summary>
Module SerialDoHD
    Function GetDriveSerialNumber(ByVal DriveLetter As String) As Long
        On Error GoTo ErrorHandler
        Dim fso As Object
        Dim d As Object

        fso = CreateObject("Scripting.FileSystemObject")
        d = fso.GetDrive(DriveLetter)
        If d.IsReady Then
            GetDriveSerialNumber = d.SerialNumber
        Else
            GetDriveSerialNumber = -1
        End If

        d = Nothing
        fso = Nothing

        Exit Function
' Any failure, such as an unknown drive letter, also yields -1.
ErrorHandler:
        GetDriveSerialNumber = -1
    End Function

End Module

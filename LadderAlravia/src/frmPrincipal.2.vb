' Holds the main form's shared fields (a Modbus master and three child forms created along with
' it), builds the designer components when constructed and releases them when disposed.
Imports ClassLibrary1.clsModbus
Imports ClassLibrary1.clsModbus.COMMANDMODE
Imports ClassLibrary1.clsModbus.STATUS
Imports ClassLibrary1.clsModbus.BYTEORDER
Imports ClassLibrary1.clsModbus.REGISTERS
Imports ProgressOSD

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Dim ModMaster As New ClassLibrary1.clsModbus
    Dim frmMonitor_ As New frmMonitor
    Dim frmConfigHistorico_ As New frmConfigHistorico
    Dim loc As New frmLocalizar
    ''' <summary>
    ''' Two rows by one column, indexed 0 to 1 and 0 to 0.
    ''' </summary>
    Dim Subrotinas(1, 0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not from the finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class

' Declares part of the main form's designer state: toolbar, menu, button and grid-column controls
' declared WithEvents, plus form-level fields for a ladder grid, configuration and project
' objects, two constant module descriptions and two strings. No field gets a value here, so each
' one starts as Nothing.
Imports CLP
Imports Ladder
Imports ClassLibrary1
Imports System.Math
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any method in this partial class bind to these controls' events with a
    ''' Handles clause, so renaming a field breaks those bindings.
    ''' </summary>
    Friend WithEvents tsbMonitorarVariaveis As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ManualControladorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManualControladorTriniumToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManualToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OtimizarVariáveisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAdicionarVar As System.Windows.Forms.Button
    Friend WithEvents btnExcluirVar As System.Windows.Forms.Button
    Friend WithEvents colEndereco As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colComentario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EthernetConfigToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Dim at class level makes these fields private to the form.
    ''' </summary>
    Dim Grid As Ladder.Ladder
    Dim Config As clsConfiguracoes
    Dim Projeto As clsProjeto

#Region " Textos projetos "

    ''' <summary>
    ''' Both constants hold identical text, so each must be edited separately.
    ''' </summary>
    Const TexteModuloHibrido1 = "8 entradas digitais 24Vcc, 8 saídas digitais a relé, 6 entradas analógicas 4-20mA, 2 saídas analógicas 4-20mA."
    Const TexteModuloHibrido2 = "8 entradas digitais 24Vcc, 8 saídas digitais a relé, 6 entradas analógicas 4-20mA, 2 saídas analógicas 4-20mA."
#End Region

#Region " Nomes "
    Private StrPortas As String
    Private NomeAntigoSub As String
#End Region

End Class

' A Windows Forms window class that declares the menu items, a timer, an OleDb adapter with its
' DataSet, an array of card picture boxes and the form's state fields, with the current deck and
' spread names as public strings. The constructor builds the designer controls, and Dispose
' releases them. Option Compare Text makes string comparisons with = or < in this file ignore
' case, so "celeste" = TIRADAACTUAL is True.
Option Compare Text
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Tablero
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mnuTarotAbrir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuIdioma As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EspañolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrancésToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BuyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrRun As System.Windows.Forms.Timer
    Friend WithEvents JaponesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSendLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShared As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendEmailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PublishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Dim ta As OleDbDataAdapter
    Dim ds As DataSet
    Dim movimiento As Boolean = False
    Dim primermovimiento As Boolean = False
    Dim ImgCartas() As System.Windows.Forms.PictureBox
    Dim posicion As Short = 0
    Dim pInicial As New Point
    Public BARAJAACTUAL As String = "LUDUS TRIUMPHORUM"
    Public TIRADAACTUAL As String = "CELESTE"
    Dim NUMEROTOTALDECARTAS As Integer = 22
    Dim NUMERODECARTASENLATIRADA As Integer = -1
    Private posx As Integer = 0
    Private posy As Integer = 0

    Public EFECTOMOVIMIENTO As Boolean = False
    Private Saved As Boolean = False
    Public ShowMessage As New List(Of String)
    Private FoundErrors As Boolean = False

    Dim pfc As New System.Drawing.Text.PrivateFontCollection
    ''' <summary>
    ''' Field initializers run before the body of New, so IsFontInstalled is called with "papyrus"
    ''' during construction, before InitializeComponent has created any controls.
    ''' </summary>
    Public IsInstalled As Boolean = IsFontInstalled("papyrus")
    Protected Friend modo As Mode = Mode.Run

    ''' <summary>
    ''' InitializeComponent must run here before any control field above is used, since those fields
    ''' stay Nothing until it assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally ensures MyBase.Dispose always runs, even if disposing the components throws.
        Try
            ' The components are released only when disposing is True, and only if the container
            ' was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class

' Declares part of a designer-attributed Windows Forms form: one panel control plus private
' per-instance fields, each starting at its type's default until other code assigns it.
#Region "Imports"

Imports Autodesk.AutoCAD.Runtime

Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry



#End Region


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' WithEvents lets handlers attach to Panel11 through Handles clauses, and assigning a new
    ''' panel moves those handlers to it.
    ''' </summary>
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
#End Region

    ''' <summary>
    ''' Set from Math.PI when each form instance is created; it is a field, not a constant, so it
    ''' can be reassigned.
    ''' </summary>
    Private PI As Double = Math.PI
    Private ILBP As Integer
    ''' <summary>
    ''' String fields like this start as Nothing, so use before assignment needs a Nothing check.
    ''' </summary>
    Private X00 As String
    Private XARQD As String
    Private XARQM As String
    Private XARQDOC As String
    Private XARQRTF As String
    Private XARQTXT As String
    Private XTIPO As Integer
    Private XSGL As Integer
    Private XNPT As Integer
    Private VUTMX As String
    Private VUTMY As String
    Private VUTMZ As String
    Private VLA As String
    Private VLO As String
    Private VLADEC As String
    Private VLODEC As String
    Private VLAD As Double
    Private VLOD As Double
    Private VLR As String
    Private VLACM As Double
    Private VLOCM As Double
    Private VCM As String
    Private VFATORESCALA As String
    Private XAREALOCM2 As String
    Private XAREALOCHA As String
    Private XPERILOCAL As String
    Private XDATA As String
    Private XAREAM2 As String
    Private XAREAHA As String
    Private XPERIMETRO As String
    Private XPONTO1 As String
    Private XLONGIT As String
    Private XLATITU As String
    Private XFATORK As String
    Private XCONVER As String
    Private XDATUM As String
    ''' <summary>
    ''' Starts False, like FLAGNOVO; the Integer and Double fields start at zero.
    ''' </summary>
    Private XFLAGVERIFICA As Boolean
    Private XFLAGC As String
    Private XFLAGV As String
    Private XFLAGIMP As String
    Private IDATUM As Integer
    Private NCDA As Integer
    Private NCDD As Integer
    Private NCDC As Integer
    Private NCDG As Integer
    Private NCDS As Integer
    Private FLAGNOVO As Boolean
    Private VSXNFONTE As String
    ''' <summary>
    ''' No bounds are declared, so this stays Nothing until an array is assigned or ReDim'd, and
    ''' indexing it earlier throws NullReferenceException.
    ''' </summary>
    Private CtrlPos() As ControlPlaces

End Class

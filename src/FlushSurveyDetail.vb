' Partial half of a Windows form class, holding its control and lookup table adapter fields plus a
' few form-level state fields. The constructor calls InitializeComponent to build the controls,
' and Dispose releases the designer's component container before the base form's resources.
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Drawing.Graphics
Imports System.Threading
Imports System.ComponentModel
Imports RennoLor.Base

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FlushSurveyDetail
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared without WithEvents, so Handles clauses cannot attach to this adapter's events.
    ''' </summary>
    Friend SpaceUseLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.SpaceUseLookupTableAdapter
    Friend WithEvents ClearFlushButton As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents InspectionType As System.Windows.Forms.TextBox
    Friend WithEvents ReplacedBy As System.Windows.Forms.TextBox
    Friend WithEvents ReplacedFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ReplacedByLookup As System.Windows.Forms.ComboBox
    Friend WithEvents ReplacedFromLookup As System.Windows.Forms.ComboBox
    Friend WithEvents CatalogIDLookupBindingSource2 As System.Windows.Forms.BindingSource
    Friend WithEvents CatalogIDLookupBindingSource As System.Windows.Forms.BindingSource
    ''' <summary>
    ''' Two adapters of the same lookup type are kept as separate instances.
    ''' </summary>
    Friend WithEvents CatalogIDLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.CatalogIDLookupTableAdapter
    Friend WithEvents CatalogIDLookupTableAdapter2 As RennoLor.DeviceLeadWaterDataSetTableAdapters.CatalogIDLookupTableAdapter

    ''' <summary>
    ''' dirty starts False, while noRecalc and inStartup start True.
    ''' </summary>
    Dim dirty As Boolean = False
    Dim noRecalc As Boolean = True
    Dim inStartup As Boolean = True
    ''' <summary>
    ''' Both strings have no initializer, so they stay Nothing until assigned.
    ''' </summary>
    Dim OrgReplacedBy As String
    Dim OrgReplacedFrom As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when no designer components were created, and this check skips
        ' disposing it then.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs whether or not disposing is True.
        MyBase.Dispose(disposing)
    End Sub

End Class

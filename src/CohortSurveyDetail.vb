' Holds the designer-managed part of a form: its lookup controls, binding sources, table adapters
' and initial state flags, with a constructor that runs designer setup.
Imports System.Data.SqlServerCe

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CohortSurveyDetail
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is true only on an explicit Dispose call, and components may be
        ' Nothing, so both are checked before disposing it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not disposing is true, so the base form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared without WithEvents, so this adapter's events cannot be handled through Handles
    ''' clauses.
    ''' </summary>
    Friend SpaceUseLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.SpaceUseLookupTableAdapter
    Friend WithEvents ReplacedByLookup As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CatalogIDLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ReplacedFrom As System.Windows.Forms.TextBox
    Friend WithEvents ReplacedBy As System.Windows.Forms.TextBox
    Friend WithEvents CatalogIDLookupBindingSource2 As System.Windows.Forms.BindingSource
    Friend WithEvents CatalogIDLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.CatalogIDLookupTableAdapter
    ''' <summary>
    ''' A second adapter of the same type as the one above, declared as a separate field.
    ''' </summary>
    Friend WithEvents CatalogIDLookupTableAdapter2 As RennoLor.DeviceLeadWaterDataSetTableAdapters.CatalogIDLookupTableAdapter

    ''' <summary>
    ''' Flags begin as False, True and True, and both original-value strings start as Nothing.
    ''' </summary>
    Dim dirty As Boolean = False
    Dim noRecalc As Boolean = True
    Dim inStartup As Boolean = True
    Dim OrgReplacedBy As String
    Dim OrgReplacedFrom As String
    Dim inReplace As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

End Class

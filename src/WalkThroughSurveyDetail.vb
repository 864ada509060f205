' Declares part of a Windows form that holds its lookup combo boxes, binding sources, replace
' button, a space-use table adapter and several state flags, and releases the form's component
' container when it is disposed.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGeneratedAttribute()> _
Partial Public Class WalkThroughSurveyDetail
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared without WithEvents, so no method can handle this adapter's events through a Handles
    ''' clause.
    ''' </summary>
    Friend SpaceUseLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.SpaceUseLookupTableAdapter
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ReplacedByLookup As System.Windows.Forms.ComboBox
    Friend WithEvents ReplacedFromLookup As System.Windows.Forms.ComboBox
    Friend WithEvents CatalogIDLookupBindingSource2 As System.Windows.Forms.BindingSource
    Friend WithEvents CatalogIDLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ReplaceButton As System.Windows.Forms.Button

    Dim dirty As Boolean = False
    Dim noRecalc As Boolean = True
    Dim inStartup As Boolean = True
    ''' <summary>
    ''' Both strings have no initializer, so they stay Nothing until code assigns them.
    ''' </summary>
    Dim OrgReplacedBy, OrgReplacedFrom As String
    Dim inReplace As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not on the finalizer path,
        ' and only when a container exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's cleanup runs on every path, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

End Class

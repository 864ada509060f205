' Designer half of a partial Windows Form that declares labels, two lookup combo boxes, lookup
' table adapters and binding sources, plus per-instance state flags. The constructor calls
' InitializeComponent first, so every designer field is set up before any other code in the form
' runs. Dispose releases the component container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PostRemediationSurveyDetail
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Unlike the other fields, this adapter is not declared WithEvents, so Handles clauses cannot
    ''' attach to its events.
    ''' </summary>
    Friend SpaceUseLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.SpaceUseLookupTableAdapter
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ReplacedByLookup As System.Windows.Forms.ComboBox
    Friend WithEvents ReplacedFromLookup As System.Windows.Forms.ComboBox
    Friend WithEvents CatalogIDLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CatalogIDLookupTableAdapter2 As RennoLor.DeviceLeadWaterDataSetTableAdapters.CatalogIDLookupTableAdapter
    Friend WithEvents CatalogIDLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.CatalogIDLookupTableAdapter
    Friend WithEvents CatalogIDLookupBindingSource2 As System.Windows.Forms.BindingSource

    ''' <summary>
    ''' Each instance starts with noRecalc and inStartup True, and with dirty and inReplace False.
    ''' </summary>
    Dim dirty As Boolean = False
    Dim noRecalc As Boolean = True
    Dim inStartup As Boolean = True
    ''' <summary>
    ''' Both stay Nothing until code assigns them.
    ''' </summary>
    Dim OrgReplacedBy As String
    Dim OrgReplacedFrom As String
    Dim inReplace As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call and only if it was created,
        ' which avoids a NullReferenceException.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's cleanup runs on every call, whether disposing is True or False.
        MyBase.Dispose(disposing)
    End Sub
End Class

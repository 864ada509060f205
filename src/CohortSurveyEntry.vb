' Declares the controls and state of a Windows Forms form: two combo boxes with their lookup
' binding sources and typed table adapters, plus radio buttons, buttons, labels and an audio
' controller. The constructor calls InitializeComponent, and Dispose releases the components
' container before handing off to the base form.
Imports Rebex.Net
Imports System.Data.SqlServerCe
Imports Symbol.Barcode

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CohortSurveyEntry
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the partial class attach event handlers to
    ''' these controls.
    ''' </summary>
    Friend WithEvents OldCatID As System.Windows.Forms.ComboBox
    Friend WithEvents ClearAssetTagButtonButton As System.Windows.Forms.Button
    Friend WithEvents AssetTag As System.Windows.Forms.ComboBox
    Friend WithEvents OldCatalogIDLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents AssetTagLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents OldCatalogIDLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.OldCatalogIDLookupTableAdapter
    Friend WithEvents AssetTagLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.AssetTagLookupTableAdapter
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TaggedOnly As System.Windows.Forms.RadioButton
    Friend WithEvents UnTaggedOnly As System.Windows.Forms.RadioButton
    Friend WithEvents Version As System.Windows.Forms.Label
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents InspectionType As System.Windows.Forms.TextBox
    Friend WithEvents ReplacedBy As System.Windows.Forms.CheckBox
    Friend WithEvents ReplacedFrom As System.Windows.Forms.CheckBox
    Friend WithEvents SelectButton As System.Windows.Forms.Button

    'Local Variables 
    Private MyAudioController As Symbol.Audio.Controller = Nothing
    Private initializing As Boolean = True
    Private doubleClickRunning As Boolean = False

    ''' <summary>
    ''' Imports MessageBeep from the Windows CE coredll library. The uType argument selects the
    ''' system sound, and the result reports whether the beep was queued.
    ''' </summary>
    Public Declare Function MessageBeep Lib "coredll" Alias "MessageBeep" (ByVal uType As Int32) As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is disposed only on an explicit Dispose, not during
        ' finalization, and only when it exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case so the form's own resources are released.
        MyBase.Dispose(disposing)
    End Sub

End Class

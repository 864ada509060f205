Imports System.Data.SqlServerCe
Imports RennoLor.MiscFunctions


Partial Public Class PostRemediationSampleEntry
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents OldCatalogIDLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents AssetTagLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents OldCatalogIDLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.OldCatalogIDLookupTableAdapter
    Friend WithEvents AssetTagLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.AssetTagLookupTableAdapter
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SampledOnly As System.Windows.Forms.RadioButton
    Friend WithEvents UnSampledOnly As System.Windows.Forms.RadioButton
    Friend WithEvents Version As System.Windows.Forms.Label
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents NextSampleNumber As System.Windows.Forms.TextBox
    Friend WithEvents SampleListGridBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SampleListGridTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.SampleListGridTableAdapter
    Friend WithEvents InspectionType As System.Windows.Forms.TextBox
    Friend WithEvents ReplacedBy As System.Windows.Forms.CheckBox
    Friend WithEvents ReplacedFrom As System.Windows.Forms.CheckBox
    Friend WithEvents SelectButton As System.Windows.Forms.Button

    'Import the dll that allows call to the beep function.
    Public Declare Function MessageBeep Lib "coredll" Alias "MessageBeep" (ByVal uType As Integer) As Boolean
    ''' <summary>
    ''' This starts as Nothing and stays that way until it is assigned, so any code that plays sound
    ''' through it must allow for Nothing.
    ''' </summary>
    Private MyAudioController As Symbol.Audio.Controller = Nothing
    Private initializing As Boolean = True 'this prevents entries from being sent to the database at initializing

    ''' <summary>
    ''' This has no initial value, so it is Nothing until assigned. A comparison or a string call
    ''' made before then must handle Nothing.
    ''' </summary>
    Private SampleSequenceType As String 'I zone assigns a sample sequence number
    Private doubleClickRunning As Boolean = False 'set flag if double-click process is working.  Does not allow a second call until flaag is set to false 

    ''' <summary>
    ''' InitializeComponent must run before anything else touches the controls, because every
    ''' WithEvents field above is Nothing until it creates and wires them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are only disposed when disposing is True, meaning Dispose was called
        ' explicitly. On the finalizer path they may already be gone. The Nothing check covers a
        ' form whose designer created no component container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call sits outside the If so it always runs, on both the explicit and the
        ' finalizer path. It comes last so the form's own resources are released after its
        ' components.
        MyBase.Dispose(disposing)
    End Sub

End Class

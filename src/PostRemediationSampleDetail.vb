' Declares the controls, data components and status fields of a Windows CE form for sample detail,
' and supplies its constructor and disposal. Most controls and data objects are WithEvents fields,
' so handler methods in this class can attach to them with Handles clauses. The constructor runs
' InitializeComponent before anything else. Dispose releases the components container before
' handing off to the base form.
Imports System.Data.SqlServerCe
Imports Microsoft.WindowsCE.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PostRemediationSampleDetail
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these fields visible throughout the assembly. Because of WithEvents, assigning
    ''' a new object to one of them moves its Handles-bound handlers to that object.
    ''' </summary>
    Friend WithEvents iTag As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents BUILDINGNAME As System.Windows.Forms.TextBox
    Friend WithEvents CurrentBLDG As System.Windows.Forms.TextBox
    Friend WithEvents Address As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents AssetTag As System.Windows.Forms.TextBox
    Friend WithEvents BackButton As System.Windows.Forms.Button
    Friend WithEvents Version As System.Windows.Forms.Label
    ''' <summary>
    ''' Two separate data set instances are declared here and below. Each is its own object, so rows
    ''' loaded into one are not seen through the other.
    ''' </summary>
    Friend WithEvents DeviceLeadWaterDataSet As RennoLor.DeviceLeadWaterDataSet
    Friend WithEvents SpaceUseLookupBindingSource As System.Windows.Forms.BindingSource
    ''' <summary>
    ''' Unlike the outlet adapter, this adapter lacks WithEvents, so no Handles clause in the class
    ''' can target its events.
    ''' </summary>
    Friend SpaceUseLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.SpaceUseLookupTableAdapter
    Friend WithEvents DeviceLeadWaterDataSet1 As RennoLor.DeviceLeadWaterDataSet
    Friend WithEvents OutletLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents OutletLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.OutletLookupTableAdapter
    Friend WithEvents UserName As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents OldCatID As System.Windows.Forms.TextBox
    Friend WithEvents l1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents fixtureRef As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' The InputPanel is the Windows CE soft input panel. Its events, such as enabled changes, can
    ''' be handled here because the field is WithEvents.
    ''' </summary>
    Friend WithEvents InputPanel As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents Barcode_Login As Barcode.Barcode
    Friend WithEvents spaceCode As System.Windows.Forms.TextBox
    Friend WithEvents NewRecord As System.Windows.Forms.TextBox
    Friend WithEvents DoesNotExist As System.Windows.Forms.CheckBox
    Friend WithEvents Decommissioned As System.Windows.Forms.CheckBox
    Friend WithEvents OutofOrder As System.Windows.Forms.CheckBox
    Friend WithEvents SampleInitial As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Sample30Second As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ClearInitalButton As System.Windows.Forms.Button
    Friend WithEvents Clear30SecondButton As System.Windows.Forms.Button
    Friend WithEvents CollectTypeListBox As System.Windows.Forms.ListBox
    Friend WithEvents nextSampleNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SampleNumberInitial As System.Windows.Forms.TextBox
    Friend WithEvents SampleNumber30Second As System.Windows.Forms.TextBox
    Friend WithEvents ManualInitialButton As System.Windows.Forms.Button
    Friend WithEvents Manual30SecondButton As System.Windows.Forms.Button
    Friend WithEvents scanNextTagRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Scan30SecondRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents NextTag As System.Windows.Forms.TextBox
    Friend WithEvents NextTagLabel As System.Windows.Forms.Label
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ViewDetailButton As System.Windows.Forms.Button
    Friend WithEvents InaccessibleReason As System.Windows.Forms.ComboBox
    Friend WithEvents Inaccessible As System.Windows.Forms.CheckBox
    Friend WithEvents OOOReason As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents InspectionType As System.Windows.Forms.TextBox

    Private xmitdatastring As String
    ''' <summary>
    ''' noRecalc and inStartup start True and statusDirty starts False, so any code that reads them
    ''' before assigning them sees these values.
    ''' </summary>
    Private noRecalc As Boolean = True
    Private inStartup As Boolean = True
    Private statusDirty As Boolean = False
    Private SampleSequenceType As String

    ''' <summary>
    ''' These four flags start False. By name they pair with the Decommissioned, DoesNotExist,
    ''' OutofOrder and Inaccessible check boxes.
    ''' </summary>
    Private oldDecommissioned As Boolean = False
    Private oldDoesNotExist As Boolean = False
    Private oldOutOfOrder As Boolean = False
    Private oldInaccessible As Boolean = False

    ''' <summary>
    ''' Every control field stays Nothing until InitializeComponent runs, so any code that touches a
    ''' control must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only when disposing is True, which means an explicit Dispose
        ' call rather than finalization, and only if a container was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base dispose runs on every path after the container check, so the form and its child
        ' controls are still released when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class

' Declares the controls, data-access members and working state of a form that works against a SQL
' Server Compact database and uses the Symbol barcode and audio libraries. Each lookup list gets a
' BindingSource paired with a typed TableAdapter from DeviceLeadWaterDataSet, and a SampleListGrid
' pair sits beside the SampleDataGrid. The constructor runs InitializeComponent before anything
' else. Dispose releases the components container before handing off to the base form.
Imports System.Windows.Forms
Imports System.Data.SqlServerCe
Imports Symbol.Barcode
Imports Symbol.Audio

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CohortSampleEntry
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these controls reachable from other code in the assembly. WithEvents means any
    ''' method with a Handles clause on a field is rewired whenever a new instance is assigned to
    ''' that field.
    ''' </summary>
    Friend WithEvents BUILDINGNAME As System.Windows.Forms.TextBox
    Friend WithEvents CurrentBLDG As System.Windows.Forms.TextBox
    Friend WithEvents Address As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Floor As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FunctionalSpace As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LogOffButton As System.Windows.Forms.Button
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents SampleDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents UserName As System.Windows.Forms.TextBox
    Friend WithEvents MaxMinButton As System.Windows.Forms.Button
    Friend WithEvents FixtureType As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ViewAll As System.Windows.Forms.RadioButton
    Friend WithEvents iTag As System.Windows.Forms.TextBox
    Friend WithEvents ClosestRoom As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents FixtureNumber As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CatID As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' As a WithEvents field, assigning a different Barcode object moves every Handles-based
    ''' handler from the old instance to the new one.
    ''' </summary>
    Friend WithEvents Barcode_Login As Barcode.Barcode
    ''' <summary>
    ''' Data members come in pairs, one BindingSource and one typed TableAdapter per lookup: floor,
    ''' functional space, closest room, fixture type, fixture number, catalog ID, old catalog ID and
    ''' asset tag. All are typed against the single DeviceLeadWaterDataSet field.
    ''' </summary>
    Friend WithEvents FloorLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DeviceLeadWaterDataSet As RennoLor.DeviceLeadWaterDataSet
    Friend WithEvents FSpaceLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ClosestRoomLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents FloorLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.FloorLookupTableAdapter
    Friend WithEvents FSpaceLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.FSpaceLookupTableAdapter
    Friend WithEvents ClosestRoomLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.ClosestRoomLookupTableAdapter
    Friend WithEvents FixtureTypeLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents FixtureNumberLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents FixtureTypeLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.FixtureTypeLookupTableAdapter
    Friend WithEvents FixtureNumberLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.FixtureNumberLookupTableAdapter
    Friend WithEvents CatalogIDLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CatalogIDLookupTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.CatalogIDLookupTableAdapter
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ClearFloorRutton As System.Windows.Forms.Button
    Friend WithEvents ClearFixtureButton As System.Windows.Forms.Button
    Friend WithEvents ClearFuncSpaceButton As System.Windows.Forms.Button
    Friend WithEvents ClearClosestRoomButton As System.Windows.Forms.Button
    Friend WithEvents ClearTypeButton As System.Windows.Forms.Button
    Friend WithEvents ClearCatIDButton As System.Windows.Forms.Button
    Friend WithEvents ClearOldCatIDButton As System.Windows.Forms.Button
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
    Friend WithEvents SampledOnly As System.Windows.Forms.RadioButton
    Friend WithEvents UnSampledOnly As System.Windows.Forms.RadioButton
    Friend WithEvents Version As System.Windows.Forms.Label
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents NextSampleNumber As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The sample list uses the same BindingSource-plus-TableAdapter pairing as the lookups, over
    ''' the SampleListGrid table.
    ''' </summary>
    Friend WithEvents SampleListGridBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SampleListGridTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.SampleListGridTableAdapter
    Friend WithEvents InspectionType As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents OutOfScopeOnly As System.Windows.Forms.RadioButton
    Friend WithEvents ScopeOnly As System.Windows.Forms.RadioButton
    Friend WithEvents AllScope As System.Windows.Forms.RadioButton
    Friend WithEvents ReplacedFrom As System.Windows.Forms.CheckBox
    Friend WithEvents ReplacedBy As System.Windows.Forms.CheckBox
    Friend WithEvents SelectButton As System.Windows.Forms.Button

    ''' <summary>
    ''' Starts as Nothing, so any code using the audio controller must create or check it before
    ''' calling into it.
    ''' </summary>
    Dim MyAudioController As Controller = Nothing
    ''' <summary>
    ''' Starts True, so handlers that test it can tell the form is still being set up. It stays True
    ''' until some other member sets it to False.
    ''' </summary>
    Dim initializing As Boolean = True
    ''' <summary>
    ''' Holds Nothing, not an empty string, until assigned, so comparisons on it must allow for
    ''' Nothing.
    ''' </summary>
    Dim SampleSequenceType As String
    ''' <summary>
    ''' Starts False, which lets code that sets it while a double-click is being handled detect a
    ''' second, overlapping run.
    ''' </summary>
    Dim doubleClickRunning As Boolean = False
    ''' <summary>
    ''' Declare inside a class is implicitly Shared, so callers can use
    ''' CohortSampleEntry.MessageBeep(uType) without an instance. The native call's success result
    ''' comes back as a Boolean.
    ''' </summary>
    Public Declare Function MessageBeep Lib "coredll" Alias "MessageBeep" (ByVal uType As Integer) As Boolean

    ''' <summary>
    ''' InitializeComponent has to run first, because every WithEvents field above stays Nothing
    ''' until something assigns it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, where other managed objects
        ' must not be touched. The components check also skips the case where no container was
        ' ever created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both the explicit and the finalizer path, so the base form always gets to
        ' release its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class

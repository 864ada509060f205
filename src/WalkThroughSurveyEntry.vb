' Windows Forms survey-entry form that declares its controls, lookup binding sources and table
' adapters, a Windows CE MessageBeep import and two state flags. The constructor calls
' InitializeComponent to build the controls, and Dispose tears down the components container
' before the base form.
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class WalkThroughSurveyEntry
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents OldCatID As System.Windows.Forms.ComboBox
    Friend WithEvents ClearAssetTagButtonButton As System.Windows.Forms.Button
    Friend WithEvents AssetTag As System.Windows.Forms.ComboBox
    Friend WithEvents OldCatalogIDLookupBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents AssetTagLookupBindingSource As System.Windows.Forms.BindingSource
    ''' <summary>
    ''' Each lookup binding source has a table adapter with the same lookup name.
    ''' </summary>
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

    ''' <summary>
    ''' Holds Nothing until a controller is assigned, so any use must check for Nothing first.
    ''' </summary>
    Private MyAudioController As Symbol.Audio.Controller = Nothing
    ''' <summary>
    ''' coredll is the Windows CE system library, so this import resolves only on that platform.
    ''' </summary>
    <DllImport("coredll", EntryPoint:="MessageBeep")> _
    Public Shared Function MessageBeep(ByVal uType As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Starts True and stays True until code clears it.
    ''' </summary>
    Private initializing As Boolean = True
    Private doubleClickRunning As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose, and only when the container
        ' exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on every path, including when disposing is False.
        MyBase.Dispose(disposing)
    End Sub

End Class

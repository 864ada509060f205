' Declares the designer-managed parts of a Windows Forms entry form: its controls, two binding
' sources with matching table adapters, a native beep import, an audio controller slot and two
' boolean flags. The constructor builds the controls through InitializeComponent, and Dispose
' releases the component container before the base form.
Imports RennoLor.ScannerTypes
Imports Symbol.Barcode

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FlushSurveyEntry
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing if no container was created, and disposing is False on a
        ' finalizer call, when managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's own resources are released even without
        ' a container.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields; assigning a new control moves those
    ''' handlers to it.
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

#Region "System Automation"
    ''' <summary>
    ''' The empty Shared body is bound at run time to the MessageBeep export of coredll; uType
    ''' selects the sound and the result reports success.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("coredll")> _
                Public Shared Function MessageBeep(ByVal uType As Integer) As Boolean
    End Function
#End Region
#Region "Audio System"
    ''' <summary>
    ''' Holds Nothing until assigned, so any use before then raises a null reference.
    ''' </summary>
    Private MyAudioController As Symbol.Audio.Controller = Nothing
#End Region

#Region "Constructors"

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region
#Region "Fields"
    ''' <summary>
    ''' Field initializers run before the constructor body, so this is already True when
    ''' InitializeComponent executes.
    ''' </summary>
    Dim initializing As Boolean = True
    Dim doubleClickRunning As Boolean = False
#End Region

End Class

Option Strict Off
Option Explicit On

Namespace DeviceLeadWaterDataSetTableAdapters

    '''<summary>
    '''The connection and the one select command of a lookup table's adapter. Each adapter names its
    '''select; a select with @vBuildingID is filled for the building given.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code")>
    Public MustInherit Class LookupTableAdapter
        Inherits Global.System.ComponentModel.Component

        ''' <summary>
        ''' The select text given by the subclass, fixed for the adapter's life and read only when
        ''' the adapter is first built.
        ''' </summary>
        Private ReadOnly _commandText As String

        ''' <summary>
        ''' Built lazily on first use of Adapter and then reused, so every later fill shares one
        ''' command and connection.
        ''' </summary>
        Private _adapter As Global.System.Data.SqlServerCe.SqlCeDataAdapter

        Protected Sub New(ByVal commandText As String)
            MyBase.New
            Me._commandText = commandText
            ' True by default, so each fill replaces the table's rows instead of appending to
            ' them.
            Me.ClearBeforeFill = true
        End Sub

        Public Property ClearBeforeFill() As Boolean

        Private ReadOnly Property Adapter() As Global.System.Data.SqlServerCe.SqlCeDataAdapter
            Get
                ' Nothing is built until the first fill, and this check makes the build happen
                ' once.
                If (Me._adapter Is Nothing) Then
                    Dim connection As New Global.System.Data.SqlServerCe.SqlCeConnection()
                    ' The database file is looked for in the folder of the executing assembly.
                    connection.ConnectionString = "Data Source =" & System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase) & _
                            "\DeviceLeadWater.sdf;Password =""YOUR_DATABASE_PASSWORD"";"
                    Dim command As New Global.System.Data.SqlServerCe.SqlCeCommand()
                    command.Connection = connection
                    command.CommandText = Me._commandText
                    command.CommandType = Global.System.Data.CommandType.Text
                    ' Only a select naming @vBuildingID gets a parameter, and it is then the sole
                    ' one, at index 0.
                    If Me._commandText.Contains("@vBuildingID") Then
                        command.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vBuildingID", Global.System.Data.SqlDbType.NChar, 4, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "BuildingID", Global.System.Data.DataRowVersion.Current, Nothing))
                    End If
                    Me._adapter = New Global.System.Data.SqlServerCe.SqlCeDataAdapter()
                    Me._adapter.SelectCommand = command
                End If
                Return Me._adapter
            End Get
        End Property

        Protected Function FillTable(ByVal dataTable As Global.System.Data.DataTable) As Integer
            If (Me.ClearBeforeFill = true) Then
                ' With ClearBeforeFill False, Fill adds its rows to those already present.
                dataTable.Clear
            End If
            ' Returns the number of rows Fill added.
            Return Me.Adapter.Fill(dataTable)
        End Function

        Protected Function FillTable(ByVal dataTable As Global.System.Data.DataTable, ByVal vBuildingID As String) As Integer
            ' Nothing is rejected before binding, while an empty string is still sent as the
            ' building.
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            End If
            ' The select must contain @vBuildingID, since only then does Parameters(0) exist.
            Me.Adapter.SelectCommand.Parameters(0).Value = vBuildingID
            Return Me.FillTable(dataTable)
        End Function
    End Class

End Namespace

Option Strict Off
Option Explicit On

Namespace DeviceLeadWaterDataSetTableAdapters
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.DataObjectAttribute(true)>  _
    Public Class SampleListGridTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlServerCe.SqlCeDataAdapter
        
        Private _connection As Global.System.Data.SqlServerCe.SqlCeConnection
        
        Private _commandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand
        
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private ReadOnly Property Adapter() As Global.System.Data.SqlServerCe.SqlCeDataAdapter
            Get
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Property Connection() As Global.System.Data.SqlServerCe.SqlCeConnection
            Get
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.SqlServerCe.SqlCeCommand).Connection = value
                    End If
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlServerCe.SqlCeDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "SampleListGrid"
            tableMapping.ColumnMappings.Add("BuildingID", "BuildingID")
            tableMapping.ColumnMappings.Add("Floor", "Floor")
            tableMapping.ColumnMappings.Add("FunctionSpace", "FunctionSpace")
            tableMapping.ColumnMappings.Add("ClosetRoom", "ClosetRoom")
            tableMapping.ColumnMappings.Add("FixtureType", "FixtureType")
            tableMapping.ColumnMappings.Add("CatalogID", "CatalogID")
            tableMapping.ColumnMappings.Add("SpaceUseCode", "SpaceUseCode")
            tableMapping.ColumnMappings.Add("FixtureRef", "FixtureRef")
            tableMapping.ColumnMappings.Add("AssetTag", "AssetTag")
            tableMapping.ColumnMappings.Add("WELDALIASampleID", "WELDALIASampleID")
            tableMapping.ColumnMappings.Add("SampleDate", "SampleDate")
            tableMapping.ColumnMappings.Add("SampleSequenceNumber", "SampleSequenceNumber")
            Me._adapter.TableMappings.Add(tableMapping)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlServerCe.SqlCeConnection()
            Me._connection.ConnectionString = "Data Source =" & Global.System.IO.Path.GetDirectoryName(Global.System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase) & "\DeviceLeadWater.sdf;Password =""YOUR_DATABASE_PASSWORD"";"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlServerCe.SqlCeCommand(8) {}
            Me._commandCollection(0) = New Global.System.Data.SqlServerCe.SqlCeCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT        FixtureList.BuildingID, FixtureList.Floor, FixtureList.FunctionSpace, "& _ 
                "FixtureList.ClosetRoom, FixtureList.FixtureType, FixtureList.CatalogID, FixtureList.SpaceUseCode, "& _ 
                "FixtureList.FixtureRef, FixtureList.AssetTag,               SampleInventoryFromField.WELDALIASampleID, "& _ 
                "SampleInventoryFromField.SampleDate, SampleInventoryFromField.SampleSequenceNumber, ReplacedFrom, "& _ 
                "ReplacedBy FROM            FixtureList LEFT OUTER JOIN SampleInventoryFromField ON FixtureList.FixtureRef = "& _ 
                "SampleInventoryFromField.FixtureRef WHERE        (FixtureList.FixtureRef <> '') AND (FixtureList.BuildingID = "& _ 
                "@vBuildingID) AND (CASE @vFloor WHEN '0' THEN @vFloor ELSE floor END = @vfloor) AND  (CASE @vFunctionSpace "& _ 
                "WHEN '0' THEN @vFunctionSpace ELSE FunctionSpace END = @vFunctionSpace) AND (CASE @vClosetRoom WHEN '0' "& _ 
                "THEN @vClosetRoom ELSE ClosetRoom END = @vClosetRoom) AND  (CASE @vFixtureType WHEN '0' THEN @vFixtureType "& _ 
                "ELSE FixtureType END = @vFixtureType) AND (CASE @vFixtureRef WHEN '0' THEN @vFixtureRef ELSE "& _ 
                "FixtureList.FixtureRef END = @vFixtureRef) AND                           (CASE @vOldCatalogID WHEN '0' THEN "& _ 
                "@vOldCatalogID ELSE OldCatalogID END = @vOldCatalogID) AND (CASE @vAssetTag WHEN '0' THEN @vAssetTag ELSE "& _ 
                "AssetTag END = @vAssetTag) AND (CASE @ReplacedBy WHEN 'Y' THEN LEN(ReplacedBy) ELSE 10 END > 9) AND (CASE "& _ 
                "@ReplacedFrom WHEN 'Y' THEN LEN(ReplacedFrom) ELSE 10 END > 9) "
            Me._commandCollection(0).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vBuildingID", Global.System.Data.SqlDbType.NChar, 4, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "BuildingID", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vfloor", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFunctionSpace", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vClosetRoom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureType", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureRef", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vOldCatalogID", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vAssetTag", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedFrom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(0).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedBy", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(1) = New Global.System.Data.SqlServerCe.SqlCeCommand()
            Me._commandCollection(1).Connection = Me.Connection
            Me._commandCollection(1).CommandText = "SELECT        FixtureList.BuildingID, FixtureList.Floor, FixtureList.FunctionSpace, "& _ 
                "FixtureList.ClosetRoom, FixtureList.FixtureType, FixtureList.CatalogID, FixtureList.SpaceUseCode, "& _ 
                "FixtureList.FixtureRef, FixtureList.AssetTag,                           SampleInventoryFromField.WELDALIASampleID, "& _ 
                "SampleInventoryFromField.SampleDate, SampleInventoryFromField.SampleSequenceNumber, ReplacedFrom, "& _ 
                "ReplacedBy  FROM            FixtureList LEFT OUTER JOIN                          SampleInventoryFromField ON "& _ 
                "FixtureList.FixtureRef = SampleInventoryFromField.FixtureRef WHERE        "& _ 
                "(FixtureList.FixtureRef <> '') AND (FixtureList.BuildingID = @vBuildingID) AND "& _ 
                "(CASE @vFloor WHEN '0' THEN @vFloor ELSE floor END = @vfloor) AND                           (CASE "& _ 
                "@vFunctionSpace WHEN '0' THEN @vFunctionSpace ELSE FunctionSpace END = @vFunctionSpace) AND (CASE "& _ 
                "@vClosetRoom WHEN '0' THEN @vClosetRoom ELSE ClosetRoom END = @vClosetRoom) AND                           "& _ 
                "(CASE @vFixtureType WHEN '0' THEN @vFixtureType ELSE FixtureType END = @vFixtureType) AND (CASE "& _ 
                "@vFixtureRef WHEN '0' THEN @vFixtureRef ELSE FixtureList.FixtureRef END = @vFixtureRef) AND                           "& _ 
                "(CASE @vOldCatalogID WHEN '0' THEN @vOldCatalogID ELSE OldCatalogID END = @vOldCatalogID) AND (CASE "& _ 
                "@vAssetTag WHEN '0' THEN @vAssetTag ELSE AssetTag END = @vAssetTag)"& _ 
                " AND SampleInventoryFromField.SampleSequenceNumber is NULL AND (CASE @ReplacedFrom WHEN 'Y' THEN "& _ 
                "LEN(ReplacedFrom) ELSE 10 END > 9) AND (CASE @ReplacedBy WHEN 'Y' THEN LEN(ReplacedBy) ELSE 10 END > 9)"
            Me._commandCollection(1).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vBuildingID", Global.System.Data.SqlDbType.NChar, 4, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "BuildingID", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vfloor", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFunctionSpace", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vClosetRoom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureType", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureRef", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vOldCatalogID", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vAssetTag", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedFrom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedBy", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(2) = New Global.System.Data.SqlServerCe.SqlCeCommand()
            Me._commandCollection(2).Connection = Me.Connection
            Me._commandCollection(2).CommandText = "SELECT        FixtureList.BuildingID, FixtureList.Floor, FixtureList.FunctionSpace, "& _ 
                "FixtureList.ClosetRoom, FixtureList.FixtureType, FixtureList.CatalogID, FixtureList.SpaceUseCode, "& _ 
                "FixtureList.FixtureRef, FixtureList.AssetTag,                           SampleInventoryFromField.WELDALIASampleID, "& _ 
                "SampleInventoryFromField.SampleDate, SampleInventoryFromField.SampleSequenceNumber, OutletLookup.Scope, "& _ 
                "ReplacedFrom, ReplacedBy  FROM            FixtureList INNER JOIN                          OutletLookup ON "& _ 
                "FixtureList.FixtureType = OutletLookup.OutletType INNER JOIN                          SpaceUseLookup ON "& _ 
                "FixtureList.SpaceUseCode = SpaceUseLookup.SpaceCode LEFT OUTER JOIN                          "& _ 
                "SampleInventoryFromField ON FixtureList.FixtureRef = SampleInventoryFromField.FixtureRef WHERE        "& _ 
                "(FixtureList.FixtureRef <> '') AND (FixtureList.BuildingID = @vBuildingID) AND "& _ 
                "(CASE @vFloor WHEN '0' THEN @vFloor ELSE floor END = @vfloor) AND                           (CASE "& _ 
                "@vFunctionSpace WHEN '0' THEN @vFunctionSpace ELSE FunctionSpace END = @vFunctionSpace) AND (CASE "& _ 
                "@vClosetRoom WHEN '0' THEN @vClosetRoom ELSE ClosetRoom END = @vClosetRoom) AND                           "& _ 
                "(CASE @vFixtureType WHEN '0' THEN @vFixtureType ELSE FixtureType END = @vFixtureType) AND (CASE "& _ 
                "@vFixtureRef WHEN '0' THEN @vFixtureRef ELSE FixtureList.FixtureRef END = @vFixtureRef) AND                           "& _ 
                "(CASE @vOldCatalogID WHEN '0' THEN @vOldCatalogID ELSE OldCatalogID END = @vOldCatalogID) AND (CASE "& _ 
                "@vAssetTag WHEN '0' THEN @vAssetTag ELSE AssetTag END = @vAssetTag)"& _ 
                "  AND                          ( (OutletLookup.Scope = N'No')  AND (FixtureList.DoesNotExist = N'Y') OR "& _ 
                "(FixtureList.OutOfOrder = N'Y') OR (FixtureList.Decommissioned = N'Y') OR                           "& _ 
                "(FixtureList.Inaccessible = N'Y') ) AND "& _ 
                "(SampleInventoryFromField.SampleSequenceNumber IS NULL) AND "& _ 
                "(CASE @ReplacedFrom WHEN 'Y' THEN LEN(ReplacedFrom) ELSE 10 END > 9) AND (CASE @ReplacedBy WHEN 'Y' THEN "& _ 
                "LEN(ReplacedBy) ELSE 10 END > 9)"
            Me._commandCollection(2).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(2).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vBuildingID", Global.System.Data.SqlDbType.NChar, 4, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "BuildingID", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(2).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vfloor", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(2).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFunctionSpace", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(2).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vClosetRoom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(2).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureType", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(2).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureRef", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(2).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vOldCatalogID", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(2).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vAssetTag", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(2).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedFrom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(2).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedBy", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(3) = New Global.System.Data.SqlServerCe.SqlCeCommand()
            Me._commandCollection(3).Connection = Me.Connection
            Me._commandCollection(3).CommandText = "SELECT        FixtureList.BuildingID, FixtureList.Floor, FixtureList.FunctionSpace, "& _ 
                "FixtureList.ClosetRoom, FixtureList.FixtureType, FixtureList.CatalogID, FixtureList.SpaceUseCode, "& _ 
                "FixtureList.FixtureRef, FixtureList.AssetTag,                           SampleInventoryFromField.WELDALIASampleID, "& _ 
                "SampleInventoryFromField.SampleDate, SampleInventoryFromField.SampleSequenceNumber, OutletLookup.Scope, "& _ 
                "ReplacedFrom, ReplacedBy  FROM            FixtureList INNER JOIN                          OutletLookup ON "& _ 
                "FixtureList.FixtureType = OutletLookup.OutletType INNER JOIN                          SpaceUseLookup ON "& _ 
                "FixtureList.SpaceUseCode = SpaceUseLookup.SpaceCode LEFT OUTER JOIN                          "& _ 
                "SampleInventoryFromField ON FixtureList.FixtureRef = SampleInventoryFromField.FixtureRef WHERE        "& _ 
                "(FixtureList.FixtureRef <> '') AND (FixtureList.BuildingID = @vBuildingID) AND "& _ 
                "(CASE @vFloor WHEN '0' THEN @vFloor ELSE floor END = @vfloor) AND                           (CASE "& _ 
                "@vFunctionSpace WHEN '0' THEN @vFunctionSpace ELSE FunctionSpace END = @vFunctionSpace) AND (CASE "& _ 
                "@vClosetRoom WHEN '0' THEN @vClosetRoom ELSE ClosetRoom END = @vClosetRoom) AND                           "& _ 
                "(CASE @vFixtureType WHEN '0' THEN @vFixtureType ELSE FixtureType END = @vFixtureType) AND (CASE "& _ 
                "@vFixtureRef WHEN '0' THEN @vFixtureRef ELSE FixtureList.FixtureRef END = @vFixtureRef) AND                           "& _ 
                "(CASE @vOldCatalogID WHEN '0' THEN @vOldCatalogID ELSE OldCatalogID END = @vOldCatalogID) AND (CASE "& _ 
                "@vAssetTag WHEN '0' THEN @vAssetTag ELSE AssetTag END = @vAssetTag)"& _ 
                " AND                           (OutletLookup.Scope = N'Yes')  AND (FixtureList.DoesNotExist = N'N') AND "& _ 
                "(FixtureList.OutOfOrder = N'N') AND (FixtureList.Decommissioned = N'N') AND                           "& _ 
                "(FixtureList.Inaccessible = N'N') AND "& _ 
                "(SampleInventoryFromField.SampleSequenceNumber IS NULL) AND "& _ 
                "(CASE @ReplacedFrom WHEN 'Y' THEN LEN(ReplacedFrom) ELSE 10 END > 9) AND (CASE @ReplacedBy WHEN 'Y' THEN "& _ 
                "LEN(ReplacedBy) ELSE 10 END > 9)"
            Me._commandCollection(3).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(3).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vBuildingID", Global.System.Data.SqlDbType.NChar, 4, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "BuildingID", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(3).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vfloor", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(3).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFunctionSpace", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(3).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vClosetRoom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(3).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureType", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(3).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureRef", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(3).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vOldCatalogID", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(3).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vAssetTag", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(3).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedFrom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(3).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedBy", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(4) = New Global.System.Data.SqlServerCe.SqlCeCommand()
            Me._commandCollection(4).Connection = Me.Connection
            Me._commandCollection(4).CommandText = "SELECT        FixtureList.BuildingID, FixtureList.Floor, FixtureList.FunctionSpace, "& _ 
                "FixtureList.ClosetRoom, FixtureList.FixtureType, FixtureList.CatalogID, FixtureList.SpaceUseCode, "& _ 
                "FixtureList.FixtureRef, FixtureList.AssetTag,                           SampleInventoryFromField.WELDALIASampleID, "& _ 
                "SampleInventoryFromField.SampleDate, SampleInventoryFromField.SampleSequenceNumber, ReplacedFrom, "& _ 
                "ReplacedBy  FROM            FixtureList LEFT OUTER JOIN                          SampleInventoryFromField ON "& _ 
                "FixtureList.FixtureRef = SampleInventoryFromField.FixtureRef WHERE        "& _ 
                "( FixtureList.FixtureRef <> '') AND (BuildingID = @vBuildingID) AND "& _ 
                "(CASE @vFloor WHEN '0' THEN @vFloor ELSE floor END = @vfloor) AND                           (CASE "& _ 
                "@vFunctionSpace WHEN '0' THEN @vFunctionSpace ELSE FunctionSpace END = @vFunctionSpace) AND (CASE "& _ 
                "@vClosetRoom WHEN '0' THEN @vClosetRoom ELSE ClosetRoom END = @vClosetRoom)                           "& _ 
                "AND (CASE @vFixtureType WHEN '0' THEN @vFixtureType ELSE FixtureType END = @vFixtureType) AND (CASE "& _ 
                "@vFixtureRef WHEN '0' THEN @vFixtureRef ELSE FixtureList.FixtureRef END = @vFixtureRef) AND                           "& _ 
                "(CASE @vOldCatalogID WHEN '0' THEN @vOldCatalogID ELSE OldCatalogID END = @vOldCatalogID) AND (CASE "& _ 
                "@vAssetTag WHEN '0' THEN @vAssetTag ELSE AssetTag END = @vAssetTag)"& _ 
                " AND SampleInventoryFromField.SampleSequenceNumber is not NULL AND (CASE @ReplacedFrom WHEN 'Y' THEN "& _ 
                "LEN(ReplacedFrom) ELSE 10 END > 9) AND (CASE @ReplacedBy WHEN 'Y' THEN LEN(ReplacedBy) ELSE 10 END > 9)"
            Me._commandCollection(4).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(4).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vBuildingID", Global.System.Data.SqlDbType.NChar, 4, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "BuildingID", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(4).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vfloor", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(4).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFunctionSpace", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(4).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vClosetRoom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(4).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureType", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(4).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureRef", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(4).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vOldCatalogID", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(4).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vAssetTag", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(4).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedFrom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(4).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedBy", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(5) = New Global.System.Data.SqlServerCe.SqlCeCommand()
            Me._commandCollection(5).Connection = Me.Connection
            Me._commandCollection(5).CommandText = "SELECT        FixtureList.BuildingID, FixtureList.Floor, FixtureList.FunctionSpace, "& _ 
                "FixtureList.ClosetRoom, FixtureList.FixtureType, FixtureList.CatalogID, FixtureList.SpaceUseCode, "& _ 
                "FixtureList.FixtureRef, FixtureList.AssetTag,                           SampleInventoryFromField.WELDALIASampleID, "& _ 
                "SampleInventoryFromField.SampleDate, SampleInventoryFromField.SampleSequenceNumber, OutletLookup.Scope, "& _ 
                "ReplacedFrom, ReplacedBy  FROM            FixtureList INNER JOIN                          OutletLookup ON "& _ 
                "FixtureList.FixtureType = OutletLookup.OutletType INNER JOIN                          SpaceUseLookup ON "& _ 
                "FixtureList.SpaceUseCode = SpaceUseLookup.SpaceCode LEFT OUTER JOIN                          "& _ 
                "SampleInventoryFromField ON FixtureList.FixtureRef = SampleInventoryFromField.FixtureRef WHERE        "& _ 
                "(FixtureList.FixtureRef <> '') AND (FixtureList.BuildingID = @vBuildingID) AND "& _ 
                "(CASE @vFloor WHEN '0' THEN @vFloor ELSE floor END = @vfloor) AND                           (CASE "& _ 
                "@vFunctionSpace WHEN '0' THEN @vFunctionSpace ELSE FunctionSpace END = @vFunctionSpace) AND (CASE "& _ 
                "@vClosetRoom WHEN '0' THEN @vClosetRoom ELSE ClosetRoom END = @vClosetRoom) AND                           "& _ 
                "(CASE @vFixtureType WHEN '0' THEN @vFixtureType ELSE FixtureType END = @vFixtureType) AND (CASE "& _ 
                "@vFixtureRef WHEN '0' THEN @vFixtureRef ELSE FixtureList.FixtureRef END = @vFixtureRef) AND                           "& _ 
                "(CASE @vOldCatalogID WHEN '0' THEN @vOldCatalogID ELSE OldCatalogID END = @vOldCatalogID) AND (CASE "& _ 
                "@vAssetTag WHEN '0' THEN @vAssetTag ELSE AssetTag END = @vAssetTag)"& _ 
                "  AND                          ( (OutletLookup.Scope = N'No')  AND (FixtureList.DoesNotExist = N'Y') OR "& _ 
                "(FixtureList.OutOfOrder = N'Y') OR (FixtureList.Decommissioned = N'Y') OR                           "& _ 
                "(FixtureList.Inaccessible = N'Y') ) AND "& _ 
                "(SampleInventoryFromField.SampleSequenceNumber IS NOT NULL) AND "& _ 
                "(CASE @ReplacedFrom WHEN 'Y' THEN LEN(ReplacedFrom) ELSE 10 END > 9) AND (CASE @ReplacedBy WHEN 'Y' THEN "& _ 
                "LEN(ReplacedBy) ELSE 10 END > 9)"
            Me._commandCollection(5).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(5).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vBuildingID", Global.System.Data.SqlDbType.NChar, 4, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "BuildingID", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(5).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vfloor", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(5).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFunctionSpace", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(5).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vClosetRoom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(5).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureType", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(5).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureRef", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(5).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vOldCatalogID", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(5).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vAssetTag", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(5).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedFrom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(5).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedBy", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(6) = New Global.System.Data.SqlServerCe.SqlCeCommand()
            Me._commandCollection(6).Connection = Me.Connection
            Me._commandCollection(6).CommandText = "SELECT        FixtureList.BuildingID, FixtureList.Floor, FixtureList.FunctionSpace, "& _ 
                "FixtureList.ClosetRoom, FixtureList.FixtureType, FixtureList.CatalogID, FixtureList.SpaceUseCode, "& _ 
                "FixtureList.FixtureRef, FixtureList.AssetTag,                           SampleInventoryFromField.WELDALIASampleID, "& _ 
                "SampleInventoryFromField.SampleDate, SampleInventoryFromField.SampleSequenceNumber, OutletLookup.Scope, "& _ 
                "ReplacedFrom, ReplacedBy  FROM            FixtureList INNER JOIN                          OutletLookup ON "& _ 
                "FixtureList.FixtureType = OutletLookup.OutletType INNER JOIN                          SpaceUseLookup ON "& _ 
                "FixtureList.SpaceUseCode = SpaceUseLookup.SpaceCode LEFT OUTER JOIN                          "& _ 
                "SampleInventoryFromField ON FixtureList.FixtureRef = SampleInventoryFromField.FixtureRef WHERE        "& _ 
                "(FixtureList.FixtureRef <> '') AND (FixtureList.BuildingID = @vBuildingID) AND "& _ 
                "(CASE @vFloor WHEN '0' THEN @vFloor ELSE floor END = @vfloor) AND                           (CASE "& _ 
                "@vFunctionSpace WHEN '0' THEN @vFunctionSpace ELSE FunctionSpace END = @vFunctionSpace) AND (CASE "& _ 
                "@vClosetRoom WHEN '0' THEN @vClosetRoom ELSE ClosetRoom END = @vClosetRoom) AND                           "& _ 
                "(CASE @vFixtureType WHEN '0' THEN @vFixtureType ELSE FixtureType END = @vFixtureType) AND (CASE "& _ 
                "@vFixtureRef WHEN '0' THEN @vFixtureRef ELSE FixtureList.FixtureRef END = @vFixtureRef) AND                           "& _ 
                "(CASE @vOldCatalogID WHEN '0' THEN @vOldCatalogID ELSE OldCatalogID END = @vOldCatalogID) AND (CASE "& _ 
                "@vAssetTag WHEN '0' THEN @vAssetTag ELSE AssetTag END = @vAssetTag)"& _ 
                " AND                           (OutletLookup.Scope = N'Yes') AND (FixtureList.DoesNotExist = N'N') AND "& _ 
                "(FixtureList.OutOfOrder = N'N') AND (FixtureList.Decommissioned = N'N') AND                           "& _ 
                "(FixtureList.Inaccessible = N'N') AND "& _ 
                "(SampleInventoryFromField.SampleSequenceNumber IS NOT NULL) AND "& _ 
                "(CASE @ReplacedFrom WHEN 'Y' THEN LEN(ReplacedFrom) ELSE 10 END > 9) AND (CASE @ReplacedBy WHEN 'Y' THEN "& _ 
                "LEN(ReplacedBy) ELSE 10 END > 9)"
            Me._commandCollection(6).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(6).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vBuildingID", Global.System.Data.SqlDbType.NChar, 4, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "BuildingID", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(6).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vfloor", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(6).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFunctionSpace", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(6).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vClosetRoom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(6).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureType", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(6).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureRef", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(6).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vOldCatalogID", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(6).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vAssetTag", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(6).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedFrom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(6).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedBy", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(7) = New Global.System.Data.SqlServerCe.SqlCeCommand()
            Me._commandCollection(7).Connection = Me.Connection
            Me._commandCollection(7).CommandText = "SELECT        FixtureList.BuildingID, FixtureList.Floor, FixtureList.FunctionSpace, "& _ 
                "FixtureList.ClosetRoom, FixtureList.FixtureType, FixtureList.CatalogID, FixtureList.SpaceUseCode, "& _ 
                "FixtureList.FixtureRef, FixtureList.AssetTag,                           SampleInventoryFromField.WELDALIASampleID, "& _ 
                "SampleInventoryFromField.SampleDate, SampleInventoryFromField.SampleSequenceNumber, OutletLookup.Scope, "& _ 
                "ReplacedFrom, ReplacedBy  FROM            FixtureList INNER JOIN                          OutletLookup ON "& _ 
                "FixtureList.FixtureType = OutletLookup.OutletType INNER JOIN                          SpaceUseLookup ON "& _ 
                "FixtureList.SpaceUseCode = SpaceUseLookup.SpaceCode LEFT OUTER JOIN                          "& _ 
                "SampleInventoryFromField ON FixtureList.FixtureRef = SampleInventoryFromField.FixtureRef WHERE        "& _ 
                "(FixtureList.FixtureRef <> '') AND (FixtureList.BuildingID = @vBuildingID) AND "& _ 
                "(CASE @vFloor WHEN '0' THEN @vFloor ELSE floor END = @vfloor) AND                           (CASE "& _ 
                "@vFunctionSpace WHEN '0' THEN @vFunctionSpace ELSE FunctionSpace END = @vFunctionSpace) AND (CASE "& _ 
                "@vClosetRoom WHEN '0' THEN @vClosetRoom ELSE ClosetRoom END = @vClosetRoom) AND                           "& _ 
                "(CASE @vFixtureType WHEN '0' THEN @vFixtureType ELSE FixtureType END = @vFixtureType) AND (CASE "& _ 
                "@vFixtureRef WHEN '0' THEN @vFixtureRef ELSE FixtureList.FixtureRef END = @vFixtureRef) AND                           "& _ 
                "(CASE @vOldCatalogID WHEN '0' THEN @vOldCatalogID ELSE OldCatalogID END = @vOldCatalogID) AND (CASE "& _ 
                "@vAssetTag WHEN '0' THEN @vAssetTag ELSE AssetTag END = @vAssetTag)"& _ 
                "  AND                          ( (OutletLookup.Scope = N'No')  AND (FixtureList.DoesNotExist = N'Y') OR "& _ 
                "(FixtureList.OutOfOrder = N'Y') OR (FixtureList.Decommissioned = N'Y') OR                           "& _ 
                "(FixtureList.Inaccessible = N'Y') ) AND "& _ 
                "(CASE @ReplacedFrom WHEN 'Y' THEN LEN(ReplacedFrom) ELSE 10 END > 9) AND (CASE @ReplacedBy WHEN 'Y' THEN "& _ 
                "LEN(ReplacedBy) ELSE 10 END > 9)"
            Me._commandCollection(7).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(7).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vBuildingID", Global.System.Data.SqlDbType.NChar, 4, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "BuildingID", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(7).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vfloor", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(7).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFunctionSpace", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(7).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vClosetRoom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(7).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureType", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(7).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureRef", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(7).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vOldCatalogID", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(7).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vAssetTag", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(7).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedFrom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(7).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedBy", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(8) = New Global.System.Data.SqlServerCe.SqlCeCommand()
            Me._commandCollection(8).Connection = Me.Connection
            Me._commandCollection(8).CommandText = "SELECT        FixtureList.BuildingID, FixtureList.Floor, FixtureList.FunctionSpace, "& _ 
                "FixtureList.ClosetRoom, FixtureList.FixtureType, FixtureList.CatalogID, FixtureList.SpaceUseCode, "& _ 
                "FixtureList.FixtureRef, FixtureList.AssetTag,                           SampleInventoryFromField.WELDALIASampleID, "& _ 
                "SampleInventoryFromField.SampleDate, SampleInventoryFromField.SampleSequenceNumber, OutletLookup.Scope, "& _ 
                "ReplacedFrom, ReplacedBy  FROM            FixtureList INNER JOIN                          OutletLookup ON "& _ 
                "FixtureList.FixtureType = OutletLookup.OutletType INNER JOIN                          SpaceUseLookup ON "& _ 
                "FixtureList.SpaceUseCode = SpaceUseLookup.SpaceCode LEFT OUTER JOIN                          "& _ 
                "SampleInventoryFromField ON FixtureList.FixtureRef = SampleInventoryFromField.FixtureRef WHERE        "& _ 
                "(FixtureList.FixtureRef <> '') AND (FixtureList.BuildingID = @vBuildingID) AND "& _ 
                "(CASE @vFloor WHEN '0' THEN @vFloor ELSE floor END = @vfloor) AND                           (CASE "& _ 
                "@vFunctionSpace WHEN '0' THEN @vFunctionSpace ELSE FunctionSpace END = @vFunctionSpace) AND (CASE "& _ 
                "@vClosetRoom WHEN '0' THEN @vClosetRoom ELSE ClosetRoom END = @vClosetRoom) AND                           "& _ 
                "(CASE @vFixtureType WHEN '0' THEN @vFixtureType ELSE FixtureType END = @vFixtureType) AND (CASE "& _ 
                "@vFixtureRef WHEN '0' THEN @vFixtureRef ELSE FixtureList.FixtureRef END = @vFixtureRef) AND                           "& _ 
                "(CASE @vOldCatalogID WHEN '0' THEN @vOldCatalogID ELSE OldCatalogID END = @vOldCatalogID) AND (CASE "& _ 
                "@vAssetTag WHEN '0' THEN @vAssetTag ELSE AssetTag END = @vAssetTag)"& _ 
                " AND                           (OutletLookup.Scope = N'Yes')  AND (FixtureList.DoesNotExist = N'N') AND "& _ 
                "(FixtureList.OutOfOrder = N'N') AND (FixtureList.Decommissioned = N'N') AND                           "& _ 
                "(FixtureList.Inaccessible = N'N') AND "& _ 
                "(CASE @ReplacedFrom WHEN 'Y' THEN LEN(ReplacedFrom) ELSE 10 END > 9) AND (CASE @ReplacedBy WHEN 'Y' THEN "& _ 
                "LEN(ReplacedBy) ELSE 10 END > 9)"
            Me._commandCollection(8).CommandType = Global.System.Data.CommandType.Text
            Me._commandCollection(8).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vBuildingID", Global.System.Data.SqlDbType.NChar, 4, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "BuildingID", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(8).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vfloor", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(8).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFunctionSpace", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(8).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vClosetRoom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(8).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureType", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(8).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vFixtureRef", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(8).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vOldCatalogID", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(8).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@vAssetTag", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(8).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedFrom", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(8).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ReplacedBy", Global.System.Data.SqlDbType.NVarChar, 1024, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable, ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], true)>  _
        Public Overloads Overridable Function GetData(ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As DeviceLeadWaterDataSet.SampleListGridDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            Dim dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable = New DeviceLeadWaterDataSet.SampleListGridDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillBlankAssetTag(ByVal dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable, ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(1)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetDataBlankAssetTag(ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As DeviceLeadWaterDataSet.SampleListGridDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(1)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            Dim dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable = New DeviceLeadWaterDataSet.SampleListGridDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillBlankAssetTagOOS(ByVal dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable, ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(2)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetDataBlankAssetTagOOS(ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As DeviceLeadWaterDataSet.SampleListGridDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(2)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            Dim dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable = New DeviceLeadWaterDataSet.SampleListGridDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillBlankAssetTagScope(ByVal dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable, ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(3)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetDataBlankAssetTagScope(ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As DeviceLeadWaterDataSet.SampleListGridDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(3)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            Dim dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable = New DeviceLeadWaterDataSet.SampleListGridDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillFullAssetTag(ByVal dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable, ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(4)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetDataFullAssetTag(ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As DeviceLeadWaterDataSet.SampleListGridDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(4)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            Dim dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable = New DeviceLeadWaterDataSet.SampleListGridDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillFullAssetTagOOS(ByVal dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable, ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(5)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetDataFullAssetTagOOS(ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As DeviceLeadWaterDataSet.SampleListGridDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(5)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            Dim dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable = New DeviceLeadWaterDataSet.SampleListGridDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillFullAssetTagScope(ByVal dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable, ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(6)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetDataFullAssetTagScope(ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As DeviceLeadWaterDataSet.SampleListGridDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(6)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            Dim dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable = New DeviceLeadWaterDataSet.SampleListGridDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillOOS(ByVal dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable, ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(7)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetDataOOS(ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As DeviceLeadWaterDataSet.SampleListGridDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(7)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            Dim dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable = New DeviceLeadWaterDataSet.SampleListGridDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillScope(ByVal dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable, ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(8)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetDataScope(ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As DeviceLeadWaterDataSet.SampleListGridDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(8)
            If (vBuildingID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vBuildingID")
            Else
                Me.Adapter.SelectCommand.Parameters(0).Value = CType(vBuildingID,String)
            End If
            If (vfloor Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vfloor")
            Else
                Me.Adapter.SelectCommand.Parameters(1).Value = CType(vfloor,String)
            End If
            If (vFunctionSpace Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFunctionSpace")
            Else
                Me.Adapter.SelectCommand.Parameters(2).Value = CType(vFunctionSpace,String)
            End If
            If (vClosetRoom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vClosetRoom")
            Else
                Me.Adapter.SelectCommand.Parameters(3).Value = CType(vClosetRoom,String)
            End If
            If (vFixtureType Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureType")
            Else
                Me.Adapter.SelectCommand.Parameters(4).Value = CType(vFixtureType,String)
            End If
            If (vFixtureRef Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vFixtureRef")
            Else
                Me.Adapter.SelectCommand.Parameters(5).Value = CType(vFixtureRef,String)
            End If
            If (vOldCatalogID Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vOldCatalogID")
            Else
                Me.Adapter.SelectCommand.Parameters(6).Value = CType(vOldCatalogID,String)
            End If
            If (vAssetTag Is Nothing) Then
                Throw New Global.System.ArgumentNullException("vAssetTag")
            Else
                Me.Adapter.SelectCommand.Parameters(7).Value = CType(vAssetTag,String)
            End If
            If (ReplacedFrom Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedFrom")
            Else
                Me.Adapter.SelectCommand.Parameters(8).Value = CType(ReplacedFrom,String)
            End If
            If (ReplacedBy Is Nothing) Then
                Throw New Global.System.ArgumentNullException("ReplacedBy")
            Else
                Me.Adapter.SelectCommand.Parameters(9).Value = CType(ReplacedBy,String)
            End If
            Dim dataTable As DeviceLeadWaterDataSet.SampleListGridDataTable = New DeviceLeadWaterDataSet.SampleListGridDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
    End Class
    
End Namespace

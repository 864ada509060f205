Option Strict Off
Option Explicit On

Namespace DeviceLeadWaterDataSetTableAdapters
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.DataObjectAttribute(true)>  _
    Public Class FixtureListGridTableAdapter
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
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlServerCe.SqlCeConnection()
            Me._connection.ConnectionString = "Data Source =" & System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase) & _ 
                    "\DeviceLeadWater.sdf;Password =""YOUR_DATABASE_PASSWORD"";"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlServerCe.SqlCeCommand(4) {}
            Me._commandCollection(0) = New Global.System.Data.SqlServerCe.SqlCeCommand()
            Me._commandCollection(0).Connection = Me.Connection
            Me._commandCollection(0).CommandText = "SELECT BuildingID, Floor, FunctionSpace, ClosetRoom, FixtureType, CatalogID, Spac"& _ 
                "eUseCode, FixtureRef, OldCatalogID, AssetTag, ReplacedFrom, ReplacedBy  FROM  Fix"& _ 
                "tureList WHERE (FixtureRef <> '') AND (BuildingID = @vBuildingID) AND (CASE @vFlo"& _ 
                "or WHEN '0' THEN @vFloor ELSE floor END = @vfloor) AND  (CASE @vFunctionSpace WHE"& _ 
                "N '0' THEN @vFunctionSpace ELSE FunctionSpace END = @vFunctionSpace) AND  (CASE @"& _ 
                "vClosetRoom WHEN '0' THEN @vClosetRoom ELSE ClosetRoom END = @vClosetRoom) AND (C"& _ 
                "ASE @vFixtureType WHEN '0' THEN @vFixtureType ELSE FixtureType END = @vFixtureTyp"& _ 
                "e) AND  (CASE @vFixtureRef WHEN '0' THEN @vFixtureRef ELSE FixtureRef END = @vFix"& _ 
                "tureRef) AND (CASE @vOldCatalogID WHEN '0' THEN @vOldCatalogID ELSE OldCatalogID "& _ 
                "END = @vOldCatalogID) AND  (CASE @ReplacedFrom WHEN 'Y' THEN LEN(ReplacedFrom) E"& _ 
                "LSE 10 END > 9) AND (CASE @ReplacedBy WHEN 'Y' THEN LEN(ReplacedBy) ELSE 10 END "& _ 
                "> 9) AND (CASE @vAssetTag WHEN '0' THEN @vAssetTag ELSE AssetTag END = @vAssetTag"& _ 
                ")  ORDER BY fixtureRef"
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
            Me._commandCollection(1).CommandText = "SELECT AssetTag, BuildingID, CatalogID, ClosetRoom, FixtureRef, FixtureType, Floor"& _ 
                ", FunctionSpace, OldCatalogID, SpaceUseCode, ReplacedFrom, ReplacedBy   FROM Fixt"& _ 
                "ureList  WHERE (FixtureRef <> '') AND (BuildingID = @vBuildingID) AND (CASE @vFlo"& _ 
                "or WHEN '0' THEN @vFloor ELSE floor END = @vfloor) AND   (CASE @vFunctionSpace WH"& _ 
                "EN '0' THEN @vFunctionSpace ELSE FunctionSpace END = @vFunctionSpace) AND  (CASE "& _ 
                "@vClosetRoom WHEN '0' THEN @vClosetRoom ELSE ClosetRoom END = @vClosetRoom) AND ("& _ 
                "CASE @vFixtureType WHEN '0' THEN @vFixtureType ELSE FixtureType END = @vFixtureTy"& _ 
                "pe) AND  (CASE @vFixtureRef WHEN '0' THEN @vFixtureRef ELSE FixtureRef END = @vFi"& _ 
                "xtureRef) AND (CASE @vOldCatalogID WHEN '0' THEN @vOldCatalogID ELSE OldCatalogID"& _ 
                " END = @vOldCatalogID) AND  (CASE @vAssetTag WHEN '0' THEN @vAssetTag ELSE AssetT"& _ 
                "ag END = @vAssetTag) AND (CASE @ReplacedFrom WHEN 'Y' THEN LEN(ReplacedFrom) ELSE"& _ 
                " 10 END > 9) AND (CASE @ReplacedBy WHEN 'Y' THEN LEN(ReplacedBy) ELSE 10 END > 9"& _ 
                ") AND (AssetTag = '')   ORDER BY fixtureRef"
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
            Me._commandCollection(2).CommandText = "SELECT AssetTag, BuildingID, CatalogID, ClosetRoom, FixtureRef, FixtureType, Floor"& _ 
                ", FunctionSpace, OldCatalogID, SpaceUseCode, ReplacedFrom, ReplacedBy   FROM Fixt"& _ 
                "ureList  WHERE (FixtureRef <> '') AND (BuildingID = @vBuildingID) AND (CASE @vFlo"& _ 
                "or WHEN '0' THEN @vFloor ELSE floor END = @vfloor) AND  (CASE @vFunctionSpace WHE"& _ 
                "N '0' THEN @vFunctionSpace ELSE FunctionSpace END = @vFunctionSpace) AND   (CASE "& _ 
                "@vClosetRoom WHEN '0' THEN @vClosetRoom ELSE ClosetRoom END = @vClosetRoom) AND ("& _ 
                "CASE @vFixtureType WHEN '0' THEN @vFixtureType ELSE FixtureType END = @vFixtureTy"& _ 
                "pe) AND  (CASE @vFixtureRef WHEN '0' THEN @vFixtureRef ELSE FixtureRef END = @vFi"& _ 
                "xtureRef) AND (CASE @vOldCatalogID WHEN '0' THEN @vOldCatalogID ELSE OldCatalogID"& _ 
                " END = @vOldCatalogID) AND  (CASE @vAssetTag WHEN '0' THEN @vAssetTag ELSE AssetT"& _ 
                "ag END = @vAssetTag) AND  (CASE @ReplacedFrom WHEN 'Y' THEN LEN(ReplacedFrom) ELS"& _ 
                "E 10 END > 9) AND (CASE @ReplacedBy WHEN 'Y' THEN LEN(ReplacedBy) ELSE 10 END > "& _ 
                "9) AND (AssetTag <> '')   ORDER BY fixtureRef"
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
            Me._commandCollection(3).CommandText = "SELECT  AssetTag, BuildingID, CatalogID, ClosetRoom, FixtureRef, FixtureType, Floor"& _ 
                ", FunctionSpace, OldCatalogID, SpaceUseCode, ReplacedFrom, ReplacedBy    FROM  Fix"& _ 
                "tureList WHERE (FixtureRef <> '') AND (BuildingID = @vBuildingID) AND (CASE @vFlo"& _ 
                "or WHEN '0' THEN @vFloor ELSE floor END = @vfloor) AND   (CASE @vFunctionSpace WH"& _ 
                "EN '0' THEN @vFunctionSpace ELSE FunctionSpace END = @vFunctionSpace) AND   (CASE "& _ 
                "@vClosetRoom WHEN '0' THEN @vClosetRoom ELSE ClosetRoom END = @vClosetRoom) AND  "& _ 
                " (CASE @vFixtureType WHEN '0' THEN @vFixtureType ELSE FixtureType END = @vFixture"& _ 
                "Type) AND (CASE @vFixtureRef WHEN '0' THEN @vFixtureRef ELSE FixtureRef END = @vF"& _ 
                "ixtureRef) AND   (CASE @vOldCatalogID WHEN '0' THEN @vOldCatalogID ELSE OldCatalo"& _ 
                "gID END = @vOldCatalogID) AND (CASE @vAssetTag WHEN '0' THEN @vAssetTag ELSE Asse"& _ 
                "tTag END = @vAssetTag) AND   (WalkThrough IS NULL OR WalkThrough = N'' OR WalkThr"& _ 
                "ough = N'N') AND  (CASE @ReplacedFrom WHEN 'Y' THEN LEN(ReplacedFrom) ELSE 10 END"& _ 
                " > 9) AND (CASE @ReplacedBy WHEN 'Y' THEN LEN(ReplacedBy) ELSE 10 END > 9) ORDER "& _ 
                "BY FixtureRef"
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
            Me._commandCollection(4).CommandText = "SELECT AssetTag, BuildingID, CatalogID, ClosetRoom, FixtureRef, FixtureType, Floor"& _ 
                ", FunctionSpace, OldCatalogID, SpaceUseCode, ReplacedFrom, ReplacedBy   FROM Fixt"& _ 
                "ureList WHERE  (FixtureRef <> '') AND (BuildingID = @vBuildingID) AND (CASE @vFlo"& _ 
                "or WHEN '0' THEN @vFloor ELSE floor END = @vfloor) AND  (CASE @vFunctionSpace WHE"& _ 
                "N '0' THEN @vFunctionSpace ELSE FunctionSpace END = @vFunctionSpace) AND   (CASE "& _ 
                "@vClosetRoom WHEN '0' THEN @vClosetRoom ELSE ClosetRoom END = @vClosetRoom) AND ("& _ 
                "CASE @vFixtureType WHEN '0' THEN @vFixtureType ELSE FixtureType END = @vFixtureTy"& _ 
                "pe) AND   (CASE @vFixtureRef WHEN '0' THEN @vFixtureRef ELSE FixtureRef END = @vF"& _ 
                "ixtureRef) AND  (CASE @vOldCatalogID WHEN '0' THEN @vOldCatalogID ELSE OldCatalog"& _ 
                "ID END = @vOldCatalogID) AND (CASE @vAssetTag WHEN '0' THEN @vAssetTag ELSE Asset"& _ 
                "Tag END = @vAssetTag) AND   (CASE @ReplacedFrom WHEN 'Y' THEN LEN(ReplacedFrom) E"& _ 
                "LSE 10 END > 9) AND (CASE @ReplacedBy WHEN 'Y' THEN LEN(ReplacedBy) ELSE 10 END "& _ 
                "> 9) AND (WalkThrough = N'Y') ORDER BY FixtureRef"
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
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As DeviceLeadWaterDataSet.FixtureListGridDataTable, ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As Integer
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
        Public Overloads Overridable Function GetData(ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As DeviceLeadWaterDataSet.FixtureListGridDataTable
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
            Dim dataTable As DeviceLeadWaterDataSet.FixtureListGridDataTable = New DeviceLeadWaterDataSet.FixtureListGridDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillBlankAssetTag(ByVal dataTable As DeviceLeadWaterDataSet.FixtureListGridDataTable, ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As Integer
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
        Public Overloads Overridable Function GetBlankAssetTag(ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As DeviceLeadWaterDataSet.FixtureListGridDataTable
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
            Dim dataTable As DeviceLeadWaterDataSet.FixtureListGridDataTable = New DeviceLeadWaterDataSet.FixtureListGridDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillFullAssetTag(ByVal dataTable As DeviceLeadWaterDataSet.FixtureListGridDataTable, ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As Integer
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
        Public Overloads Overridable Function GetFullAssetTag(ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As DeviceLeadWaterDataSet.FixtureListGridDataTable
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
            Dim dataTable As DeviceLeadWaterDataSet.FixtureListGridDataTable = New DeviceLeadWaterDataSet.FixtureListGridDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillWalkThoughUnverified(ByVal dataTable As DeviceLeadWaterDataSet.FixtureListGridDataTable, ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As Integer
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
        Public Overloads Overridable Function GetWalkThoughUnverified(ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As DeviceLeadWaterDataSet.FixtureListGridDataTable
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
            Dim dataTable As DeviceLeadWaterDataSet.FixtureListGridDataTable = New DeviceLeadWaterDataSet.FixtureListGridDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillWalkThroughVerified(ByVal dataTable As DeviceLeadWaterDataSet.FixtureListGridDataTable, ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As Integer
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
        Public Overloads Overridable Function GetWalkThroughVerified(ByVal vBuildingID As String, ByVal vfloor As String, ByVal vFunctionSpace As String, ByVal vClosetRoom As String, ByVal vFixtureType As String, ByVal vFixtureRef As String, ByVal vOldCatalogID As String, ByVal vAssetTag As String, ByVal ReplacedFrom As String, ByVal ReplacedBy As String) As DeviceLeadWaterDataSet.FixtureListGridDataTable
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
            Dim dataTable As DeviceLeadWaterDataSet.FixtureListGridDataTable = New DeviceLeadWaterDataSet.FixtureListGridDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
    End Class
    
End Namespace

Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Xml.Serialization.XmlRootAttribute("DeviceLeadWaterDataSet"),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class DeviceLeadWaterDataSet
    Inherits Global.System.Data.DataSet
    
    Private tableActiveBuildings As ActiveBuildingsDataTable
    
    Private tableFloorLookup As FloorLookupDataTable
    
    Private tableFSpaceLookup As FSpaceLookupDataTable
    
    Private tableClosestRoomLookup As ClosestRoomLookupDataTable
    
    Private tableFixtureTypeLookup As FixtureTypeLookupDataTable
    
    Private tableCatalogIDLookup As CatalogIDLookupDataTable
    
    Private tableFixtureNumberLookup As FixtureNumberLookupDataTable
    
    Private tableOldCatalogIDLookup As OldCatalogIDLookupDataTable
    
    Private tableAssetTagLookup As AssetTagLookupDataTable
    
    Private tableFixtureListGrid As FixtureListGridDataTable
    
    Private tableSpaceUseLookup As SpaceUseLookupDataTable
    
    Private tableOutletLookup As OutletLookupDataTable
    
    Private tableSampleListGrid As SampleListGridDataTable
    
    Private _schemaSerializationMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property ActiveBuildings() As ActiveBuildingsDataTable
        Get
            Return Me.tableActiveBuildings
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property FloorLookup() As FloorLookupDataTable
        Get
            Return Me.tableFloorLookup
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property FSpaceLookup() As FSpaceLookupDataTable
        Get
            Return Me.tableFSpaceLookup
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property ClosestRoomLookup() As ClosestRoomLookupDataTable
        Get
            Return Me.tableClosestRoomLookup
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property FixtureTypeLookup() As FixtureTypeLookupDataTable
        Get
            Return Me.tableFixtureTypeLookup
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property CatalogIDLookup() As CatalogIDLookupDataTable
        Get
            Return Me.tableCatalogIDLookup
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property FixtureNumberLookup() As FixtureNumberLookupDataTable
        Get
            Return Me.tableFixtureNumberLookup
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property OldCatalogIDLookup() As OldCatalogIDLookupDataTable
        Get
            Return Me.tableOldCatalogIDLookup
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property AssetTagLookup() As AssetTagLookupDataTable
        Get
            Return Me.tableAssetTagLookup
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property FixtureListGrid() As FixtureListGridDataTable
        Get
            Return Me.tableFixtureListGrid
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property SpaceUseLookup() As SpaceUseLookupDataTable
        Get
            Return Me.tableSpaceUseLookup
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property OutletLookup() As OutletLookupDataTable
        Get
            Return Me.tableOutletLookup
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public ReadOnly Property SampleListGrid() As SampleListGridDataTable
        Get
            Return Me.tableSampleListGrid
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As DeviceLeadWaterDataSet = CType(MyBase.Clone,DeviceLeadWaterDataSet)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("ActiveBuildings")) Is Nothing) Then
                MyBase.Tables.Add(New ActiveBuildingsDataTable(ds.Tables("ActiveBuildings")))
            End If
            If (Not (ds.Tables("FloorLookup")) Is Nothing) Then
                MyBase.Tables.Add(New FloorLookupDataTable(ds.Tables("FloorLookup")))
            End If
            If (Not (ds.Tables("FSpaceLookup")) Is Nothing) Then
                MyBase.Tables.Add(New FSpaceLookupDataTable(ds.Tables("FSpaceLookup")))
            End If
            If (Not (ds.Tables("ClosestRoomLookup")) Is Nothing) Then
                MyBase.Tables.Add(New ClosestRoomLookupDataTable(ds.Tables("ClosestRoomLookup")))
            End If
            If (Not (ds.Tables("FixtureTypeLookup")) Is Nothing) Then
                MyBase.Tables.Add(New FixtureTypeLookupDataTable(ds.Tables("FixtureTypeLookup")))
            End If
            If (Not (ds.Tables("CatalogIDLookup")) Is Nothing) Then
                MyBase.Tables.Add(New CatalogIDLookupDataTable(ds.Tables("CatalogIDLookup")))
            End If
            If (Not (ds.Tables("FixtureNumberLookup")) Is Nothing) Then
                MyBase.Tables.Add(New FixtureNumberLookupDataTable(ds.Tables("FixtureNumberLookup")))
            End If
            If (Not (ds.Tables("OldCatalogIDLookup")) Is Nothing) Then
                MyBase.Tables.Add(New OldCatalogIDLookupDataTable(ds.Tables("OldCatalogIDLookup")))
            End If
            If (Not (ds.Tables("AssetTagLookup")) Is Nothing) Then
                MyBase.Tables.Add(New AssetTagLookupDataTable(ds.Tables("AssetTagLookup")))
            End If
            If (Not (ds.Tables("FixtureListGrid")) Is Nothing) Then
                MyBase.Tables.Add(New FixtureListGridDataTable(ds.Tables("FixtureListGrid")))
            End If
            If (Not (ds.Tables("SpaceUseLookup")) Is Nothing) Then
                MyBase.Tables.Add(New SpaceUseLookupDataTable(ds.Tables("SpaceUseLookup")))
            End If
            If (Not (ds.Tables("OutletLookup")) Is Nothing) Then
                MyBase.Tables.Add(New OutletLookupDataTable(ds.Tables("OutletLookup")))
            End If
            If (Not (ds.Tables("SampleListGrid")) Is Nothing) Then
                MyBase.Tables.Add(New SampleListGridDataTable(ds.Tables("SampleListGrid")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.tableActiveBuildings = CType(MyBase.Tables("ActiveBuildings"),ActiveBuildingsDataTable)
        If (initTable = true) Then
            If (Not (Me.tableActiveBuildings) Is Nothing) Then
                Me.tableActiveBuildings.InitVars
            End If
        End If
        Me.tableFloorLookup = CType(MyBase.Tables("FloorLookup"),FloorLookupDataTable)
        If (initTable = true) Then
            If (Not (Me.tableFloorLookup) Is Nothing) Then
                Me.tableFloorLookup.InitVars
            End If
        End If
        Me.tableFSpaceLookup = CType(MyBase.Tables("FSpaceLookup"),FSpaceLookupDataTable)
        If (initTable = true) Then
            If (Not (Me.tableFSpaceLookup) Is Nothing) Then
                Me.tableFSpaceLookup.InitVars
            End If
        End If
        Me.tableClosestRoomLookup = CType(MyBase.Tables("ClosestRoomLookup"),ClosestRoomLookupDataTable)
        If (initTable = true) Then
            If (Not (Me.tableClosestRoomLookup) Is Nothing) Then
                Me.tableClosestRoomLookup.InitVars
            End If
        End If
        Me.tableFixtureTypeLookup = CType(MyBase.Tables("FixtureTypeLookup"),FixtureTypeLookupDataTable)
        If (initTable = true) Then
            If (Not (Me.tableFixtureTypeLookup) Is Nothing) Then
                Me.tableFixtureTypeLookup.InitVars
            End If
        End If
        Me.tableCatalogIDLookup = CType(MyBase.Tables("CatalogIDLookup"),CatalogIDLookupDataTable)
        If (initTable = true) Then
            If (Not (Me.tableCatalogIDLookup) Is Nothing) Then
                Me.tableCatalogIDLookup.InitVars
            End If
        End If
        Me.tableFixtureNumberLookup = CType(MyBase.Tables("FixtureNumberLookup"),FixtureNumberLookupDataTable)
        If (initTable = true) Then
            If (Not (Me.tableFixtureNumberLookup) Is Nothing) Then
                Me.tableFixtureNumberLookup.InitVars
            End If
        End If
        Me.tableOldCatalogIDLookup = CType(MyBase.Tables("OldCatalogIDLookup"),OldCatalogIDLookupDataTable)
        If (initTable = true) Then
            If (Not (Me.tableOldCatalogIDLookup) Is Nothing) Then
                Me.tableOldCatalogIDLookup.InitVars
            End If
        End If
        Me.tableAssetTagLookup = CType(MyBase.Tables("AssetTagLookup"),AssetTagLookupDataTable)
        If (initTable = true) Then
            If (Not (Me.tableAssetTagLookup) Is Nothing) Then
                Me.tableAssetTagLookup.InitVars
            End If
        End If
        Me.tableFixtureListGrid = CType(MyBase.Tables("FixtureListGrid"),FixtureListGridDataTable)
        If (initTable = true) Then
            If (Not (Me.tableFixtureListGrid) Is Nothing) Then
                Me.tableFixtureListGrid.InitVars
            End If
        End If
        Me.tableSpaceUseLookup = CType(MyBase.Tables("SpaceUseLookup"),SpaceUseLookupDataTable)
        If (initTable = true) Then
            If (Not (Me.tableSpaceUseLookup) Is Nothing) Then
                Me.tableSpaceUseLookup.InitVars
            End If
        End If
        Me.tableOutletLookup = CType(MyBase.Tables("OutletLookup"),OutletLookupDataTable)
        If (initTable = true) Then
            If (Not (Me.tableOutletLookup) Is Nothing) Then
                Me.tableOutletLookup.InitVars
            End If
        End If
        Me.tableSampleListGrid = CType(MyBase.Tables("SampleListGrid"),SampleListGridDataTable)
        If (initTable = true) Then
            If (Not (Me.tableSampleListGrid) Is Nothing) Then
                Me.tableSampleListGrid.InitVars
            End If
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "DeviceLeadWaterDataSet"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/DeviceLeadWaterDataSet.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.tableActiveBuildings = New ActiveBuildingsDataTable()
        MyBase.Tables.Add(Me.tableActiveBuildings)
        Me.tableFloorLookup = New FloorLookupDataTable()
        MyBase.Tables.Add(Me.tableFloorLookup)
        Me.tableFSpaceLookup = New FSpaceLookupDataTable()
        MyBase.Tables.Add(Me.tableFSpaceLookup)
        Me.tableClosestRoomLookup = New ClosestRoomLookupDataTable()
        MyBase.Tables.Add(Me.tableClosestRoomLookup)
        Me.tableFixtureTypeLookup = New FixtureTypeLookupDataTable()
        MyBase.Tables.Add(Me.tableFixtureTypeLookup)
        Me.tableCatalogIDLookup = New CatalogIDLookupDataTable()
        MyBase.Tables.Add(Me.tableCatalogIDLookup)
        Me.tableFixtureNumberLookup = New FixtureNumberLookupDataTable()
        MyBase.Tables.Add(Me.tableFixtureNumberLookup)
        Me.tableOldCatalogIDLookup = New OldCatalogIDLookupDataTable()
        MyBase.Tables.Add(Me.tableOldCatalogIDLookup)
        Me.tableAssetTagLookup = New AssetTagLookupDataTable()
        MyBase.Tables.Add(Me.tableAssetTagLookup)
        Me.tableFixtureListGrid = New FixtureListGridDataTable()
        MyBase.Tables.Add(Me.tableFixtureListGrid)
        Me.tableSpaceUseLookup = New SpaceUseLookupDataTable()
        MyBase.Tables.Add(Me.tableSpaceUseLookup)
        Me.tableOutletLookup = New OutletLookupDataTable()
        MyBase.Tables.Add(Me.tableOutletLookup)
        Me.tableSampleListGrid = New SampleListGridDataTable()
        MyBase.Tables.Add(Me.tableSampleListGrid)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeActiveBuildings() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeFloorLookup() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeFSpaceLookup() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeClosestRoomLookup() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeFixtureTypeLookup() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeCatalogIDLookup() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeFixtureNumberLookup() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeOldCatalogIDLookup() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeAssetTagLookup() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeFixtureListGrid() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeSpaceUseLookup() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeOutletLookup() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeSampleListGrid() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As DeviceLeadWaterDataSet = New DeviceLeadWaterDataSet()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        xs.Add(dsSchema)
        Return type
    End Function
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class ActiveBuildingsDataTable
        Inherits Global.System.Data.TypedTableBase(Of ActiveBuildingsRow)
        
        Private columnBLDG As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "ActiveBuildings"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property BLDGColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBLDG
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As ActiveBuildingsRow
            Get
                Return CType(Me.Rows(index),ActiveBuildingsRow)
            End Get
        End Property
        
        Public Event ActiveBuildingsRowChanging As ActiveBuildingsRowChangeEventHandler
        
        Public Event ActiveBuildingsRowChanged As ActiveBuildingsRowChangeEventHandler
        
        Public Event ActiveBuildingsRowDeleting As ActiveBuildingsRowChangeEventHandler
        
        Public Event ActiveBuildingsRowDeleted As ActiveBuildingsRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddActiveBuildingsRow(ByVal row As ActiveBuildingsRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddActiveBuildingsRow(ByVal BLDG As String) As ActiveBuildingsRow
            Dim rowActiveBuildingsRow As ActiveBuildingsRow = CType(Me.NewRow,ActiveBuildingsRow)
            Dim columnValuesArray() As Object = New Object() {BLDG}
            rowActiveBuildingsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowActiveBuildingsRow)
            Return rowActiveBuildingsRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function FindByBLDG(ByVal BLDG As String) As ActiveBuildingsRow
            Return CType(Me.Rows.Find(New Object() {BLDG}),ActiveBuildingsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ActiveBuildingsDataTable = CType(MyBase.Clone,ActiveBuildingsDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ActiveBuildingsDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnBLDG = MyBase.Columns("BLDG")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnBLDG = New Global.System.Data.DataColumn("BLDG", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBLDG)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnBLDG}, true))
            Me.columnBLDG.AllowDBNull = false
            Me.columnBLDG.Unique = true
            Me.columnBLDG.MaxLength = 4
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewActiveBuildingsRow() As ActiveBuildingsRow
            Return CType(Me.NewRow,ActiveBuildingsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ActiveBuildingsRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ActiveBuildingsRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ActiveBuildingsRowChanged(Me, New ActiveBuildingsRowChangeEvent(CType(e.Row,ActiveBuildingsRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ActiveBuildingsRowChanging(Me, New ActiveBuildingsRowChangeEvent(CType(e.Row,ActiveBuildingsRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ActiveBuildingsRowDeletedEvent) Is Nothing) Then
                RaiseEvent ActiveBuildingsRowDeleted(Me, New ActiveBuildingsRowChangeEvent(CType(e.Row,ActiveBuildingsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ActiveBuildingsRowDeletingEvent) Is Nothing) Then
                RaiseEvent ActiveBuildingsRowDeleting(Me, New ActiveBuildingsRowChangeEvent(CType(e.Row,ActiveBuildingsRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveActiveBuildingsRow(ByVal row As ActiveBuildingsRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DeviceLeadWaterDataSet = New DeviceLeadWaterDataSet()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "ActiveBuildingsDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Public Class FloorLookupDataTable
        Inherits Global.System.Data.TypedTableBase(Of FloorLookupRow)
        
        Private columnFloor As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "FloorLookup"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FloorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFloor
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As FloorLookupRow
            Get
                Return CType(Me.Rows(index),FloorLookupRow)
            End Get
        End Property
        
        Public Event FloorLookupRowChanging As FloorLookupRowChangeEventHandler
        
        Public Event FloorLookupRowChanged As FloorLookupRowChangeEventHandler
        
        Public Event FloorLookupRowDeleting As FloorLookupRowChangeEventHandler
        
        Public Event FloorLookupRowDeleted As FloorLookupRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddFloorLookupRow(ByVal row As FloorLookupRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddFloorLookupRow(ByVal Floor As String) As FloorLookupRow
            Dim rowFloorLookupRow As FloorLookupRow = CType(Me.NewRow,FloorLookupRow)
            Dim columnValuesArray() As Object = New Object() {Floor}
            rowFloorLookupRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowFloorLookupRow)
            Return rowFloorLookupRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As FloorLookupDataTable = CType(MyBase.Clone,FloorLookupDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New FloorLookupDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnFloor = MyBase.Columns("Floor")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnFloor = New Global.System.Data.DataColumn("Floor", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFloor)
            Me.columnFloor.MaxLength = 7
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewFloorLookupRow() As FloorLookupRow
            Return CType(Me.NewRow,FloorLookupRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New FloorLookupRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(FloorLookupRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.FloorLookupRowChangedEvent) Is Nothing) Then
                RaiseEvent FloorLookupRowChanged(Me, New FloorLookupRowChangeEvent(CType(e.Row,FloorLookupRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.FloorLookupRowChangingEvent) Is Nothing) Then
                RaiseEvent FloorLookupRowChanging(Me, New FloorLookupRowChangeEvent(CType(e.Row,FloorLookupRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.FloorLookupRowDeletedEvent) Is Nothing) Then
                RaiseEvent FloorLookupRowDeleted(Me, New FloorLookupRowChangeEvent(CType(e.Row,FloorLookupRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.FloorLookupRowDeletingEvent) Is Nothing) Then
                RaiseEvent FloorLookupRowDeleting(Me, New FloorLookupRowChangeEvent(CType(e.Row,FloorLookupRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveFloorLookupRow(ByVal row As FloorLookupRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As DeviceLeadWaterDataSet = New DeviceLeadWaterDataSet()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "FloorLookupDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
End Class

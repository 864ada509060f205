Partial Public Class DeviceLeadWaterDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class SampleListGridDataTable
        Inherits Global.System.Data.TypedTableBase(Of SampleListGridRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnBuildingID = New Global.System.Data.DataColumn("BuildingID", GetType(System.String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBuildingID)
            Me.columnFloor = New Global.System.Data.DataColumn("Floor", GetType(System.String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFloor)
            Me.columnFunctionSpace = New Global.System.Data.DataColumn("FunctionSpace", GetType(System.String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFunctionSpace)
            Me.columnClosetRoom = New Global.System.Data.DataColumn("ClosetRoom", GetType(System.String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnClosetRoom)
            Me.columnFixtureType = New Global.System.Data.DataColumn("FixtureType", GetType(System.String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFixtureType)
            Me.columnCatalogID = New Global.System.Data.DataColumn("CatalogID", GetType(System.String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCatalogID)
            Me.columnSpaceUseCode = New Global.System.Data.DataColumn("SpaceUseCode", GetType(System.String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSpaceUseCode)
            Me.columnFixtureRef = New Global.System.Data.DataColumn("FixtureRef", GetType(System.String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFixtureRef)
            Me.columnAssetTag = New Global.System.Data.DataColumn("AssetTag", GetType(System.String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAssetTag)
            Me.columnWELDALIASampleID = New Global.System.Data.DataColumn("WELDALIASampleID", GetType(System.String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnWELDALIASampleID)
            Me.columnSampleDate = New Global.System.Data.DataColumn("SampleDate", GetType(System.String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSampleDate)
            Me.columnSampleSequenceNumber = New Global.System.Data.DataColumn("SampleSequenceNumber", GetType(System.String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSampleSequenceNumber)
            Me.columnBuildingID.ReadOnly = true
            Me.columnBuildingID.MaxLength = 4
            Me.columnFloor.ReadOnly = true
            Me.columnFloor.MaxLength = 7
            Me.columnFunctionSpace.ReadOnly = true
            Me.columnFunctionSpace.MaxLength = 25
            Me.columnClosetRoom.ReadOnly = true
            Me.columnClosetRoom.MaxLength = 25
            Me.columnFixtureType.ReadOnly = true
            Me.columnFixtureType.MaxLength = 25
            Me.columnCatalogID.ReadOnly = true
            Me.columnCatalogID.MaxLength = 25
            Me.columnSpaceUseCode.ReadOnly = true
            Me.columnSpaceUseCode.MaxLength = 2
            Me.columnFixtureRef.ReadOnly = true
            Me.columnFixtureRef.MaxLength = 7
            Me.columnAssetTag.ReadOnly = true
            Me.columnAssetTag.MaxLength = 8
            Me.columnWELDALIASampleID.ReadOnly = true
            Me.columnWELDALIASampleID.MaxLength = 25
            Me.columnSampleDate.ReadOnly = true
            Me.columnSampleDate.MaxLength = 25
            Me.columnSampleSequenceNumber.ReadOnly = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewSampleListGridRow() As SampleListGridRow
            Return CType(Me.NewRow,SampleListGridRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New SampleListGridRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(SampleListGridRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.SampleListGridRowChangedEvent) Is Nothing) Then
                RaiseEvent SampleListGridRowChanged(Me, New SampleListGridRowChangeEvent(CType(e.Row,SampleListGridRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.SampleListGridRowChangingEvent) Is Nothing) Then
                RaiseEvent SampleListGridRowChanging(Me, New SampleListGridRowChangeEvent(CType(e.Row,SampleListGridRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.SampleListGridRowDeletedEvent) Is Nothing) Then
                RaiseEvent SampleListGridRowDeleted(Me, New SampleListGridRowChangeEvent(CType(e.Row,SampleListGridRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.SampleListGridRowDeletingEvent) Is Nothing) Then
                RaiseEvent SampleListGridRowDeleting(Me, New SampleListGridRowChangeEvent(CType(e.Row,SampleListGridRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveSampleListGridRow(ByVal row As SampleListGridRow)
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
            attribute2.FixedValue = "SampleListGridDataTable"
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
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class ActiveBuildingsRow
        Inherits Global.System.Data.DataRow
        
        Private tableActiveBuildings As ActiveBuildingsDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableActiveBuildings = CType(Me.Table,ActiveBuildingsDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BLDG() As String
            Get
                Return CType(Me(Me.tableActiveBuildings.BLDGColumn),String)
            End Get
            Set
                Me(Me.tableActiveBuildings.BLDGColumn) = value
            End Set
        End Property
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class FloorLookupRow
        Inherits Global.System.Data.DataRow
        
        Private tableFloorLookup As FloorLookupDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableFloorLookup = CType(Me.Table,FloorLookupDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Floor() As String
            Get
                Try 
                    Return CType(Me(Me.tableFloorLookup.FloorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Floor' in table 'FloorLookup' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFloorLookup.FloorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFloorNull() As Boolean
            Return Me.IsNull(Me.tableFloorLookup.FloorColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFloorNull()
            Me(Me.tableFloorLookup.FloorColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class FSpaceLookupRow
        Inherits Global.System.Data.DataRow
        
        Private tableFSpaceLookup As FSpaceLookupDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableFSpaceLookup = CType(Me.Table,FSpaceLookupDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Fspace() As String
            Get
                Try 
                    Return CType(Me(Me.tableFSpaceLookup.FspaceColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Fspace' in table 'FSpaceLookup' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFSpaceLookup.FspaceColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFspaceNull() As Boolean
            Return Me.IsNull(Me.tableFSpaceLookup.FspaceColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFspaceNull()
            Me(Me.tableFSpaceLookup.FspaceColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class ClosestRoomLookupRow
        Inherits Global.System.Data.DataRow
        
        Private tableClosestRoomLookup As ClosestRoomLookupDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableClosestRoomLookup = CType(Me.Table,ClosestRoomLookupDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ClosestRoom() As String
            Get
                Try 
                    Return CType(Me(Me.tableClosestRoomLookup.ClosestRoomColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClosestRoom' in table 'ClosestRoomLookup' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableClosestRoomLookup.ClosestRoomColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsClosestRoomNull() As Boolean
            Return Me.IsNull(Me.tableClosestRoomLookup.ClosestRoomColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetClosestRoomNull()
            Me(Me.tableClosestRoomLookup.ClosestRoomColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class FixtureTypeLookupRow
        Inherits Global.System.Data.DataRow
        
        Private tableFixtureTypeLookup As FixtureTypeLookupDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableFixtureTypeLookup = CType(Me.Table,FixtureTypeLookupDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Ftype() As String
            Get
                Try 
                    Return CType(Me(Me.tableFixtureTypeLookup.FtypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Ftype' in table 'FixtureTypeLookup' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFixtureTypeLookup.FtypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFtypeNull() As Boolean
            Return Me.IsNull(Me.tableFixtureTypeLookup.FtypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFtypeNull()
            Me(Me.tableFixtureTypeLookup.FtypeColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class CatalogIDLookupRow
        Inherits Global.System.Data.DataRow
        
        Private tableCatalogIDLookup As CatalogIDLookupDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCatalogIDLookup = CType(Me.Table,CatalogIDLookupDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CatalogID() As String
            Get
                Try 
                    Return CType(Me(Me.tableCatalogIDLookup.CatalogIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CatalogID' in table 'CatalogIDLookup' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCatalogIDLookup.CatalogIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property seq() As String
            Get
                Try 
                    Return CType(Me(Me.tableCatalogIDLookup.seqColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'seq' in table 'CatalogIDLookup' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCatalogIDLookup.seqColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCatalogIDNull() As Boolean
            Return Me.IsNull(Me.tableCatalogIDLookup.CatalogIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCatalogIDNull()
            Me(Me.tableCatalogIDLookup.CatalogIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsseqNull() As Boolean
            Return Me.IsNull(Me.tableCatalogIDLookup.seqColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetseqNull()
            Me(Me.tableCatalogIDLookup.seqColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class FixtureNumberLookupRow
        Inherits Global.System.Data.DataRow
        
        Private tableFixtureNumberLookup As FixtureNumberLookupDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableFixtureNumberLookup = CType(Me.Table,FixtureNumberLookupDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableFixtureNumberLookup.FNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FNumber' in table 'FixtureNumberLookup' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableFixtureNumberLookup.FNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFNumberNull() As Boolean
            Return Me.IsNull(Me.tableFixtureNumberLookup.FNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFNumberNull()
            Me(Me.tableFixtureNumberLookup.FNumberColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class OldCatalogIDLookupRow
        Inherits Global.System.Data.DataRow
        
        Private tableOldCatalogIDLookup As OldCatalogIDLookupDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableOldCatalogIDLookup = CType(Me.Table,OldCatalogIDLookupDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OldCatalogID() As String
            Get
                Try 
                    Return CType(Me(Me.tableOldCatalogIDLookup.OldCatalogIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OldCatalogID' in table 'OldCatalogIDLookup' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableOldCatalogIDLookup.OldCatalogIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOldCatalogIDNull() As Boolean
            Return Me.IsNull(Me.tableOldCatalogIDLookup.OldCatalogIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOldCatalogIDNull()
            Me(Me.tableOldCatalogIDLookup.OldCatalogIDColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class AssetTagLookupRow
        Inherits Global.System.Data.DataRow
        
        Private tableAssetTagLookup As AssetTagLookupDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableAssetTagLookup = CType(Me.Table,AssetTagLookupDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AssetTag() As String
            Get
                Try 
                    Return CType(Me(Me.tableAssetTagLookup.AssetTagColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AssetTag' in table 'AssetTagLookup' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableAssetTagLookup.AssetTagColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAssetTagNull() As Boolean
            Return Me.IsNull(Me.tableAssetTagLookup.AssetTagColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAssetTagNull()
            Me(Me.tableAssetTagLookup.AssetTagColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class FixtureListGridRow
        Inherits Global.System.Data.DataRow
        
        Private tableFixtureListGrid As FixtureListGridDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableFixtureListGrid = CType(Me.Table,FixtureListGridDataTable)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class SpaceUseLookupRow
        Inherits Global.System.Data.DataRow
        
        Private tableSpaceUseLookup As SpaceUseLookupDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableSpaceUseLookup = CType(Me.Table,SpaceUseLookupDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SpaceDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableSpaceUseLookup.SpaceDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SpaceDescription' in table 'SpaceUseLookup' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSpaceUseLookup.SpaceDescriptionColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSpaceDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableSpaceUseLookup.SpaceDescriptionColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSpaceDescriptionNull()
            Me(Me.tableSpaceUseLookup.SpaceDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class OutletLookupRow
        Inherits Global.System.Data.DataRow
        
        Private tableOutletLookup As OutletLookupDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableOutletLookup = CType(Me.Table,OutletLookupDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OutletType() As String
            Get
                Return CType(Me(Me.tableOutletLookup.OutletTypeColumn),String)
            End Get
            Set
                Me(Me.tableOutletLookup.OutletTypeColumn) = value
            End Set
        End Property
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class SampleListGridRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableSampleListGrid = CType(Me.Table,SampleListGridDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property BuildingID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSampleListGrid.BuildingIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BuildingID' in table 'SampleListGrid' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSampleListGrid.BuildingIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Floor() As String
            Get
                Try 
                    Return CType(Me(Me.tableSampleListGrid.FloorColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Floor' in table 'SampleListGrid' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSampleListGrid.FloorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FunctionSpace() As String
            Get
                Try 
                    Return CType(Me(Me.tableSampleListGrid.FunctionSpaceColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FunctionSpace' in table 'SampleListGrid' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSampleListGrid.FunctionSpaceColumn) = value
            End Set
        End Property
        
    End Class
    
End Class

Partial Public Class DeviceLeadWaterDataSet
    Inherits Global.System.Data.DataSet
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class SampleListGridRow
        Inherits Global.System.Data.DataRow
        
        Private tableSampleListGrid As SampleListGridDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ClosetRoom() As String
            Get
                Try 
                    Return CType(Me(Me.tableSampleListGrid.ClosetRoomColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ClosetRoom' in table 'SampleListGrid' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSampleListGrid.ClosetRoomColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FixtureType() As String
            Get
                Try 
                    Return CType(Me(Me.tableSampleListGrid.FixtureTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FixtureType' in table 'SampleListGrid' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSampleListGrid.FixtureTypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CatalogID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSampleListGrid.CatalogIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CatalogID' in table 'SampleListGrid' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSampleListGrid.CatalogIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SpaceUseCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableSampleListGrid.SpaceUseCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SpaceUseCode' in table 'SampleListGrid' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSampleListGrid.SpaceUseCodeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FixtureRef() As String
            Get
                Try 
                    Return CType(Me(Me.tableSampleListGrid.FixtureRefColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FixtureRef' in table 'SampleListGrid' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSampleListGrid.FixtureRefColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property AssetTag() As String
            Get
                Try 
                    Return CType(Me(Me.tableSampleListGrid.AssetTagColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'AssetTag' in table 'SampleListGrid' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSampleListGrid.AssetTagColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property WELDALIASampleID() As String
            Get
                Try 
                    Return CType(Me(Me.tableSampleListGrid.WELDALIASampleIDColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'WELDALIASampleID' in table 'SampleListGrid' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSampleListGrid.WELDALIASampleIDColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SampleDate() As String
            Get
                Try 
                    Return CType(Me(Me.tableSampleListGrid.SampleDateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SampleDate' in table 'SampleListGrid' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableSampleListGrid.SampleDateColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SampleSequenceNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableSampleListGrid.SampleSequenceNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SampleSequenceNumber' in table 'SampleListGrid' is DBNu"& _ 
                            "ll.", e)
                End Try
            End Get
            Set
                Me(Me.tableSampleListGrid.SampleSequenceNumberColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsBuildingIDNull() As Boolean
            Return Me.IsNull(Me.tableSampleListGrid.BuildingIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetBuildingIDNull()
            Me(Me.tableSampleListGrid.BuildingIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFloorNull() As Boolean
            Return Me.IsNull(Me.tableSampleListGrid.FloorColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFloorNull()
            Me(Me.tableSampleListGrid.FloorColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFunctionSpaceNull() As Boolean
            Return Me.IsNull(Me.tableSampleListGrid.FunctionSpaceColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFunctionSpaceNull()
            Me(Me.tableSampleListGrid.FunctionSpaceColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsClosetRoomNull() As Boolean
            Return Me.IsNull(Me.tableSampleListGrid.ClosetRoomColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetClosetRoomNull()
            Me(Me.tableSampleListGrid.ClosetRoomColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFixtureTypeNull() As Boolean
            Return Me.IsNull(Me.tableSampleListGrid.FixtureTypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFixtureTypeNull()
            Me(Me.tableSampleListGrid.FixtureTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCatalogIDNull() As Boolean
            Return Me.IsNull(Me.tableSampleListGrid.CatalogIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCatalogIDNull()
            Me(Me.tableSampleListGrid.CatalogIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSpaceUseCodeNull() As Boolean
            Return Me.IsNull(Me.tableSampleListGrid.SpaceUseCodeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSpaceUseCodeNull()
            Me(Me.tableSampleListGrid.SpaceUseCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFixtureRefNull() As Boolean
            Return Me.IsNull(Me.tableSampleListGrid.FixtureRefColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFixtureRefNull()
            Me(Me.tableSampleListGrid.FixtureRefColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsAssetTagNull() As Boolean
            Return Me.IsNull(Me.tableSampleListGrid.AssetTagColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetAssetTagNull()
            Me(Me.tableSampleListGrid.AssetTagColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsWELDALIASampleIDNull() As Boolean
            Return Me.IsNull(Me.tableSampleListGrid.WELDALIASampleIDColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetWELDALIASampleIDNull()
            Me(Me.tableSampleListGrid.WELDALIASampleIDColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSampleDateNull() As Boolean
            Return Me.IsNull(Me.tableSampleListGrid.SampleDateColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSampleDateNull()
            Me(Me.tableSampleListGrid.SampleDateColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSampleSequenceNumberNull() As Boolean
            Return Me.IsNull(Me.tableSampleListGrid.SampleSequenceNumberColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSampleSequenceNumberNull()
            Me(Me.tableSampleListGrid.SampleSequenceNumberColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class ActiveBuildingsRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As ActiveBuildingsRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As ActiveBuildingsRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As ActiveBuildingsRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class FloorLookupRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As FloorLookupRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As FloorLookupRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As FloorLookupRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class FSpaceLookupRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As FSpaceLookupRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As FSpaceLookupRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As FSpaceLookupRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class ClosestRoomLookupRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As ClosestRoomLookupRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As ClosestRoomLookupRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As ClosestRoomLookupRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class FixtureTypeLookupRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As FixtureTypeLookupRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As FixtureTypeLookupRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As FixtureTypeLookupRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class CatalogIDLookupRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As CatalogIDLookupRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As CatalogIDLookupRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As CatalogIDLookupRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class FixtureNumberLookupRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As FixtureNumberLookupRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As FixtureNumberLookupRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As FixtureNumberLookupRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class OldCatalogIDLookupRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As OldCatalogIDLookupRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As OldCatalogIDLookupRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As OldCatalogIDLookupRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class AssetTagLookupRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As AssetTagLookupRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As AssetTagLookupRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As AssetTagLookupRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class FixtureListGridRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As FixtureListGridRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As FixtureListGridRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As FixtureListGridRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class SpaceUseLookupRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As SpaceUseLookupRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As SpaceUseLookupRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As SpaceUseLookupRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class OutletLookupRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As OutletLookupRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As OutletLookupRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As OutletLookupRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class SampleListGridRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As SampleListGridRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As SampleListGridRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As SampleListGridRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
    
    Public Delegate Sub ActiveBuildingsRowChangeEventHandler(ByVal sender As Object, ByVal e As ActiveBuildingsRowChangeEvent)
    
    Public Delegate Sub FloorLookupRowChangeEventHandler(ByVal sender As Object, ByVal e As FloorLookupRowChangeEvent)
    
    Public Delegate Sub FSpaceLookupRowChangeEventHandler(ByVal sender As Object, ByVal e As FSpaceLookupRowChangeEvent)
    
    Public Delegate Sub ClosestRoomLookupRowChangeEventHandler(ByVal sender As Object, ByVal e As ClosestRoomLookupRowChangeEvent)
    
    Public Delegate Sub FixtureTypeLookupRowChangeEventHandler(ByVal sender As Object, ByVal e As FixtureTypeLookupRowChangeEvent)
    
    Public Delegate Sub CatalogIDLookupRowChangeEventHandler(ByVal sender As Object, ByVal e As CatalogIDLookupRowChangeEvent)
    
    Public Delegate Sub FixtureNumberLookupRowChangeEventHandler(ByVal sender As Object, ByVal e As FixtureNumberLookupRowChangeEvent)
    
    Public Delegate Sub OldCatalogIDLookupRowChangeEventHandler(ByVal sender As Object, ByVal e As OldCatalogIDLookupRowChangeEvent)
    
    Public Delegate Sub AssetTagLookupRowChangeEventHandler(ByVal sender As Object, ByVal e As AssetTagLookupRowChangeEvent)
    
    Public Delegate Sub FixtureListGridRowChangeEventHandler(ByVal sender As Object, ByVal e As FixtureListGridRowChangeEvent)
    
    Public Delegate Sub SpaceUseLookupRowChangeEventHandler(ByVal sender As Object, ByVal e As SpaceUseLookupRowChangeEvent)
    
    Public Delegate Sub OutletLookupRowChangeEventHandler(ByVal sender As Object, ByVal e As OutletLookupRowChangeEvent)
    
    Public Delegate Sub SampleListGridRowChangeEventHandler(ByVal sender As Object, ByVal e As SampleListGridRowChangeEvent)
End Class

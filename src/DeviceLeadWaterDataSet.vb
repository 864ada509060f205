' Defines a typed DataSet whose nested table classes wrap DataTable with fixed columns, typed row
' access and typed row events. The CatalogIDLookup and FixtureNumberLookup tables build their
' columns in InitClass, which their default constructors call between BeginInit and EndInit.
' InitVars later rebinds the cached column fields by name, and Clone depends on that step. Rows
' come from NewRow, which calls NewRowFromBuilder so each row is of the table's own row type, and
' the typed Add, Item and New...Row members cast on that basis. The GetTypedTableSchema functions
' describe a table for XML serialization, and they add the DataSet's schema to the caller's schema
' set only when no byte-identical schema for its namespace is already there.
Partial Public Class DeviceLeadWaterDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class FixtureTypeLookupDataTable
        Inherits Global.System.Data.TypedTableBase(Of FixtureTypeLookupRow)
        
        ''' <summary>
        ''' Builds the XML schema type that describes this table. It is a sequence of an optional,
        ''' repeatable lax element from the XML Schema namespace (an inline schema) followed by a
        ''' required lax element from the diffgram namespace. Two fixed attributes name the DataSet
        ''' namespace and the table class. As a side effect, it makes sure the DataSet's own schema
        ''' is in xs, comparing serialized bytes so that an identical schema is not added a second
        ''' time.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            ' A fresh DataSet is created only to read its Namespace and its serializable schema;
            ' no existing instance's data is involved.
            Dim ds As DeviceLeadWaterDataSet = New DeviceLeadWaterDataSet()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            ' Decimal.MaxValue is how XmlSchemaAny expresses an unbounded maxOccurs, so any number
            ' of inline schema elements may come before the diffgram.
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            ' MinOccurs 1 makes the diffgram element required, whereas the schema element before
            ' it may be absent.
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "FixtureTypeLookupDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            ' The duplicate check is needed only when xs already holds schemas for the same target
            ' namespace; otherwise the code goes straight to adding dsSchema.
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    ' The candidate schema is serialized once into s1. Each existing schema in the
                    ' namespace is then serialized into s2, which is truncated first so bytes from
                    ' the previous iteration don't linger.
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        ' Schemas of different byte length cannot be identical, so the byte
                        ' comparison is skipped for them and the loop moves on to the next schema.
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            ' Reads both streams in step until s1 is exhausted or a byte differs.
                            ' Because ReadByte advances before a failed comparison, a mismatch
                            ' leaves s1.Position short of the end. For example, with two 500-byte
                            ' schemas that differ at byte index 120, the loop stops with Position
                            ' 121, which is not 500, so that schema is not a match.
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            ' Reaching the end of s1 means every byte matched, so the schema is
                            ' already registered and the type is returned without changing xs.
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    ' Closing the streams in Finally releases them whether the method returns
                    ' early on a match, finishes the loop or a Write throws.
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            ' Reached when the namespace was absent from xs or no schema in it matched byte for
            ' byte.
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Public Class CatalogIDLookupDataTable
        Inherits Global.System.Data.TypedTableBase(Of CatalogIDLookupRow)
        
        ''' <summary>
        ''' Cached reference to the CatalogID column, set by InitClass when the table is built and
        ''' by InitVars after cloning; CatalogIDColumn returns it.
        ''' </summary>
        Private columnCatalogID As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Cached reference to the read-only seq column, kept in step with the Columns collection
        ''' in the same way.
        ''' </summary>
        Private columnseq As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Builds an empty table named CatalogIDLookup. Running InitClass between BeginInit and
        ''' EndInit applies the column setup as one initialization.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "CatalogIDLookup"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Copies table-level settings from an existing table without creating any columns.
        ''' CaseSensitive, Locale and Namespace are copied only when they differ from the source
        ''' table's DataSet, so values that merely mirror the DataSet stay inherited. The source
        ''' table must belong to a DataSet, because its DataSet is read for these checks.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their ToString names, so en-US against en-US counts as equal
            ' and is not copied.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied unconditionally.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CatalogIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCatalogID
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property seqColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnseq
            End Get
        End Property
        
        ''' <summary>
        ''' Counts every entry in Rows, which includes rows marked Deleted until their changes are
        ''' accepted.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' Indexes Rows by position and casts to the typed row. An index outside 0 to Count - 1
        ''' throws from the Rows collection.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As CatalogIDLookupRow
            Get
                Return CType(Me.Rows(index),CatalogIDLookupRow)
            End Get
        End Property
        
        ''' <summary>
        ''' The four typed events mirror the base RowChanging, RowChanged, RowDeleting and
        ''' RowDeleted events. They are raised from the On... overrides below, with the row already
        ''' cast to CatalogIDLookupRow.
        ''' </summary>
        Public Event CatalogIDLookupRowChanging As CatalogIDLookupRowChangeEventHandler
        
        Public Event CatalogIDLookupRowChanged As CatalogIDLookupRowChangeEventHandler
        
        Public Event CatalogIDLookupRowDeleting As CatalogIDLookupRowChangeEventHandler
        
        Public Event CatalogIDLookupRowDeleted As CatalogIDLookupRowChangeEventHandler
        
        ''' <summary>
        ''' Adds a row created by NewCatalogIDLookupRow; the Rows collection throws if the row
        ''' already belongs to a table.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddCatalogIDLookupRow(ByVal row As CatalogIDLookupRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Creates a row through NewRow, fills it through ItemArray and adds it, returning the
        ''' attached row.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddCatalogIDLookupRow(ByVal CatalogID As String, ByVal seq As String) As CatalogIDLookupRow
            Dim rowCatalogIDLookupRow As CatalogIDLookupRow = CType(Me.NewRow,CatalogIDLookupRow)
            ' The array order must match the column order created in InitClass: CatalogID first,
            ' then seq.
            Dim columnValuesArray() As Object = New Object() {CatalogID, seq}
            rowCatalogIDLookupRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowCatalogIDLookupRow)
            Return rowCatalogIDLookupRow
        End Function
        
        ''' <summary>
        ''' The base Clone produces the new instance through CreateInstance and copies the schema
        ''' into it. InitVars then rebinds the column fields by name, so CatalogIDColumn and
        ''' seqColumn refer to the clone's own columns.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As CatalogIDLookupDataTable = CType(MyBase.Clone,CatalogIDLookupDataTable)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Lets base operations such as Clone create an instance of this typed class rather than a
        ''' plain DataTable.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New CatalogIDLookupDataTable()
        End Function
        
        ''' <summary>
        ''' Looks the columns up by name in the Columns collection; a name that is not present
        ''' leaves its field Nothing.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnCatalogID = MyBase.Columns("CatalogID")
            Me.columnseq = MyBase.Columns("seq")
        End Sub
        
        ''' <summary>
        ''' Defines the table's schema. The order of the two Columns.Add calls fixes the ItemArray
        ''' order that AddCatalogIDLookupRow relies on.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnCatalogID = New Global.System.Data.DataColumn("CatalogID", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCatalogID)
            Me.columnseq = New Global.System.Data.DataColumn("seq", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnseq)
            ' A value longer than 25 characters is rejected when assigned, so a 26-character
            ' CatalogID throws rather than being truncated.
            Me.columnCatalogID.MaxLength = 25
            Me.columnseq.ReadOnly = true
            Me.columnseq.MaxLength = 4000
        End Sub
        
        ''' <summary>
        ''' NewRow returns a detached row built by NewRowFromBuilder, which is why this cast holds.
        ''' The row is not part of the table until it is added.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewCatalogIDLookupRow() As CatalogIDLookupRow
            Return CType(Me.NewRow,CatalogIDLookupRow)
        End Function
        
        ''' <summary>
        ''' Called by the base NewRow, so the rows this table creates are CatalogIDLookupRow
        ''' instances.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New CatalogIDLookupRow(builder)
        End Function
        
        ''' <summary>
        ''' Reports the typed row class to the base table.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(CatalogIDLookupRow)
        End Function
        
        ''' <summary>
        ''' The base handler runs first, then the typed event fires only when a handler is attached.
        ''' CatalogIDLookupRowChangedEvent is the event's hidden backing field, so no event object
        ''' is built when nobody is listening.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.CatalogIDLookupRowChangedEvent) Is Nothing) Then
                RaiseEvent CatalogIDLookupRowChanged(Me, New CatalogIDLookupRowChangeEvent(CType(e.Row,CatalogIDLookupRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Same pattern as OnRowChanged, but it runs before the change is applied.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.CatalogIDLookupRowChangingEvent) Is Nothing) Then
                RaiseEvent CatalogIDLookupRowChanging(Me, New CatalogIDLookupRowChangeEvent(CType(e.Row,CatalogIDLookupRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Same pattern, for a deletion that has already taken place.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.CatalogIDLookupRowDeletedEvent) Is Nothing) Then
                RaiseEvent CatalogIDLookupRowDeleted(Me, New CatalogIDLookupRowChangeEvent(CType(e.Row,CatalogIDLookupRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Same pattern, run before a row is deleted.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.CatalogIDLookupRowDeletingEvent) Is Nothing) Then
                RaiseEvent CatalogIDLookupRowDeleting(Me, New CatalogIDLookupRowChangeEvent(CType(e.Row,CatalogIDLookupRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Rows.Remove detaches the row outright instead of marking it Deleted, so no pending
        ''' deletion remains for a later update.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveCatalogIDLookupRow(ByVal row As CatalogIDLookupRow)
            Me.Rows.Remove(row)
        End Sub
        
        ''' <summary>
        ''' Uses the same schema construction and duplicate check as
        ''' FixtureTypeLookupDataTable.GetTypedTableSchema; only the tableTypeName fixed value
        ''' differs. XmlSchemaProviderAttribute on this class names this method as the source of its
        ''' schema for XML serialization.
        ''' </summary>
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
            attribute2.FixedValue = "CatalogIDLookupDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            ' With no schema registered for the namespace, the comparison block is skipped and
            ' dsSchema is added directly.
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
                            
                            ' As in the other schema method, equal lengths with a differing byte
                            ' leave s1.Position short of s1.Length, so that schema is not treated
                            ' as a match.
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
            ' Reached only when no byte-identical schema for the namespace was found.
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class FixtureNumberLookupDataTable
        Inherits Global.System.Data.TypedTableBase(Of FixtureNumberLookupRow)
        
        ''' <summary>
        ''' Cached reference to FNumber, the table's only column; InitClass sets it and InitVars
        ''' rebinds it after Clone.
        ''' </summary>
        Private columnFNumber As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' Builds an empty table named FixtureNumberLookup, with its single column set up between
        ''' BeginInit and EndInit.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "FixtureNumberLookup"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Copies settings as the CatalogIDLookupDataTable constructor does, with the same
        ''' requirement that the source table belong to a DataSet.
        ''' </summary>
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
        Public ReadOnly Property FNumberColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFNumber
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        ''' <summary>
        ''' Position-based typed indexer; an index out of range throws from the Rows collection.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As FixtureNumberLookupRow
            Get
                Return CType(Me.Rows(index),FixtureNumberLookupRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Typed counterparts of the base row events, raised from the overrides below.
        ''' </summary>
        Public Event FixtureNumberLookupRowChanging As FixtureNumberLookupRowChangeEventHandler
        
        Public Event FixtureNumberLookupRowChanged As FixtureNumberLookupRowChangeEventHandler
        
        Public Event FixtureNumberLookupRowDeleting As FixtureNumberLookupRowChangeEventHandler
        
        Public Event FixtureNumberLookupRowDeleted As FixtureNumberLookupRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddFixtureNumberLookupRow(ByVal row As FixtureNumberLookupRow)
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' Single-value overload: the one-element array maps to FNumber, the only column.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddFixtureNumberLookupRow(ByVal FNumber As String) As FixtureNumberLookupRow
            Dim rowFixtureNumberLookupRow As FixtureNumberLookupRow = CType(Me.NewRow,FixtureNumberLookupRow)
            Dim columnValuesArray() As Object = New Object() {FNumber}
            rowFixtureNumberLookupRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowFixtureNumberLookupRow)
            Return rowFixtureNumberLookupRow
        End Function
        
        ''' <summary>
        ''' InitVars runs after the base Clone so that FNumberColumn refers to the column found by
        ''' name in the clone.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As FixtureNumberLookupDataTable = CType(MyBase.Clone,FixtureNumberLookupDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New FixtureNumberLookupDataTable()
        End Function
        
        ''' <summary>
        ''' A missing FNumber column leaves the field Nothing.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnFNumber = MyBase.Columns("FNumber")
        End Sub
        
        ''' <summary>
        ''' FNumber is the table's only column; it is read-only and allows up to 4000 characters.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            Me.columnFNumber = New Global.System.Data.DataColumn("FNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFNumber)
            Me.columnFNumber.ReadOnly = true
            Me.columnFNumber.MaxLength = 4000
        End Sub
        
        ''' <summary>
        ''' The cast relies on NewRowFromBuilder returning FixtureNumberLookupRow; the row stays
        ''' detached until it is added.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewFixtureNumberLookupRow() As FixtureNumberLookupRow
            Return CType(Me.NewRow,FixtureNumberLookupRow)
        End Function
        
        ''' <summary>
        ''' Called by the base NewRow, so rows from this table are FixtureNumberLookupRow instances.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New FixtureNumberLookupRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(FixtureNumberLookupRow)
        End Function
        
        ''' <summary>
        ''' The base handler runs first; the typed event is raised only when
        ''' FixtureNumberLookupRowChangedEvent has handlers.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.FixtureNumberLookupRowChangedEvent) Is Nothing) Then
                RaiseEvent FixtureNumberLookupRowChanged(Me, New FixtureNumberLookupRowChangeEvent(CType(e.Row,FixtureNumberLookupRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.FixtureNumberLookupRowChangingEvent) Is Nothing) Then
                RaiseEvent FixtureNumberLookupRowChanging(Me, New FixtureNumberLookupRowChangeEvent(CType(e.Row,FixtureNumberLookupRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.FixtureNumberLookupRowDeletedEvent) Is Nothing) Then
                RaiseEvent FixtureNumberLookupRowDeleted(Me, New FixtureNumberLookupRowChangeEvent(CType(e.Row,FixtureNumberLookupRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Same pattern, run before a row is deleted.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.FixtureNumberLookupRowDeletingEvent) Is Nothing) Then
                RaiseEvent FixtureNumberLookupRowDeleting(Me, New FixtureNumberLookupRowChangeEvent(CType(e.Row,FixtureNumberLookupRow), e.Action))
            End If
        End Sub
        
        ''' <summary>
        ''' Removes the row from Rows entirely rather than marking it Deleted.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveFixtureNumberLookupRow(ByVal row As FixtureNumberLookupRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
End Class

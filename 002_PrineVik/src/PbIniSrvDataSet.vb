' Holds a single table named DataBases, with sixteen typed columns, in memory, and lets it be read
' and written as XML or binary-serialized without losing its typed schema. PbIniSrvDataSet builds
' the table and caches it in a field, DataBasesDataTable caches its column objects, and
' DataBasesRow reads and writes cells through those cached columns. Whenever tables are cloned,
' deserialized, read from XML or removed, InitVars must rebind the cached fields by name, or the
' accessors keep pointing at stale objects. Row change notifications are re-raised as typed
' events, and two shared methods supply XML schemas to serializers.
Option Strict Off
Option Explicit On

'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("PbIniSrvDataSet"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet"),  _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
Public Class PbIniSrvDataSet
    Inherits Global.System.Data.DataSet
    
    ''' <summary>
    ''' Cached reference to the DataBases table, set by InitClass and refreshed by InitVars; it is
    ''' Nothing when the Tables collection holds no table of that name, and then the DataBases
    ''' property returns Nothing too.
    ''' </summary>
    Private tableDataBases As DataBasesDataTable
    
    ''' <summary>
    ''' Backing store for the overridden SchemaSerializationMode property, so Clone can copy the
    ''' mode explicitly; it starts as IncludeSchema, and InitClass sets the same value again.
    ''' </summary>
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
    
    ''' <summary>
    ''' Passing false to the base constructor leaves schema construction to this constructor, which
    ''' rebuilds it differently for binary and XML payloads before any row data is loaded.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context, false)
        ' In the binary case the base has already restored the tables, and each typed table's own
        ' deserialization constructor has bound its columns, so InitVars(false) only rebinds the
        ' cached table field and skips the column rebind.
        If (Me.IsBinarySerialized(info, context) = true) Then
            Me.InitVars(false)
            Dim schemaChangedHandler1 As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
            AddHandler Me.Tables.CollectionChanged, schemaChangedHandler1
            AddHandler Me.Relations.CollectionChanged, schemaChangedHandler1
            Return
        End If
        ' For XML payloads the schema travels as a string under the key XmlSchema and must be
        ' applied before GetSerializationData fills in the rows.
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        ' With IncludeSchema the schema goes into a throwaway plain DataSet, and its DataBases
        ' table is replaced by a typed DataBasesDataTable that copies only table-level settings.
        ' Merge with MissingSchemaAction.Add then brings in the columns and constraints, and
        ' InitVars binds the cached fields to them.
        If (Me.DetermineSchemaSerializationMode(info, context) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("DataBases")) Is Nothing) Then
                MyBase.Tables.Add(New DataBasesDataTable(ds.Tables("DataBases")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            ' The dataset-level properties are copied before Merge so that merged tables take on
            ' the restored locale, case sensitivity and namespace.
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            ' With ExcludeSchema the serialized schema is read straight into this instance rather
            ' than through a temporary DataSet.
            Me.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
        End If
        ' Rows are loaded only after the schema step above, because the data needs the columns to
        ' exist.
        Me.GetSerializationData(info, context)
        ' The handlers are attached last, as in the public constructor, so that only later
        ' removals trigger InitVars.
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    ''' <summary>
    ''' Hidden from the property grid; designer serialization writes its content, and
    ''' ShouldSerializeTables returning False keeps the plain Tables collection out of that output.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property DataBases() As DataBasesDataTable
        Get
            Return Me.tableDataBases
        End Get
    End Property
    
    ''' <summary>
    ''' Overridden with its own field so that Clone and the designer see a value independent of the
    ''' base implementation.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaSerializationMode
        End Get
        Set
            Me._schemaSerializationMode = value
        End Set
    End Property
    
    ''' <summary>
    ''' Shadows the base property only to hide it from designer serialization; it returns the same
    ''' collection, so adding or removing through it still fires SchemaChanged.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    ''' <summary>
    ''' Same as Tables: hidden from the designer, but returning the base relation collection
    ''' unchanged.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    ''' <summary>
    ''' The base class calls this override when it needs the typed schema rebuilt; it repeats the
    ''' constructor's InitClass inside BeginInit/EndInit but attaches no collection handlers.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' The base Clone copies the structure without the rows; InitVars then rebinds the clone's
    ''' cached table and column fields to the objects its own Tables collection holds, and the
    ''' serialization mode, kept in a private field, is copied by hand.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As PbIniSrvDataSet = CType(MyBase.Clone,PbIniSrvDataSet)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    ''' <summary>
    ''' Returning False stops designer and XML serialization from emitting the Tables collection,
    ''' since the typed DataBases property already describes it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Returning False stops the Relations collection from being serialized; this schema declares
    ''' no relations.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Reads XML through IXmlSerializable. With an included schema, Reset first drops the current
    ''' tables, the XML is loaded into a temporary DataSet, and its table is rebuilt as the typed
    ''' class and merged as in the deserialization constructor. Until InitVars runs, tableDataBases
    ''' still points at the discarded table.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXml(reader)
            If (Not (ds.Tables("DataBases")) Is Nothing) Then
                MyBase.Tables.Add(New DataBasesDataTable(ds.Tables("DataBases")))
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
            ' Without an included schema the XML is read into the existing typed tables, and
            ' InitVars then rebinds the cached references and columns.
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Produces this dataset's XML schema by writing it to memory and parsing it back. Rewinding
    ''' the stream to 0 is required; otherwise the reader starts at the end and finds no schema.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    ''' <summary>
    ''' The usual entry point; it rebinds both the cached table and every cached column inside it.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(true)
    End Sub
    
    ''' <summary>
    ''' A False initTable rebinds only the table reference, for callers where the table has already
    ''' bound its own columns.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        ' CType yields Nothing when no table is named DataBases, but throws InvalidCastException
        ' when a table of that name exists and is not a DataBasesDataTable.
        Me.tableDataBases = CType(MyBase.Tables("DataBases"),DataBasesDataTable)
        If (initTable = true) Then
            If (Not (Me.tableDataBases) Is Nothing) Then
                Me.tableDataBases.InitVars
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Defines the dataset's identity and adds its one table. DataSetName and Namespace also feed
    ''' the XML root, and both schema providers read Namespace for their xs:any element and their
    ''' fixed namespace attribute.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub InitClass()
        Me.DataSetName = "PbIniSrvDataSet"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/PbIniSrvDataSet.xsd"
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        ' The table field is assigned before the table is added, so the DataBases property is
        ' usable as soon as construction ends.
        Me.tableDataBases = New DataBasesDataTable
        MyBase.Tables.Add(Me.tableDataBases)
    End Sub
    
    ''' <summary>
    ''' Follows the ShouldSerialize naming pattern for the DataBases property; returning False keeps
    ''' the designer from writing the table's content through that property.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Function ShouldSerializeDataBases() As Boolean
        Return false
    End Function
    
    ''' <summary>
    ''' Reacts only to removals. Removing the DataBases table from Tables makes InitVars set
    ''' tableDataBases to Nothing, so DataBases returns Nothing, while additions leave the cached
    ''' field unchanged.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    ''' <summary>
    ''' Named in the class's XmlSchemaProviderAttribute, so renaming it breaks XML serialization. It
    ''' builds a fresh instance to obtain the full schema, adds that to the set, and returns a type
    ''' whose single sequence accepts any element in the dataset's namespace.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As PbIniSrvDataSet = New PbIniSrvDataSet
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
        xs.Add(ds.GetSchemaSerializable)
        Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
        any1.Namespace = ds.Namespace
        sequence.Items.Add(any1)
        type.Particle = sequence
        Return type
    End Function
    
    ''' <summary>
    ''' Signature shared by the four typed row events the table raises.
    ''' </summary>
    Public Delegate Sub DataBasesRowChangeEventHandler(ByVal sender As Object, ByVal e As DataBasesRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema"),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class DataBasesDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        ''' <summary>
        ''' These column fields are filled by InitClass for a fresh table and by InitVars after
        ''' cloning or deserialization; each typed row property reads and writes through them.
        ''' </summary>
        Private columnid As Global.System.Data.DataColumn
        
        Private columnName As Global.System.Data.DataColumn
        
        Private columnEnabled As Global.System.Data.DataColumn
        
        Private columnReadOnly As Global.System.Data.DataColumn
        
        Private columnSearchIn As Global.System.Data.DataColumn
        
        Private columnType As Global.System.Data.DataColumn
        
        Private columnCnnString As Global.System.Data.DataColumn
        
        Private columnFieldsFieldName As Global.System.Data.DataColumn
        
        Private columnParam As Global.System.Data.DataColumn
        
        Private columnSearchOpen As Global.System.Data.DataColumn
        
        Private columnSearchOpenDial As Global.System.Data.DataColumn
        
        Private columnOmitBrackets As Global.System.Data.DataColumn
        
        Private columnRefConnStr As Global.System.Data.DataColumn
        
        Private columnRefTable As Global.System.Data.DataColumn
        
        Private columnActionType As Global.System.Data.DataColumn
        
        Private columnEnableForClient As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "DataBases"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are set only where the source table differs from
            ' its DataSet, so otherwise this table keeps inheriting them from whatever dataset it
            ' joins.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their culture names, so two distinct CultureInfo objects
            ' with the same name count as equal.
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
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        ''' <summary>
        ''' Each column accessor returns the cached field; it is Nothing when no column of that name
        ''' existed the last time InitVars ran.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property idColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnid
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property EnabledColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEnabled
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ReadOnlyColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnReadOnly
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SearchInColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSearchIn
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property TypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnType
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property CnnStringColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCnnString
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property FieldsFieldNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnFieldsFieldName
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ParamColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnParam
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SearchOpenColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSearchOpen
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property SearchOpenDialColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSearchOpenDial
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property OmitBracketsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnOmitBrackets
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RefConnStrColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRefConnStr
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property RefTableColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnRefTable
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property ActionTypeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnActionType
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property EnableForClientColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEnableForClient
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As DataBasesRow
            Get
                Return CType(Me.Rows(index),DataBasesRow)
            End Get
        End Property
        
        ''' <summary>
        ''' Each typed event is raised by the matching On override below, after the base
        ''' notification has run.
        ''' </summary>
        Public Event DataBasesRowChanging As DataBasesRowChangeEventHandler
        
        Public Event DataBasesRowChanged As DataBasesRowChangeEventHandler
        
        Public Event DataBasesRowDeleting As DataBasesRowChangeEventHandler
        
        Public Event DataBasesRowDeleted As DataBasesRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Sub AddDataBasesRow(ByVal row As DataBasesRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overloads Function AddDataBasesRow(ByVal id As Integer, ByVal Name As String, ByVal Enabled As Boolean, ByVal _ReadOnly As Short, ByVal SearchIn As Boolean, ByVal Type As String, ByVal CnnString As String, ByVal FieldsFieldName As String, ByVal Param As String, ByVal SearchOpen As Boolean, ByVal SearchOpenDial As Boolean, ByVal OmitBrackets As Boolean, ByVal RefConnStr As String, ByVal RefTable As String, ByVal ActionType As String, ByVal EnableForClient As Boolean) As DataBasesRow
            Dim rowDataBasesRow As DataBasesRow = CType(Me.NewRow,DataBasesRow)
            Dim columnValuesArray() As Object = New Object() {id, Name, Enabled, _ReadOnly, SearchIn, Type, CnnString, FieldsFieldName, Param, SearchOpen, SearchOpenDial, OmitBrackets, RefConnStr, RefTable, ActionType, EnableForClient}
            ' The values are set while the row is still detached, and constraints are enforced
            ' when Rows.Add attaches it.
            rowDataBasesRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDataBasesRow)
            Return rowDataBasesRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As DataBasesDataTable = CType(MyBase.Clone,DataBasesDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New DataBasesDataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub InitVars()
            Me.columnid = MyBase.Columns("id")
            Me.columnName = MyBase.Columns("Name")
            Me.columnEnabled = MyBase.Columns("Enabled")
            Me.columnReadOnly = MyBase.Columns("ReadOnly")
            Me.columnSearchIn = MyBase.Columns("SearchIn")
            Me.columnType = MyBase.Columns("Type")
            Me.columnCnnString = MyBase.Columns("CnnString")
            Me.columnFieldsFieldName = MyBase.Columns("FieldsFieldName")
            Me.columnParam = MyBase.Columns("Param")
            Me.columnSearchOpen = MyBase.Columns("SearchOpen")
            Me.columnSearchOpenDial = MyBase.Columns("SearchOpenDial")
            Me.columnOmitBrackets = MyBase.Columns("OmitBrackets")
            Me.columnRefConnStr = MyBase.Columns("RefConnStr")
            Me.columnRefTable = MyBase.Columns("RefTable")
            Me.columnActionType = MyBase.Columns("ActionType")
            Me.columnEnableForClient = MyBase.Columns("EnableForClient")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Private Sub InitClass()
            ' Each column maps to a child element in XML. The Boolean, Integer and Short columns
            ' are value types, but with no default value every cell starts as DBNull.
            Me.columnid = New Global.System.Data.DataColumn("id", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnid)
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnName)
            Me.columnEnabled = New Global.System.Data.DataColumn("Enabled", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEnabled)
            Me.columnReadOnly = New Global.System.Data.DataColumn("ReadOnly", GetType(Short), Nothing, Global.System.Data.MappingType.Element)
            ' ReadOnly is a Visual Basic keyword, so these extended properties record the row
            ' property name _ReadOnly alongside the column's own name ReadOnly.
            Me.columnReadOnly.ExtendedProperties.Add("Generator_ColumnPropNameInRow", "_ReadOnly")
            Me.columnReadOnly.ExtendedProperties.Add("Generator_UserColumnName", "ReadOnly")
            MyBase.Columns.Add(Me.columnReadOnly)
            Me.columnSearchIn = New Global.System.Data.DataColumn("SearchIn", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSearchIn)
            Me.columnType = New Global.System.Data.DataColumn("Type", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnType)
            Me.columnCnnString = New Global.System.Data.DataColumn("CnnString", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCnnString)
            Me.columnFieldsFieldName = New Global.System.Data.DataColumn("FieldsFieldName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFieldsFieldName)
            Me.columnParam = New Global.System.Data.DataColumn("Param", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnParam)
            Me.columnSearchOpen = New Global.System.Data.DataColumn("SearchOpen", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSearchOpen)
            Me.columnSearchOpenDial = New Global.System.Data.DataColumn("SearchOpenDial", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSearchOpenDial)
            Me.columnOmitBrackets = New Global.System.Data.DataColumn("OmitBrackets", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnOmitBrackets)
            Me.columnRefConnStr = New Global.System.Data.DataColumn("RefConnStr", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRefConnStr)
            Me.columnRefTable = New Global.System.Data.DataColumn("RefTable", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRefTable)
            Me.columnActionType = New Global.System.Data.DataColumn("ActionType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnActionType)
            Me.columnEnableForClient = New Global.System.Data.DataColumn("EnableForClient", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEnableForClient)
            ' Enforces distinct id values across rows; the False argument means the constraint
            ' does not also make id the primary key.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnid}, false))
            Me.columnid.Unique = true
            ' Caps the string lengths: for example, assigning a 51-character Name is rejected with
            ' an exception. Columns given no cap here accept strings of any length.
            Me.columnName.MaxLength = 50
            Me.columnType.MaxLength = 50
            Me.columnCnnString.MaxLength = 255
            Me.columnFieldsFieldName.MaxLength = 32
            Me.columnParam.MaxLength = 50
            Me.columnRefConnStr.MaxLength = 255
            Me.columnRefTable.MaxLength = 255
            Me.columnActionType.MaxLength = 255
            ' The empty culture name selects the invariant culture, so comparisons, sorting and
            ' XML output do not depend on the machine's regional settings.
            Me.Locale = New Global.System.Globalization.CultureInfo("")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function NewDataBasesRow() As DataBasesRow
            Return CType(Me.NewRow,DataBasesRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DataBasesRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DataBasesRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.DataBasesRowChangedEvent) Is Nothing) Then
                RaiseEvent DataBasesRowChanged(Me, New DataBasesRowChangeEvent(CType(e.Row,DataBasesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.DataBasesRowChangingEvent) Is Nothing) Then
                RaiseEvent DataBasesRowChanging(Me, New DataBasesRowChangeEvent(CType(e.Row,DataBasesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.DataBasesRowDeletedEvent) Is Nothing) Then
                RaiseEvent DataBasesRowDeleted(Me, New DataBasesRowChangeEvent(CType(e.Row,DataBasesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.DataBasesRowDeletingEvent) Is Nothing) Then
                RaiseEvent DataBasesRowDeleting(Me, New DataBasesRowChangeEvent(CType(e.Row,DataBasesRow), e.Action))
            End If
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub RemoveDataBasesRow(ByVal row As DataBasesRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence
            Dim ds As PbIniSrvDataSet = New PbIniSrvDataSet
            xs.Add(ds.GetSchemaSerializable)
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute
            attribute2.Name = "tableTypeName"
            ' This fixed value must match the class name, so renaming the class requires changing
            ' it as well.
            attribute2.FixedValue = "DataBasesDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class DataBasesRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' The owning table, captured once at construction so that each property can reach the
        ''' cached column objects without a cast on every access.
        ''' </summary>
        Private tableDataBases As DataBasesDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDataBases = CType(Me.Table,DataBasesDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property id() As Integer
            Get
                ' A DBNull cell makes the cast throw InvalidCastException, which is rethrown as
                ' StrongTypingException; callers should check IsidNull before reading.
                Try 
                    Return CType(Me(Me.tableDataBases.idColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'id' in table 'DataBases' is DBNull.", e)
                End Try
            End Get
            Set
                ' The unique constraint on id is checked on assignment once the row is attached,
                ' so a duplicate value throws.
                Me(Me.tableDataBases.idColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Name() As String
            Get
                ' String cells are not turned into Nothing: a DBNull Name fails the cast and
                ' throws, so IsNameNull must be checked first.
                Try 
                    Return CType(Me(Me.tableDataBases.NameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Name' in table 'DataBases' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDataBases.NameColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like every Boolean column here, a DBNull cell makes the getter throw instead of
        ''' returning False.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Enabled() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDataBases.EnabledColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Enabled' in table 'DataBases' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDataBases.EnabledColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property _ReadOnly() As Short
            Get
                Try 
                    Return CType(Me(Me.tableDataBases.ReadOnlyColumn),Short)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ReadOnly' in table 'DataBases' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDataBases.ReadOnlyColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SearchIn() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDataBases.SearchInColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SearchIn' in table 'DataBases' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDataBases.SearchInColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Type() As String
            Get
                Try 
                    Return CType(Me(Me.tableDataBases.TypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Type' in table 'DataBases' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDataBases.TypeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CnnString() As String
            Get
                Try 
                    ' Values longer than 255 characters are rejected on assignment by the column's
                    ' MaxLength.
                    Return CType(Me(Me.tableDataBases.CnnStringColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CnnString' in table 'DataBases' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDataBases.CnnStringColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property FieldsFieldName() As String
            Get
                Try 
                    ' This column has the tightest cap, 32 characters.
                    Return CType(Me(Me.tableDataBases.FieldsFieldNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'FieldsFieldName' in table 'DataBases' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDataBases.FieldsFieldNameColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Param() As String
            Get
                Try 
                    Return CType(Me(Me.tableDataBases.ParamColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Param' in table 'DataBases' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDataBases.ParamColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SearchOpen() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDataBases.SearchOpenColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SearchOpen' in table 'DataBases' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDataBases.SearchOpenColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property SearchOpenDial() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDataBases.SearchOpenDialColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SearchOpenDial' in table 'DataBases' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDataBases.SearchOpenDialColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property OmitBrackets() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDataBases.OmitBracketsColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'OmitBrackets' in table 'DataBases' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDataBases.OmitBracketsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RefConnStr() As String
            Get
                Try 
                    Return CType(Me(Me.tableDataBases.RefConnStrColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RefConnStr' in table 'DataBases' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDataBases.RefConnStrColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property RefTable() As String
            Get
                Try 
                    Return CType(Me(Me.tableDataBases.RefTableColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'RefTable' in table 'DataBases' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDataBases.RefTableColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ActionType() As String
            Get
                Try 
                    Return CType(Me(Me.tableDataBases.ActionTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ActionType' in table 'DataBases' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDataBases.ActionTypeColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Last of the typed properties; all of them follow the same pattern of casting the cell
        ''' and wrapping a DBNull failure.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property EnableForClient() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDataBases.EnableForClientColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'EnableForClient' in table 'DataBases' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDataBases.EnableForClientColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsidNull() As Boolean
            Return Me.IsNull(Me.tableDataBases.idColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetidNull()
            Me(Me.tableDataBases.idColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsNameNull() As Boolean
            Return Me.IsNull(Me.tableDataBases.NameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetNameNull()
            Me(Me.tableDataBases.NameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsEnabledNull() As Boolean
            Return Me.IsNull(Me.tableDataBases.EnabledColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetEnabledNull()
            Me(Me.tableDataBases.EnabledColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function Is_ReadOnlyNull() As Boolean
            Return Me.IsNull(Me.tableDataBases.ReadOnlyColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub Set_ReadOnlyNull()
            Me(Me.tableDataBases.ReadOnlyColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSearchInNull() As Boolean
            Return Me.IsNull(Me.tableDataBases.SearchInColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSearchInNull()
            Me(Me.tableDataBases.SearchInColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsTypeNull() As Boolean
            Return Me.IsNull(Me.tableDataBases.TypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetTypeNull()
            Me(Me.tableDataBases.TypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsCnnStringNull() As Boolean
            Return Me.IsNull(Me.tableDataBases.CnnStringColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetCnnStringNull()
            Me(Me.tableDataBases.CnnStringColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsFieldsFieldNameNull() As Boolean
            Return Me.IsNull(Me.tableDataBases.FieldsFieldNameColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetFieldsFieldNameNull()
            Me(Me.tableDataBases.FieldsFieldNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsParamNull() As Boolean
            Return Me.IsNull(Me.tableDataBases.ParamColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetParamNull()
            Me(Me.tableDataBases.ParamColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSearchOpenNull() As Boolean
            Return Me.IsNull(Me.tableDataBases.SearchOpenColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSearchOpenNull()
            Me(Me.tableDataBases.SearchOpenColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsSearchOpenDialNull() As Boolean
            Return Me.IsNull(Me.tableDataBases.SearchOpenDialColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetSearchOpenDialNull()
            Me(Me.tableDataBases.SearchOpenDialColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsOmitBracketsNull() As Boolean
            Return Me.IsNull(Me.tableDataBases.OmitBracketsColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetOmitBracketsNull()
            Me(Me.tableDataBases.OmitBracketsColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRefConnStrNull() As Boolean
            Return Me.IsNull(Me.tableDataBases.RefConnStrColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRefConnStrNull()
            Me(Me.tableDataBases.RefConnStrColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsRefTableNull() As Boolean
            Return Me.IsNull(Me.tableDataBases.RefTableColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetRefTableNull()
            Me(Me.tableDataBases.RefTableColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsActionTypeNull() As Boolean
            Return Me.IsNull(Me.tableDataBases.ActionTypeColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetActionTypeNull()
            Me(Me.tableDataBases.ActionTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Function IsEnableForClientNull() As Boolean
            Return Me.IsNull(Me.tableDataBases.EnableForClientColumn)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub SetEnableForClientNull()
            Me(Me.tableDataBases.EnableForClientColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "2.0.0.0")>  _
    Public Class DataBasesRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' The row that changed, exposed read-only through Row.
        ''' </summary>
        Private eventRow As DataBasesRow
        
        ''' <summary>
        ''' The action the base event reported, such as Add, Change or Delete, passed through
        ''' unchanged.
        ''' </summary>
        Private eventAction As Global.System.Data.DataRowAction
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Sub New(ByVal row As DataBasesRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public ReadOnly Property Row() As DataBasesRow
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
End Class

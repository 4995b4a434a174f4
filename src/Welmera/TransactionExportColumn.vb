Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data

Namespace Welmera
''' <summary>
''' TransactionExportColumn domain entity. 
''' </summary>
<Serializable()> _
Public Class TransactionExportColumn

    Inherits EntityBase
    
    ''' <summary> The sometimes private member that holds the ColumnName property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _columnName As String = Nothing

    ''' <summary> Gets or sets the ColumnName. </summary>
    ''' <value> The ColumnName. </value>
    Public Overridable Property ColumnName() As String
        Get
            Return Me._columnName
        End Get
        Set(ByVal value As String)
            ' Equals is reached only when both values are non-null, and the comparison is ordinal
            ' and case-sensitive. Assigning an identical string raises nothing.
            If Me._columnName Is Nothing AndAlso value IsNot Nothing OrElse _
                ((value IsNot Nothing) AndAlso (Not Me._columnName.Equals(value))) OrElse _
                value Is Nothing AndAlso Me._columnName IsNot Nothing Then
                Me._columnName = value
                ' Dropping the cache makes the next read of Items rebuild from the current fields.
                Me._items = Nothing
                Me.OnPropertyChanged("ColumnName")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the ExportColumnName property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exportColumnName As String = Nothing

    ''' <summary> Gets or sets the ExportColumnName. </summary>
    ''' <value> The ExportColumnName. </value>
    Public Overridable Property ExportColumnName() As String
        Get
            Return Me._exportColumnName
        End Get
        Set(ByVal value As String)
            If Me._exportColumnName Is Nothing AndAlso value IsNot Nothing OrElse _
                ((value IsNot Nothing) AndAlso (Not Me._exportColumnName.Equals(value))) OrElse _
                value Is Nothing AndAlso Me._exportColumnName IsNot Nothing Then
                Me._exportColumnName = value
                Me._items = Nothing
                Me.OnPropertyChanged("ExportColumnName")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the ExportType property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exportType As String = Nothing

    ''' <summary> Gets or sets the ExportType. </summary>
    ''' <value> The ExportType. </value>
    Public Overridable Property ExportType() As String
        Get
            Return Me._exportType
        End Get
        Set(ByVal value As String)
            If Me._exportType Is Nothing AndAlso value IsNot Nothing OrElse _
                ((value IsNot Nothing) AndAlso (Not Me._exportType.Equals(value))) OrElse _
                value Is Nothing AndAlso Me._exportType IsNot Nothing Then
                Me._exportType = value
                Me._items = Nothing
                Me.OnPropertyChanged("ExportType")
            End If
        End Set
    End Property
    
    ''' <summary> The sometimes private member that holds the AccountType property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accountType As Integer = Nothing

    ''' <summary> Gets or sets the AccountType. </summary>
    ''' <value> The AccountType. </value>
    Public Overridable Property AccountType() As Integer
        Get
            Return Me._accountType
        End Get
        Set(ByVal value As Integer)
            ' A boxed Integer is never Nothing, so only Equals decides whether a change is raised
            ' and the cache is cleared.
            If CObj(Me._accountType) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                ((CObj(value) IsNot Nothing) AndAlso (Not Me._accountType.Equals(value))) OrElse _
                CObj(value) Is Nothing AndAlso CObj(Me._accountType) IsNot Nothing Then
                Me._accountType = value
                Me._items = Nothing
                Me.OnPropertyChanged("AccountType")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Creates a new instance of the TransactionExportColumn class. 
    ''' </summary>
    Public Sub New()
    End Sub
  
    ''' <summary>
    ''' Creates a new instance of the TransactionExportColumn class. 
    ''' </summary>
    ''' <param name="ColumnName">Used to set the ColumnName property.</param>
    ''' <param name="ExportColumnName">Used to set the ExportColumnName property.</param>
    ''' <param name="ExportType">Used to set the ExportType property.</param>
    ''' <param name="AccountType">Used to set the AccountType property.</param>
    Public Sub New(ByVal columnName As String, ByVal exportColumnName As String, ByVal exportType As String _
    , ByVal accountType As Integer)
        ' The fields are assigned directly, so construction raises no PropertyChanged.
        Me._columnName = columnName
        Me._exportColumnName = exportColumnName
        Me._exportType = exportType
        Me._accountType = accountType
    End Sub
    
    ''' <summary>
    ''' Creates a new instance of the TransactionExportColumn class. 
    ''' </summary>
    ''' <param name="row">Used to set all properties.</param>
    Public Sub New(ByVal row As DataRow)
        ' Strings fall back to Nothing and AccountType to Integer.MinValue when the row gives no
        ' value.
        Me._columnName = TryGetValueFromRow(Of String)(row, "ColumnName", Nothing)
        Me._exportColumnName = TryGetValueFromRow(Of String)(row, "ExportColumnName", Nothing)
        Me._exportType = TryGetValueFromRow(Of String)(row, "ExportType", Nothing)
        Me._accountType = TryGetValueFromRow(Of Integer)(row, "AccountType", Integer.MinValue)
    End Sub
    
    ''' <summary>
    ''' Creates a new instance of the TransactionExportColumn class. 
    ''' </summary>
    ''' <param name="reader">The data reader to read.</param>
    Public Sub New(ByVal reader As IDataReader)
        ' This form closes the reader after reading a single row. Use the two-argument form when
        ' more rows are to be read from the same reader.
        Me.New(reader, True)
    End Sub
    
    ''' <summary>
    ''' Creates a new instance of the TransactionExportColumn class. 
    ''' </summary>
    ''' <param name="reader">The data reader to read.</param>
    ''' <param name="closeAfterRead">Closes the reader after reading, defaults to TRUE.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Only the reader's current row is read. The caller must already have called Read and had
        ' it return True.
        Me._columnName = TryGetValueFromReader(Of String)(reader, "ColumnName", Nothing)
        Me._exportColumnName = TryGetValueFromReader(Of String)(reader, "ExportColumnName", Nothing)
        Me._exportType = TryGetValueFromReader(Of String)(reader, "ExportType", Nothing)
        Me._accountType = TryGetValueFromReader(Of Integer)(reader, "AccountType", Integer.MinValue)
        ' Closing here ends the reader for any later rows, which is why
        ' TransactionExportColumnList passes False.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    
    ''' <summary>
    ''' Creates a new instance of the TransactionExportColumn class. 
    ''' </summary>
    ''' <param name="dictionary">Used to set properties.</param>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Strings fall back to String.Empty here, not Nothing as in the row and reader
        ' constructors.
        Me._columnName = TryGetValueFromDictionary(Of String)(dictionary, "ColumnName", String.Empty)
        Me._exportColumnName = TryGetValueFromDictionary(Of String)(dictionary, "ExportColumnName", String.Empty)
        Me._exportType = TryGetValueFromDictionary(Of String)(dictionary, "ExportType", String.Empty)
        Me._accountType = TryGetValueFromDictionary(Of Integer)(dictionary, "AccountType", Integer.MinValue)
    End Sub
    
    ''' <summary> The sometimes private member that holds the Items property. </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary> Provides access to all values. </summary>
    ''' <value> The TransactionExportColumn as a Dictionary(Of String, Object). </value>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built once and reused until a setter clears _items. Editing it
            ' does not change the entity.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
    
                ' Keys match the property and column names, and Add throws if a name repeats.
                Me._items.Add("ColumnName", Me._columnName)
                Me._items.Add("ExportColumnName", Me._exportColumnName)
                Me._items.Add("ExportType", Me._exportType)
                Me._items.Add("AccountType", Me._accountType)

            End If
            Return Me._items
        End Get
    End Property

    ''' <summary> The only private member that holds the Empty property. </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionExportColumn
    
    ''' <summary> Empty - Provides a singleton empty instance with all default values.  </summary>
    Public Shared ReadOnly Property Empty() As TransactionExportColumn
        Get
            ' This one shared instance goes to every caller, so changing a property on it changes
            ' Empty for all.
            If _empty Is Nothing Then
                Dim emptyInstance As New TransactionExportColumn
                With emptyInstance
                    .ColumnName = String.Empty
                    .ExportColumnName = String.Empty
                    .ExportType = String.Empty
                    ' Integer.MinValue marks an absent account type, whereas New() leaves
                    ' AccountType at 0.
                    .AccountType = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    
    ''' <summary>
    ''' PropertyInformation creates a PropertyInfoCollection for
    ''' TransactionExportColumn.
    ''' </summary>
    ''' <returns>PropertyInfoCollection.</returns>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As PropertyInfoCollection = New PropertyInfoCollection
        Dim entityType As Type = GetType(TransactionExportColumn)
        
        ' GetProperty returns Nothing for a name with no matching public property, so these
        ' strings must follow any rename.
        result.Add(entityType.GetProperty("ColumnName"))
        result.Add(entityType.GetProperty("ExportColumnName"))
        result.Add(entityType.GetProperty("ExportType"))
        result.Add(entityType.GetProperty("AccountType"))

        Return result
    End Function

    ''' <summary>
    ''' ReaderPropertyInformation creates a PropertyInfoCollection for
    ''' TransactionExportColumn.
    ''' </summary>
    ''' <returns>PropertyInfoCollection.</returns>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' CreateReader uses this method, so the reader gets the same properties in the same order.
        Return PropertyInformation()
    End Function

End Class

''' <summary>
''' TransactionExportColumnList domain collection.
''' </summary>
<Serializable()> _
Public Class TransactionExportColumnList
    Inherits List(Of TransactionExportColumn)

    ''' <summary>
    ''' Creates a new instance of TransactionExportColumnList.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates a new instance of TransactionExportColumnList.
    ''' </summary>
    ''' <param name="collection">A collection to pull from.</param>
    Public Sub New(ByVal collection As IEnumerable(Of TransactionExportColumn))
        ' Only the references are copied; the entities are shared with the source.
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Creates a new instance of TransactionExportColumnList.
    ''' </summary>
    ''' <param name="reader">A reader to pull from.</param>
    Public Sub New(ByVal reader As IDataReader)
        ' The reader is closed once all rows have been read.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Creates a new instance of TransactionExportColumnList.
    ''' </summary>
    ''' <param name="reader">A reader to pull from.</param>
    ''' <param name="closeAfterRead">Closes the reader after reading, defaults to TRUE.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each row is built with closeAfterRead set to False, because closing inside the loop
        ' would end it after the first row. A reader with no rows gives an empty list.
        Try
            While reader.Read()
                Me.Add(New TransactionExportColumn(reader, False))
            End While
        Finally
            ' Close is skipped when the reader is already closed. With closeAfterRead False the reader
            ' is left open, and closing it is up to the caller.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
    
    ''' <summary>
    ''' Creates a new instance of the TransactionExportColumnList class. 
    ''' </summary>
    ''' <param name="table">Used to set all properties.</param>
    Public Sub New(ByVal table As DataTable)
        MyBase.New()
        ' One entity is created per row, in row order, and an empty table gives an empty list.
        For Each row as DataRow In table.Rows
            Me.Add(New TransactionExportColumn(row))
        Next
    End Sub

    ''' <summary>
    ''' ToBaseList creates a new List(Of EntityBase) containing the same
    ''' objects as this list.
    ''' </summary>
    ''' <returns>A List(Of EntityBase).</returns>
    Public Function ToBaseList() As List(Of EntityBase)
        ' The new list shares the entity references but not membership with this list.
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Create a new data reader for this business objects list.
    ''' </summary>
    ''' <returns>MxBusinessObjectDataReader</returns>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionExportColumn)
        Return New MxBusinessObjectDataReader(Of TransactionExportColumn)(Me, TransactionExportColumn.ReaderPropertyInformation())
    End Function
End Class
End Namespace

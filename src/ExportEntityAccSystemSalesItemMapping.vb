' Stores one record that links a sales item category and code to account names and numbers for an
' export entity and accounting system, with a list of modifier mappings attached, plus a list type
' for many such records. An entity is filled from an IDataReader row, an IDictionary, another
' entity or explicit values. Every property setter clears a cached name-to-value dictionary, and
' Items rebuilds it from the fields on its next read. PropertyInformation supplies the reflected
' properties that the list's CreateReader uses to expose the rows again as a data reader.
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

#Region "ExportEntityAccSystemSalesItemMapping"

''' <summary>
''' Every setter follows one pattern: it acts only when the new value differs, stores it, drops the
''' cached Items dictionary and calls OnPropertyChanged with the property's name. Constructors other
''' than the copy constructor write fields directly and raise no notification.
''' </summary>
<Serializable()>
Public Class ExportEntityAccSystemSalesItemMapping
    Inherits EntityBase

#Region "Base Properties"

#Region "ExportEntityID"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _exportEntityID As Long
    Public Overridable Property ExportEntityID As Long
        Get
            Return _exportEntityID
        End Get
        Set(ByVal value As Long)
            ' Long.MinValue is the fallback the reader and dictionary constructors pass for this
            ' field, and the value Empty holds.
            If Not _exportEntityID = value Then
                _exportEntityID = value

                ' Clearing _items makes Items rebuild on its next read, so the dictionary never
                ' shows an older value than this field.
                _items = Nothing
                OnPropertyChanged("ExportEntityID")
            End If
        End Set
    End Property
#End Region


#Region "AccSystemID"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _accSystemID As Long
    Public Overridable Property AccSystemID As Long
        Get
            Return _accSystemID
        End Get
        Set(ByVal value As Long)
            If Not _accSystemID = value Then
                _accSystemID = value

                _items = Nothing
                OnPropertyChanged("AccSystemID")
            End If
        End Set
    End Property
#End Region


#Region "SalesItemMappingID"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _salesItemMappingID As Short
    Public Overridable Property SalesItemMappingID As Short
        Get
            Return _salesItemMappingID
        End Get
        Set(ByVal value As Short)
            ' Unlike the other IDs this is a Short, so its fallback is Int16.MinValue (-32768) and
            ' only values from -32768 to 32767 fit.
            If Not _salesItemMappingID = value Then
                _salesItemMappingID = value

                _items = Nothing
                OnPropertyChanged("SalesItemMappingID")
            End If
        End Set
    End Property
#End Region


#Region "SalesItemCategoryID"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _salesItemCategoryID As Long
    Public Overridable Property SalesItemCategoryID As Long
        Get
            Return _salesItemCategoryID
        End Get
        Set(ByVal value As Long)
            If Not _salesItemCategoryID = value Then
                _salesItemCategoryID = value

                _items = Nothing
                OnPropertyChanged("SalesItemCategoryID")
            End If
        End Set
    End Property
#End Region


#Region "SalesItemCategoryDesc"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _salesItemCategoryDesc As String
    Public Overridable Property SalesItemCategoryDesc As String
        Get
            Return _salesItemCategoryDesc
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals treats two Nothing values as equal but Nothing and
            ' String.Empty as different. Changing Nothing to an empty string therefore still
            ' clears the cache and raises a notification, as happens when Empty is built.
            If Not String.Equals(_salesItemCategoryDesc, value) Then
                _salesItemCategoryDesc = value

                _items = Nothing
                OnPropertyChanged("SalesItemCategoryDesc")
            End If
        End Set
    End Property
#End Region


#Region "SalesItemCode"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _salesItemCode As String
    Public Overridable Property SalesItemCode As String
        Get
            Return _salesItemCode
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_salesItemCode, value) Then
                _salesItemCode = value

                _items = Nothing
                OnPropertyChanged("SalesItemCode")
            End If
        End Set
    End Property
#End Region


#Region "AccountName"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _accountName As String
    Public Overridable Property AccountName As String
        Get
            Return _accountName
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_accountName, value) Then
                _accountName = value

                _items = Nothing
                OnPropertyChanged("AccountName")
            End If
        End Set
    End Property
#End Region


#Region "AccountNumber"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _accountNumber As String
    Public Overridable Property AccountNumber As String
        Get
            Return _accountNumber
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_accountNumber, value) Then
                _accountNumber = value

                _items = Nothing
                OnPropertyChanged("AccountNumber")
            End If
        End Set
    End Property
#End Region


#Region "AccountNameAdditional"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _accountNameAdditional As String
    Public Overridable Property AccountNameAdditional As String
        Get
            Return _accountNameAdditional
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_accountNameAdditional, value) Then
                _accountNameAdditional = value

                _items = Nothing
                OnPropertyChanged("AccountNameAdditional")
            End If
        End Set
    End Property
#End Region


#Region "AccountNumberAdditional"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _accountNumberAdditional As String
    Public Overridable Property AccountNumberAdditional As String
        Get
            Return _accountNumberAdditional
        End Get
        Set(ByVal value As String)
            If Not String.Equals(_accountNumberAdditional, value) Then
                _accountNumberAdditional = value

                _items = Nothing
                OnPropertyChanged("AccountNumberAdditional")
            End If
        End Set
    End Property
#End Region


#Region "ExportEntityAccSystemSalesItemModifierMappings"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _exportEntityAccSystemSalesItemModifierMappings As List(Of ExportEntityAccSystemSalesItemModifierMapping)
    Public Overridable Property ExportEntityAccSystemSalesItemModifierMappings As List(Of ExportEntityAccSystemSalesItemModifierMapping)
        Get
            Return _exportEntityAccSystemSalesItemModifierMappings
        End Get
        Set(ByVal value As List(Of ExportEntityAccSystemSalesItemModifierMapping))
            ' Object.Equals on a List compares references, so assigning the same instance does
            ' nothing. Adding or removing items inside the current list neither clears _items nor
            ' notifies, but Items holds this same list reference, so it still shows the new
            ' contents.
            If Not Object.Equals(_exportEntityAccSystemSalesItemModifierMappings, value) Then
                _exportEntityAccSystemSalesItemModifierMappings = value

                _items = Nothing
                OnPropertyChanged("ExportEntityAccSystemSalesItemModifierMappings")
            End If
        End Set
    End Property
#End Region


#End Region
#Region "Constructors"
    ''' <summary>
    ''' Leaves IDs at 0 and strings and the list at Nothing, which are not the MinValue and
    ''' String.Empty values that Empty holds.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Writes fields directly, so no notification is raised, and the list argument is kept by
    ''' reference rather than copied.
    ''' </summary>
    Public Sub New(ByVal exportEntityID As Long, ByVal accSystemID As Long, ByVal salesItemMappingID As Short, ByVal salesItemCategoryID As Long, ByVal salesItemCategoryDesc As String, ByVal salesItemCode As String, ByVal accountName As String, ByVal accountNumber As String, ByVal accountNameAdditional As String, ByVal accountNumberAdditional As String, ByVal exportEntityAccSystemSalesItemModifierMappings As List(Of ExportEntityAccSystemSalesItemModifierMapping))
        _exportEntityID = exportEntityID
        _accSystemID = accSystemID
        _salesItemMappingID = salesItemMappingID
        _salesItemCategoryID = salesItemCategoryID
        _salesItemCategoryDesc = salesItemCategoryDesc
        _salesItemCode = salesItemCode
        _accountName = accountName
        _accountNumber = accountNumber
        _accountNameAdditional = accountNameAdditional
        _accountNumberAdditional = accountNumberAdditional
        _exportEntityAccSystemSalesItemModifierMappings = exportEntityAccSystemSalesItemModifierMappings
    End Sub
    ''' <summary>
    ''' Closes the reader after this single row; the list constructor uses the two-argument form
    ''' with False so its loop can keep reading.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Reads whatever row the reader is on without calling Read, so the caller must position it
    ''' first. Numeric columns fall back to Long.MinValue or Int16.MinValue, and string columns to
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _exportEntityID = DataHelper.TryGetValueFromReader(reader, "ExportEntityID", Long.MinValue)
        _accSystemID = DataHelper.TryGetValueFromReader(reader, "AccSystemID", Long.MinValue)
        _salesItemMappingID = DataHelper.TryGetValueFromReader(reader, "SalesItemMappingID", Int16.MinValue)
        _salesItemCategoryID = DataHelper.TryGetValueFromReader(reader, "SalesItemCategoryID", Long.MinValue)
        _salesItemCategoryDesc = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesItemCategoryDesc", Nothing)
        _salesItemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesItemCode", Nothing)
        _accountName = DataHelper.TryGetValueFromReader(Of String)(reader, "AccountName", Nothing)
        _accountNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "AccountNumber", Nothing)
        _accountNameAdditional = DataHelper.TryGetValueFromReader(Of String)(reader, "AccountNameAdditional", Nothing)
        _accountNumberAdditional = DataHelper.TryGetValueFromReader(Of String)(reader, "AccountNumberAdditional", Nothing)
        _exportEntityAccSystemSalesItemModifierMappings = DataHelper.TryGetValueFromReader(reader, "ExportEntityAccSystemSalesItemModifierMappings", DirectCast(Nothing, List(Of ExportEntityAccSystemSalesItemModifierMapping)))
        If closeAfterRead Then reader.Close()
    End Sub
    ''' <summary>
    ''' String keys fall back to String.Empty here, so the same missing value becomes an empty
    ''' string from a dictionary but Nothing from a reader.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _exportEntityID = DataHelper.TryGetValueFromDictionary(dictionary, "ExportEntityID", Long.MinValue)
        _accSystemID = DataHelper.TryGetValueFromDictionary(dictionary, "AccSystemID", Long.MinValue)
        _salesItemMappingID = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemMappingID", Int16.MinValue)
        _salesItemCategoryID = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemCategoryID", Long.MinValue)
        _salesItemCategoryDesc = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemCategoryDesc", String.Empty)
        _salesItemCode = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemCode", String.Empty)
        _accountName = DataHelper.TryGetValueFromDictionary(dictionary, "AccountName", String.Empty)
        _accountNumber = DataHelper.TryGetValueFromDictionary(dictionary, "AccountNumber", String.Empty)
        _accountNameAdditional = DataHelper.TryGetValueFromDictionary(dictionary, "AccountNameAdditional", String.Empty)
        _accountNumberAdditional = DataHelper.TryGetValueFromDictionary(dictionary, "AccountNumberAdditional", String.Empty)
        _exportEntityAccSystemSalesItemModifierMappings = DataHelper.TryGetValueFromDictionary(dictionary, "ExportEntityAccSystemSalesItemModifierMappings", DirectCast(Nothing, List(Of ExportEntityAccSystemSalesItemModifierMapping)))
    End Sub
    ''' <summary>
    ''' Assigns through the setters, so only values that differ from the new instance's defaults
    ''' raise OnPropertyChanged. For example, AccountName "Sales" notifies, but SalesItemMappingID 0
    ''' equals the default and does not. The modifier mapping list is shared with source, not
    ''' cloned, and a Nothing source throws NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal source As ExportEntityAccSystemSalesItemMapping)
        Me.ExportEntityID = source.ExportEntityID
        Me.AccSystemID = source.AccSystemID
        Me.SalesItemMappingID = source.SalesItemMappingID
        Me.SalesItemCategoryID = source.SalesItemCategoryID
        Me.SalesItemCategoryDesc = source.SalesItemCategoryDesc
        Me.SalesItemCode = source.SalesItemCode
        Me.AccountName = source.AccountName
        Me.AccountNumber = source.AccountNumber
        Me.AccountNameAdditional = source.AccountNameAdditional
        Me.AccountNumberAdditional = source.AccountNumberAdditional
        Me.ExportEntityAccSystemSalesItemModifierMappings = source.ExportEntityAccSystemSalesItemModifierMappings
    End Sub
#End Region
#Region "EntityBase"
    ''' <summary>
    ''' Cache behind Items, where Nothing means it must be rebuilt; every setter resets it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The first read after construction or after any change fills the dictionary from the
            ' fields, and later reads return that same instance until a setter clears it.
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)
                ' Keys match the property names used by the reader and dictionary constructors and
                ' by PropertyInformation, so renaming a property means changing every one of these
                ' strings.
                _items.Add("ExportEntityID", _exportEntityID)
                _items.Add("AccSystemID", _accSystemID)
                _items.Add("SalesItemMappingID", _salesItemMappingID)
                _items.Add("SalesItemCategoryID", _salesItemCategoryID)
                _items.Add("SalesItemCategoryDesc", _salesItemCategoryDesc)
                _items.Add("SalesItemCode", _salesItemCode)
                _items.Add("AccountName", _accountName)
                _items.Add("AccountNumber", _accountNumber)
                _items.Add("AccountNameAdditional", _accountNameAdditional)
                _items.Add("AccountNumberAdditional", _accountNumberAdditional)
                _items.Add("ExportEntityAccSystemSalesItemModifierMappings", _exportEntityAccSystemSalesItemModifierMappings)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region "Empty"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As ExportEntityAccSystemSalesItemMapping
    ''' <summary>
    ''' Built on first access and then returned to every caller as one shared instance, so a
    ''' property changed on it is seen by all later callers.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ExportEntityAccSystemSalesItemMapping
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ExportEntityAccSystemSalesItemMapping()
                With emptyInstance
                    ' These go through the setters and are compared with the defaults from New():
                    ' IDs change from 0 and strings from Nothing, while assigning Nothing to the
                    ' list matches and is skipped.
                    .ExportEntityID = Long.MinValue
                    .AccSystemID = Long.MinValue
                    .SalesItemMappingID = Int16.MinValue
                    .SalesItemCategoryID = Long.MinValue
                    .SalesItemCategoryDesc = String.Empty
                    .SalesItemCode = String.Empty
                    .AccountName = String.Empty
                    .AccountNumber = String.Empty
                    .AccountNameAdditional = String.Empty
                    .AccountNumberAdditional = String.Empty
                    .ExportEntityAccSystemSalesItemModifierMappings = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region "Property Information"

    ''' <summary>
    ''' Builds a new collection on each call by looking up each property by name, in the same order
    ''' as the Items keys. GetProperty returns Nothing for a name that matches no public property,
    ''' so these strings must follow the property names.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim infoCollection As New PropertyInfoCollection()
        Dim entityBaseType As Type = GetType(ExportEntityAccSystemSalesItemMapping)

        infoCollection.Add(entityBaseType.GetProperty("ExportEntityID"))
        infoCollection.Add(entityBaseType.GetProperty("AccSystemID"))
        infoCollection.Add(entityBaseType.GetProperty("SalesItemMappingID"))
        infoCollection.Add(entityBaseType.GetProperty("SalesItemCategoryID"))
        infoCollection.Add(entityBaseType.GetProperty("SalesItemCategoryDesc"))
        infoCollection.Add(entityBaseType.GetProperty("SalesItemCode"))
        infoCollection.Add(entityBaseType.GetProperty("AccountName"))
        infoCollection.Add(entityBaseType.GetProperty("AccountNumber"))
        infoCollection.Add(entityBaseType.GetProperty("AccountNameAdditional"))
        infoCollection.Add(entityBaseType.GetProperty("AccountNumberAdditional"))
        infoCollection.Add(entityBaseType.GetProperty("ExportEntityAccSystemSalesItemModifierMappings"))

        Return infoCollection
    End Function

    ''' <summary>
    ''' Returns the same set as PropertyInformation, and CreateReader on the list class passes it to
    ''' the reader it builds.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
#End Region

#Region "ExportEntityAccSystemSalesItemMappingList"

''' <summary>
''' Typed list of mappings that can be filled from a multi-row reader, copied item by item, viewed
''' as EntityBase, or read back through a data reader.
''' </summary>
<Serializable()>
Public Class ExportEntityAccSystemSalesItemMappingList
    Inherits List(Of ExportEntityAccSystemSalesItemMapping)
#Region "Constructors"
    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of ExportEntityAccSystemSalesItemMapping))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each Read moves to the next row, and one entity is built from it with closeAfterRead False
    ''' so the reader stays open; an empty result gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                Add(New ExportEntityAccSystemSalesItemMapping(reader, False))
            End While
        Finally
            ' Finally runs even if building an entity throws. The IsClosed check avoids closing
            ' twice, and closeAfterRead False leaves the reader open for the caller.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Copies the entity references into a new List(Of EntityBase); the entities are shared, but
    ''' adding to or removing from one list leaves the other unchanged.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray())
    End Function
#End Region

    ''' <summary>
    ''' Passes this list itself together with the property set from ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ExportEntityAccSystemSalesItemMapping)
        Return New MxBusinessObjectDataReader(Of ExportEntityAccSystemSalesItemMapping)(Me,
            ExportEntityAccSystemSalesItemMapping.ReaderPropertyInformation())
    End Function

    ''' <summary>
    ''' Clones each item through the copy constructor, so the new entities can change without
    ''' touching the originals, but each clone still shares its modifier mapping list with its
    ''' source.
    ''' </summary>
    Public Function Copy() As ExportEntityAccSystemSalesItemMappingList
        Dim result As New ExportEntityAccSystemSalesItemMappingList()
        For Each item As ExportEntityAccSystemSalesItemMapping In Me
            result.Add(New ExportEntityAccSystemSalesItemMapping(item))
        Next
        Return result
    End Function
End Class
#End Region

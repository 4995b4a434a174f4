' Holds one mapping row that ties an export entity and an accounting system ID to a discount type,
' with the discount type name and a main and an additional account name and number; a list type
' holds many such rows. Rows come from a data reader, a dictionary, explicit values or a copy.
' Setters clear the cached Items dictionary and call OnPropertyChanged only when the value really
' changes. PropertyInformation lists the same eight properties in the same order as Items, and the
' list's CreateReader passes that set to MxBusinessObjectDataReader.
Imports RENVATEC.Utilities

<Serializable()> _
Public Class ExportEntityAccSystemDiscountTypeMapping
    Inherits Brinofen.Common.Domain.EntityBase
#Region " Private Class Members "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ExportEntityAccSystemDiscountTypeMapping
    ''' <summary>
    ''' Cache behind Items; any setter that changes a value sets it back to Nothing.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region


#Region " Constructors "
    Public Sub New()
        Mybase.New()
    End Sub
    ''' <summary>
    ''' Assigns the backing fields directly, so no OnPropertyChanged call is made and _items stays
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal exportEntityID As Long, ByVal accSystemID As Long, ByVal discountTypeID As Long, ByVal discountTypeName As String, ByVal accountName As String, ByVal accountNumber As String, ByVal accountNameAdditional As String, ByVal accountNumberAdditional As String)
        _ExportEntityID = exportEntityID
        _AccSystemID = accSystemID
        _DiscountTypeID = discountTypeID
        _DiscountTypeName = discountTypeName
        _AccountName = accountName
        _AccountNumber = accountNumber
        _AccountNameAdditional = accountNameAdditional
        _AccountNumberAdditional = accountNumberAdditional
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        ' Closes the reader after reading the current row.
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Reads only the current row, so the caller must already have called Read. Fields the helper
    ''' cannot fill fall back to Long.MinValue for IDs and Nothing for strings. Fields are set
    ''' directly, so no change notification is raised.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        _ExportEntityID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "ExportEntityID", Long.MinValue)
        _AccSystemID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "AccSystemID", Long.MinValue)
        _DiscountTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Long)(reader, "DiscountTypeID", Long.MinValue)
        _DiscountTypeName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "DiscountTypeName", Nothing)
        _AccountName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "AccountName", Nothing)
        _AccountNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "AccountNumber", Nothing)
        _AccountNameAdditional = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "AccountNameAdditional", Nothing)
        _AccountNumberAdditional = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "AccountNumberAdditional", Nothing)
        If (closeAfterRead) Then reader.Close()
    End Sub
    ''' <summary>
    ''' Unlike the reader constructor, absent string entries fall back to String.Empty rather than
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _ExportEntityID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ExportEntityID", Long.MinValue)
        _AccSystemID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "AccSystemID", Long.MinValue)
        _DiscountTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "DiscountTypeID", Long.MinValue)
        _DiscountTypeName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DiscountTypeName", String.Empty)
        _AccountName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AccountName", String.Empty)
        _AccountNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AccountNumber", String.Empty)
        _AccountNameAdditional = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AccountNameAdditional", String.Empty)
        _AccountNumberAdditional = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AccountNumberAdditional", String.Empty)
    End Sub
    ''' <summary>
    ''' Copies through the setters, so OnPropertyChanged fires only for values that differ from a
    ''' fresh instance's defaults. For example, a source ExportEntityID of 0 matches the new field's
    ''' 0 and raises nothing, while 42 raises one call.
    ''' </summary>
    Public Sub New(ByVal source As ExportEntityAccSystemDiscountTypeMapping)
        Me.ExportEntityID = source.ExportEntityID
        Me.AccSystemID = source.AccSystemID
        Me.DiscountTypeID = source.DiscountTypeID
        Me.DiscountTypeName = source.DiscountTypeName
        Me.AccountName = source.AccountName
        Me.AccountNumber = source.AccountNumber
        Me.AccountNameAdditional = source.AccountNameAdditional
        Me.AccountNumberAdditional = source.AccountNumberAdditional
    End Sub
#End Region

#Region " Public Properties "
    Public Overridable Property ExportEntityID() As Long
        Get
            Return _ExportEntityID
        End Get
        Set(ByVal value As Long)
            ' A boxed Long is never Nothing, so the first and third clauses are always False and
            ' only Equals decides. For example, going from 5 to 5 does nothing, while 5 to 6
            ' stores the value, clears _items and calls OnPropertyChanged.
            If (CObj(_ExportEntityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _ExportEntityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_ExportEntityID) IsNot Nothing)) Then
                _ExportEntityID = value
                _items = Nothing
                OnPropertyChanged("ExportEntityID")
            End If
        End Set
    End Property
    ''' <summary>
    ''' VB names are case-insensitive, so this is the same field that the property and constructors
    ''' call _ExportEntityID; the same holds for each field below.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exportEntityID As Long

    Public Overridable Property AccSystemID() As Long
        Get
            Return _AccSystemID
        End Get
        Set(ByVal value As Long)
            ' Same change test as ExportEntityID: only a different value is stored and announced.
            If (CObj(_AccSystemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _AccSystemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_AccSystemID) IsNot Nothing)) Then
                _AccSystemID = value
                _items = Nothing
                OnPropertyChanged("AccSystemID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accSystemID As Long

    Public Overridable Property DiscountTypeID() As Long
        Get
            Return _DiscountTypeID
        End Get
        Set(ByVal value As Long)
            ' Same change test as ExportEntityID: only a different value is stored and announced.
            If (CObj(_DiscountTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _DiscountTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_DiscountTypeID) IsNot Nothing)) Then
                _DiscountTypeID = value
                _items = Nothing
                OnPropertyChanged("DiscountTypeID")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _discountTypeID As Long

    Public Overridable Property DiscountTypeName() As String
        Get
            Return _DiscountTypeName
        End Get
        Set(ByVal value As String)
            ' The test is null-aware: Nothing to "A" and "A" to Nothing both count as changes,
            ' while Nothing to Nothing does not. OrElse stops before Equals could be called on a
            ' Nothing field. String.Equals is ordinal and case-sensitive, so "a" to "A" counts as
            ' a change.
            If (_DiscountTypeName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _DiscountTypeName.Equals(value)) OrElse (value Is Nothing AndAlso _DiscountTypeName IsNot Nothing)) Then
                _DiscountTypeName = value
                _items = Nothing
                OnPropertyChanged("DiscountTypeName")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _discountTypeName As String

    Public Overridable Property AccountName() As String
        Get
            Return _AccountName
        End Get
        Set(ByVal value As String)
            ' Same null-aware change test as DiscountTypeName.
            If (_AccountName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _AccountName.Equals(value)) OrElse (value Is Nothing AndAlso _AccountName IsNot Nothing)) Then
                _AccountName = value
                _items = Nothing
                OnPropertyChanged("AccountName")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accountName As String

    Public Overridable Property AccountNumber() As String
        Get
            Return _AccountNumber
        End Get
        Set(ByVal value As String)
            ' Same null-aware change test as DiscountTypeName.
            If (_AccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _AccountNumber.Equals(value)) OrElse (value Is Nothing AndAlso _AccountNumber IsNot Nothing)) Then
                _AccountNumber = value
                _items = Nothing
                OnPropertyChanged("AccountNumber")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accountNumber As String

    Public Overridable Property AccountNameAdditional() As String
        Get
            Return _AccountNameAdditional
        End Get
        Set(ByVal value As String)
            ' Same null-aware change test as DiscountTypeName.
            If (_AccountNameAdditional Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _AccountNameAdditional.Equals(value)) OrElse (value Is Nothing AndAlso _AccountNameAdditional IsNot Nothing)) Then
                _AccountNameAdditional = value
                _items = Nothing
                OnPropertyChanged("AccountNameAdditional")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accountNameAdditional As String

    Public Overridable Property AccountNumberAdditional() As String
        Get
            Return _AccountNumberAdditional
        End Get
        Set(ByVal value As String)
            ' Same null-aware change test as DiscountTypeName.
            If (_AccountNumberAdditional Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _AccountNumberAdditional.Equals(value)) OrElse (value Is Nothing AndAlso _AccountNumberAdditional IsNot Nothing)) Then
                _AccountNumberAdditional = value
                _items = Nothing
                OnPropertyChanged("AccountNumberAdditional")
            End If
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accountNumberAdditional As String

#End Region

#Region " Public Methods "
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built on demand from the fields and reused until a changing setter clears it; the
            ' keys match the property names and follow the order used by PropertyInformation.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ExportEntityID", Me._ExportEntityID)
                _items.Add("AccSystemID", Me._AccSystemID)
                _items.Add("DiscountTypeID", Me._DiscountTypeID)
                _items.Add("DiscountTypeName", Me._DiscountTypeName)
                _items.Add("AccountName", Me._AccountName)
                _items.Add("AccountNumber", Me._AccountNumber)
                _items.Add("AccountNameAdditional", Me._AccountNameAdditional)
                _items.Add("AccountNumberAdditional", Me._AccountNumberAdditional)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region " Shared Public Methods "
    ''' <summary>
    ''' The instance is filled through the setters, so building it calls OnPropertyChanged once per
    ''' property: each ID moves from 0 to Long.MinValue and each string from Nothing to
    ''' String.Empty. The one instance is reused afterward, so any change made to it is seen by
    ''' every caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ExportEntityAccSystemDiscountTypeMapping
        Get
            If (_empty Is Nothing) Then
                Dim emptyInstance As New ExportEntityAccSystemDiscountTypeMapping
                With emptyInstance
                    .ExportEntityID = Long.MinValue
                    .AccSystemID = Long.MinValue
                    .DiscountTypeID = Long.MinValue
                    .DiscountTypeName = String.Empty
                    .AccountName = String.Empty
                    .AccountNumber = String.Empty
                    .AccountNameAdditional = String.Empty
                    .AccountNumberAdditional = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region " Shared Methods "
    ''' <summary>
    ''' Builds a new collection on every call by looking properties up by name. GetProperty returns
    ''' Nothing for a name that no longer matches a public property, so these strings must follow
    ''' any rename.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim propertyInfo As New PropertyInfoCollection
        Dim myType As Type = GetType(ExportEntityAccSystemDiscountTypeMapping)

        propertyInfo.Add(myType.GetProperty("ExportEntityID"))
        propertyInfo.Add(myType.GetProperty("AccSystemID"))
        propertyInfo.Add(myType.GetProperty("DiscountTypeID"))
        propertyInfo.Add(myType.GetProperty("DiscountTypeName"))
        propertyInfo.Add(myType.GetProperty("AccountName"))
        propertyInfo.Add(myType.GetProperty("AccountNumber"))
        propertyInfo.Add(myType.GetProperty("AccountNameAdditional"))
        propertyInfo.Add(myType.GetProperty("AccountNumberAdditional"))

        Return propertyInfo

    End Function
    ''' <summary>
    ''' Returns the same eight properties as PropertyInformation, as a new collection each time.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region


End Class

<Serializable()> _
Public Class ExportEntityAccSystemDiscountTypeMappingList
    Inherits List(Of ExportEntityAccSystemDiscountTypeMapping)

#Region " Constructors "
    Public Sub New()
        Mybase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of ExportEntityAccSystemDiscountTypeMapping))
        MyBase.New(collection)
    End Sub
    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader once all rows are read.
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Each item is read with closeAfterRead False, so the reader stays open across rows. The
    ''' Finally block closes it once, even after an exception, but only when closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                Me.Add(New ExportEntityAccSystemDiscountTypeMapping(reader, False))
            End While
        Finally
            If Not (reader.IsClosed) Then
                If (closeAfterRead = True) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Only the list is new; it holds the same item references as this one.
    ''' </summary>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray())
    End Function

    ''' <summary>
    ''' Passes this list and the eight properties from ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ExportEntityAccSystemDiscountTypeMapping)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ExportEntityAccSystemDiscountTypeMapping)(Me, ExportEntityAccSystemDiscountTypeMapping.ReaderPropertyInformation())
    End Function
    ''' <summary>
    ''' Each item goes through the copy constructor, so the returned list holds new objects that can
    ''' be changed without affecting this list's items.
    ''' </summary>
    Public Function Copy() As ExportEntityAccSystemDiscountTypeMappingList
        Dim list As New ExportEntityAccSystemDiscountTypeMappingList
        For Each item As ExportEntityAccSystemDiscountTypeMapping In Me
            list.Add(New ExportEntityAccSystemDiscountTypeMapping(item))
        Next
        Return list
    End Function
#End Region

End Class

' Defines two entity types, each with a list type: SalesItemCosts holds an item code, a
' description and food and paper costs, and XSLTWebService holds a nullable ID plus seven string
' fields. An entity is filled in one of two ways. Its constructors write the fields straight from
' arguments, a data row, a data reader or a dictionary, or its property setters change them later
' and raise OnPropertyChanged only when the value really differs. Every setter also clears the
' cached Items dictionary, so the next read of Items rebuilds it from the current fields. The list
' types build one entity per reader row (or table row), sharing one open reader across rows, and
' can turn back into an EntityBase list or into a reader driven by the PropertyInformation order.
Imports System.ComponentModel
Imports System.Xml.Serialization

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.XsltExports.BusinessObjects

''' <summary>
''' A descriptor of an item and its associated cost
''' </summary>
<Serializable()> _
Public Class SalesItemCosts
    Inherits EntityBase

#Region " Class Member Declarations "

    ''' <summary>
    ''' The constructors write these fields directly, so filling an entity never runs the change
    ''' checks or raises OnPropertyChanged.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _foodCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _paperCost As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SalesItemCosts
    ''' <summary>
    ''' Lazy cache behind Items. Nothing means it must be rebuilt, and every setter resets it to
    ''' Nothing, so Items never returns values older than the fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Public Properties "

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' Covers three cases: Nothing to a value, a value to a different value, and a value to
            ' Nothing. Nothing to Nothing and equal strings fall through with no event.
            ' String.Equals is ordinal and case-sensitive, so "abc" to "ABC" counts as a change.
            If _itemCode Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _itemCode.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not _itemCode Is Nothing) Then
                _itemCode = value
                ' Dropping the cache here keeps Items in step with the new value.
                Me._items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' Same three-case change test as ItemCode.
            If _description Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _description.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not _description Is Nothing) Then
                _description = value
                Me._items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property FoodCost() As Decimal
        Get
            Return _foodCost
        End Get
        Set(ByVal value As Decimal)
            ' Boxing a Decimal never gives Nothing, so the first and last clauses are always False
            ' and the middle Equals decides alone. For example, 2.50 to 2.5 is equal by
            ' Decimal.Equals and raises no event, while 0 to 2.5 does.
            If CObj(_foodCost) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _foodCost.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_foodCost) Is Nothing) Then
                _foodCost = value
                Me._items = Nothing
                OnPropertyChanged("FoodCost")
            End If
        End Set
    End Property

    Public Overridable Property PaperCost() As Decimal
        Get
            Return _paperCost
        End Get
        Set(ByVal value As Decimal)
            ' As with FoodCost, only the Equals clause can be True.
            If CObj(_paperCost) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                (Not CObj(value) Is Nothing AndAlso Not _paperCost.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(_paperCost) Is Nothing) Then
                _paperCost = value
                Me._items = Nothing
                OnPropertyChanged("PaperCost")
            End If
        End Set
    End Property

#End Region

#Region " Public Constructors "
    
    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Secondary constructor (Full Entity)
    ''' </summary>
    Public Sub New(ByVal itemCode As String, ByVal description As String, ByVal foodCost As Decimal, ByVal paperCost As Decimal)
        ' Direct field writes: no PropertyChanged event fires, and _items stays Nothing until
        ' Items is first read.
        _itemCode = itemCode
        _description = description
        _foodCost = foodCost
        _paperCost = paperCost
    End Sub

    ''' <summary>
    ''' Third constructor (Existing DataRow)
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        ' The typed Nothing gives the call its String type. The row and reader constructors pass
        ' Nothing for the string columns, where the dictionary constructor passes String.Empty.
        _itemCode = row.TryGetValueFromRow("ItemCode", CType(Nothing, String))
        _description = row.TryGetValueFromRow("Description", CType(Nothing, String))
        ' Decimal.MinValue is the same value Empty uses for the cost fields.
        _foodCost = row.TryGetValueFromRow("FoodCost", Decimal.MinValue)
        _paperCost = row.TryGetValueFromRow("PaperCost", Decimal.MinValue)
    End Sub

    ''' <summary>
    ''' Forth constructor (Existing Reader)
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after this one row. The constructor reads whatever row the reader is
        ' on and never calls Read, so the caller must already have advanced it.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Does not advance the reader. SalesItemCostsList passes False so one reader can serve every
    ''' row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _itemCode = reader.TryGetValueFromReader("ItemCode", CType(Nothing, String))
        _description = reader.TryGetValueFromReader("Description", CType(Nothing, String))
        _foodCost = reader.TryGetValueFromReader("FoodCost", Decimal.MinValue)
        _paperCost = reader.TryGetValueFromReader("PaperCost", Decimal.MinValue)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fifth constructor (Existing Dictionary)
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' The dictionary path passes String.Empty for the strings, unlike the row and reader
        ' paths.
        _itemCode = dictionary.TryGetValueFromDictionary("ItemCode", String.Empty)
        _description = dictionary.TryGetValueFromDictionary("Description", String.Empty)
        _foodCost = dictionary.TryGetValueFromDictionary("FoodCost", Decimal.MinValue)
        _paperCost = dictionary.TryGetValueFromDictionary("PaperCost", Decimal.MinValue)
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Enumerator for all entity secondary items
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once from the current fields and reused until a setter clears it. Callers get
            ' the cached dictionary itself, so they all share one object. Its key order matches
            ' PropertyInformation.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("ItemCode", _itemCode)
                Me._items.Add("Description", _description)
                Me._items.Add("FoodCost", _foodCost)
                Me._items.Add("PaperCost", _paperCost)
            End If
            Return Me._items
        End Get
    End Property

    ''' <summary>
    ''' Returns an instance of the entity object with empty values (as opposed to empty DB values).
    ''' </summary>
    Public Shared ReadOnly Property Empty() As SalesItemCosts
        Get
            ' The instance is built once. Every call then returns the same object, so a change
            ' made through its public setters is seen by all later callers.
            If _empty Is Nothing Then
                Dim emptyInstance As New SalesItemCosts()
                With emptyInstance
                    ' These lines go through the setters of a fresh instance. ItemCode moves from
                    ' Nothing to String.Empty and FoodCost from 0 to Decimal.MinValue, so each one
                    ' raises OnPropertyChanged and clears _items.
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .FoodCost = Decimal.MinValue
                    .PaperCost = Decimal.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Lists the four properties in the same order as the Items keys. GetProperty returns Nothing
    ''' for a name that no longer matches a public property, so renaming a property needs a matching
    ''' change here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim props As New PropertyInfoCollection()
        Dim t As Type = GetType(SalesItemCosts)
        props.Add(t.GetProperty("ItemCode"))
        props.Add(t.GetProperty("Description"))
        props.Add(t.GetProperty("FoodCost"))
        props.Add(t.GetProperty("PaperCost"))
        Return props
    End Function

    ''' <summary>
    ''' Returns a dictionary of properties suitable for ReaderBuilders, with duplicate items
    ''' priorized based on table layouts (1 table - no preference, one-many - source preference
    ''' to master, ...)
    ''' </summary>
    ''' <returns>An extended property dictionary suitable for ReaderBuilders</returns>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Builds a new collection on each call by delegating to PropertyInformation, with no
        ' further prioritizing.
        Return PropertyInformation()
    End Function

#End Region

End Class

''' <summary>
''' A generic list of SalesItemCosts entities.
''' </summary>
<Serializable()> _
Public Class SalesItemCostsList
    Inherits List(Of SalesItemCosts)

#Region " Public Constructors "

    Public Sub New()

    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of SalesItemCosts))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Defaults to closing the reader once all rows are read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads every remaining row and builds one entity per row. Each entity gets False so it leaves
    ''' the reader open for the next Read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                Me.Add(New SalesItemCosts(reader, False))
            End While
        Finally
            ' Runs even when an entity constructor throws, so with closeAfterRead set the reader
            ' is closed on failure too. The IsClosed check skips Close on a reader that is already
            ' closed.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies each row in table order without changing the table.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        For Each r As DataRow In table.Rows
            Me.Add(New SalesItemCosts(r))
        Next
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' ToArray takes a snapshot, and array covariance lets it convert to EntityBase. The new list
    ''' holds the same entity objects, but adding to it or removing from it leaves this list
    ''' unchanged.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Passes this list together with a fresh property collection from ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesItemCosts)
        Return New MxBusinessObjectDataReader(Of SalesItemCosts)(Me, SalesItemCosts.ReaderPropertyInformation())
    End Function

#End Region

End Class

''' <summary>
''' Entity object for XSLT Web Service Credentials
''' </summary>
<Serializable()> _
Public Class XSLTWebService
    Inherits EntityBase

#Region " Class Member Declarations "

    ''' <summary>
    ''' Nullable, so an unset ID stays distinct from zero.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _taskXSLTWebServiceID As System.Nullable(Of Int32)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _webServiceType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _clientCertificate As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endpointAddress As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _partnerId As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _username As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _password As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As XSLTWebService
    ''' <summary>
    ''' The same lazy Items cache as in SalesItemCosts, cleared by every setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Public Properties "

    Public Overridable Property TaskXSLTWebServiceID() As System.Nullable(Of Int32)
        Get
            Return _taskXSLTWebServiceID
        End Get
        Set(ByVal value As System.Nullable(Of Int32))
            ' A change is either no value to a value, or a present value that differs from the
            ' boxed new value. A boxed empty Nullable is Nothing, so Int32.Equals returns False
            ' and value-to-Nothing counts as a change. Nothing to Nothing and 5 to 5 raise no
            ' event.
            If Not _taskXSLTWebServiceID.HasValue AndAlso value.HasValue OrElse _
                _taskXSLTWebServiceID.HasValue AndAlso Not _taskXSLTWebServiceID.Value.Equals(CObj(value)) Then
                _taskXSLTWebServiceID = value
                Me._items = Nothing
                OnPropertyChanged("TaskXSLTWebServiceID")
            End If
        End Set
    End Property

    Public Overridable Property WebServiceType() As String
        Get
            Return _webServiceType
        End Get
        Set(ByVal value As String)
            ' Same three-case string test as the other setters: only a real difference clears the
            ' cache and raises the event.
            If _webServiceType Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _webServiceType.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not _webServiceType Is Nothing) Then
                _webServiceType = value
                Me._items = Nothing
                OnPropertyChanged("WebServiceType")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If _description Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _description.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not _description Is Nothing) Then
                _description = value
                Me._items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property ClientCertificate() As String
        Get
            Return _clientCertificate
        End Get
        Set(ByVal value As String)
            If _clientCertificate Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _clientCertificate.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not _clientCertificate Is Nothing) Then
                _clientCertificate = value
                Me._items = Nothing
                OnPropertyChanged("ClientCertificate")
            End If
        End Set
    End Property

    Public Overridable Property EndpointAddress() As String
        Get
            Return _endpointAddress
        End Get
        Set(ByVal value As String)
            If _endpointAddress Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _endpointAddress.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not _endpointAddress Is Nothing) Then
                _endpointAddress = value
                Me._items = Nothing
                OnPropertyChanged("EndpointAddress")
            End If
        End Set
    End Property

    Public Overridable Property PartnerId() As String
        Get
            Return _partnerId
        End Get
        Set(ByVal value As String)
            If _partnerId Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _partnerId.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not _partnerId Is Nothing) Then
                _partnerId = value
                Me._items = Nothing
                OnPropertyChanged("PartnerId")
            End If
        End Set
    End Property

    Public Overridable Property Username() As String
        Get
            Return _username
        End Get
        Set(ByVal value As String)
            If _username Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _username.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not _username Is Nothing) Then
                _username = value
                Me._items = Nothing
                OnPropertyChanged("Username")
            End If
        End Set
    End Property

    Public Overridable Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal value As String)
            ' Password is cached in Items and listed by PropertyInformation like every other
            ' field, so it appears wherever those are read.
            If _password Is Nothing AndAlso Not value Is Nothing OrElse _
                (Not value Is Nothing AndAlso Not _password.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not _password Is Nothing) Then
                _password = value
                Me._items = Nothing
                OnPropertyChanged("Password")
            End If
        End Set
    End Property

#End Region

#Region " Public Constructors "

    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Secondary constructor (Full Entity)
    ''' </summary>
    Public Sub New( _
        ByVal taskXSLTWebServiceID As System.Nullable(Of Int32), _
        ByVal webServiceType As String, _
        ByVal description As String, _
        ByVal clientCertificate As String, _
        ByVal endpointAddress As String, _
        ByVal partnerId As String, _
        ByVal username As String, _
        ByVal password As String)
        ' Direct field writes: no events, and Items is built on its first read.
        _taskXSLTWebServiceID = taskXSLTWebServiceID
        _webServiceType = webServiceType
        _description = description
        _clientCertificate = clientCertificate
        _endpointAddress = endpointAddress
        _partnerId = partnerId
        _username = username
        _password = password
    End Sub

    ''' <summary>
    ''' Third constructor (Existing Reader)
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after the current row. Read must already have been called, because
        ' this constructor never advances the reader.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' The typed Nothing gives the call its Nullable(Of Int32) type.
        _taskXSLTWebServiceID = reader.TryGetValueFromReader("TaskXSLTWebServiceID", CType(Nothing, System.Nullable(Of Int32)))
        _webServiceType = reader.TryGetValueFromReader("WebServiceType", CType(Nothing, String))
        _description = reader.TryGetValueFromReader("Description", CType(Nothing, String))
        _clientCertificate = reader.TryGetValueFromReader("ClientCertificate", CType(Nothing, String))
        _endpointAddress = reader.TryGetValueFromReader("EndpointAddress", CType(Nothing, String))
        _partnerId = reader.TryGetValueFromReader("PartnerId", CType(Nothing, String))
        _username = reader.TryGetValueFromReader("Username", CType(Nothing, String))
        _password = reader.TryGetValueFromReader("Password", CType(Nothing, String))
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fourth constructor (Existing Dictionary)
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' The string fields get String.Empty here, where the reader constructor passes Nothing.
        _taskXSLTWebServiceID = dictionary.TryGetValueFromDictionary("TaskXSLTWebServiceID", CType(Nothing, System.Nullable(Of Int32)))
        _webServiceType = dictionary.TryGetValueFromDictionary("WebServiceType", String.Empty)
        _description = dictionary.TryGetValueFromDictionary("Description", String.Empty)
        _clientCertificate = dictionary.TryGetValueFromDictionary("ClientCertificate", String.Empty)
        _endpointAddress = dictionary.TryGetValueFromDictionary("EndpointAddress", String.Empty)
        _partnerId = dictionary.TryGetValueFromDictionary("PartnerId", String.Empty)
        _username = dictionary.TryGetValueFromDictionary("Username", String.Empty)
        _password = dictionary.TryGetValueFromDictionary("Password", String.Empty)
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Enumerator for all entity secondary items
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Adding the Nullable boxes it, so an unset ID is stored in the dictionary as Nothing.
            If Me._items Is Nothing Then
                Me._items = New Dictionary(Of String, Object)
                Me._items.Add("TaskXSLTWebServiceID", _taskXSLTWebServiceID)
                Me._items.Add("WebServiceType", _webServiceType)
                Me._items.Add("Description", _description)
                Me._items.Add("ClientCertificate", _clientCertificate)
                Me._items.Add("EndpointAddress", _endpointAddress)
                Me._items.Add("PartnerId", _partnerId)
                Me._items.Add("Username", _username)
                Me._items.Add("Password", _password)
            End If
            Return Me._items
        End Get
    End Property

    ''' <summary>
    ''' Returns an instance of the entity object with empty values (as opposed to empty DB values).
    ''' </summary>
    Public Shared ReadOnly Property Empty() As XSLTWebService
        Get
            ' A single shared instance, built on first use just like SalesItemCosts.Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New XSLTWebService()
                With emptyInstance
                    ' Nothing to Nothing fails the ID setter's change test, so this line raises no
                    ' event. The string lines below each go from Nothing to String.Empty and do
                    ' raise one.
                    .TaskXSLTWebServiceID = CType(Nothing, System.Nullable(Of Int32))
                    .WebServiceType = String.Empty
                    .Description = String.Empty
                    .ClientCertificate = String.Empty
                    .EndpointAddress = String.Empty
                    .PartnerId = String.Empty
                    .Username = String.Empty
                    .Password = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' The order matches the Items keys; adding a field means updating both places.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim props As New PropertyInfoCollection()
        Dim t As Type = GetType(XSLTWebService)
        props.Add(t.GetProperty("TaskXSLTWebServiceID"))
        props.Add(t.GetProperty("WebServiceType"))
        props.Add(t.GetProperty("Description"))
        props.Add(t.GetProperty("ClientCertificate"))
        props.Add(t.GetProperty("EndpointAddress"))
        props.Add(t.GetProperty("PartnerId"))
        props.Add(t.GetProperty("Username"))
        props.Add(t.GetProperty("Password"))
        Return props
    End Function

    ''' <summary>
    ''' Returns a dictionary of properties suitable for ReaderBuilders, with duplicate items
    ''' priorized based on table layouts (1 table - no preference, one-many - source preference
    ''' to master, ...)
    ''' </summary>
    ''' <returns>An extended property dictionary suitable for ReaderBuilders</returns>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Builds a new collection on each call by delegating to PropertyInformation.
        Return PropertyInformation()
    End Function

#End Region

End Class

''' <summary>
''' A generic list of XSLTWebService entities.
''' </summary>
<Serializable()> _
Public Class XSLTWebServiceList
    Inherits List(Of XSLTWebService)

#Region " Public Constructors "

    Public Sub New()

    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of XSLTWebService))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' The same shared-reader loop as SalesItemCostsList: entities leave the reader open, and the
    ''' Finally block closes it once, even on error, when closeAfterRead is True.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                Me.Add(New XSLTWebService(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' A snapshot copy through array covariance, as in SalesItemCostsList.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Pairs this list with a fresh property collection from ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of XSLTWebService)
        Return New MxBusinessObjectDataReader(Of XSLTWebService)(Me, XSLTWebService.ReaderPropertyInformation())
    End Function

#End Region

End Class

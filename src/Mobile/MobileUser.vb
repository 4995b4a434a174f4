' Maps a user record between data rows, dictionaries and an EntityBase with change notification,
' plus a list type that fills itself row by row from a reader. Each row constructor reads only the
' reader's current position. The list constructor advances the reader, tells each row not to close
' it, and closes it once at the end if asked. The numeric fallbacks passed to the load helpers are
' the same MinValue markers that Empty holds. Items and PropertyInformation list all sixteen
' properties in the same order.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data

Namespace Mobile    
	''' <summary>
	''' One staff sign-in record. A setter raises a change only when the value differs, after
	''' dropping the cached Items dictionary. Constructors write fields directly, so loading raises no
	''' change events.
	''' </summary>
	<Serializable()> _
	Public Class MobileUser
		Inherits EntityBase
	#Region " Class Member Declarations "		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _userID As Long
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _userName, _userPassword As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _entityID As Long
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _entityTypeID As Long
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _firstName, _middleName, _lastName As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _employeeID As Long
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _pOSIDName, _employeeNumber, _status As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _languageId As Integer
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _cultureID As Long
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _hasHandHeldAccess As Boolean
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _hasManagerAccess As Boolean
		''' <summary>
		''' Unlike the backing fields, this has no DebuggerBrowsable Never, so the cached snapshot
		''' shows in the debugger. It stays Nothing until Items is first read.
		''' </summary>
		Private _items As Dictionary(Of String, Object)
	#End Region 

	#Region " Public Properties "
		Public Overridable Property UserID As Long
			 Get 
				Return _userID
			 End Get
			 Set(ByVal Value As Long)
				' For a Long, CObj boxes the value and the box is never Nothing, so the first and
				' third tests are always False and the Equals test alone decides. Setting 5 when
				' the field already holds 5 raises nothing.
				If (CObj(_userID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _userID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_userID) IsNot Nothing) Then
					_userID = Value
                    ' Clears the Items snapshot so the next read rebuilds it with the new value.
                    ' Every setter does this before raising the change.
					_items = Nothing
                    OnPropertyChanged("UserID")
                End If
            End Set
		End Property
        Public Overridable Property UserName As String
            Get
                Return _userName
            End Get
            Set(ByVal Value As String)
                ' For strings, the OrElse order keeps _userName.Equals from running on Nothing:
                ' Nothing to "a" passes the first test and "a" to Nothing passes the third.
                ' String.Equals is ordinal and case-sensitive, so "Ann" to "ANN" counts as a
                ' change.
                If (_userName Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _userName.Equals(Value)) OrElse (Value Is Nothing AndAlso _userName IsNot Nothing) Then
                    _userName = Value
                    _items = Nothing
                    OnPropertyChanged("UserName")
                End If
            End Set
        End Property
        Public Overridable Property UserPassword As String
            Get
                Return _userPassword
            End Get
            Set(ByVal Value As String)
                ' The value is stored exactly as passed, with no transformation, and Items and
                ' PropertyInformation expose it in that same form.
                If (_userPassword Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _userPassword.Equals(Value)) OrElse (Value Is Nothing AndAlso _userPassword IsNot Nothing) Then
                    _userPassword = Value
                    _items = Nothing
                    OnPropertyChanged("UserPassword")
                End If
            End Set
        End Property
        Public Overridable Property EntityID As Long
            Get
                Return _entityID
            End Get
            Set(ByVal Value As Long)
                ' EntityID and EntityTypeID are set independently, and nothing in this class keeps
                ' them consistent with each other.
                If (CObj(_entityID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _entityID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                    _entityID = Value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property
        Public Overridable Property EntityTypeID As Long
            Get
                Return _entityTypeID
            End Get
            Set(ByVal Value As Long)
                If (CObj(_entityTypeID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _entityTypeID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_entityTypeID) IsNot Nothing) Then
                    _entityTypeID = Value
                    _items = Nothing
                    OnPropertyChanged("EntityTypeID")
                End If
            End Set
        End Property
        Public Overridable Property FirstName As String
            Get
                Return _firstName
            End Get
            Set(ByVal Value As String)
                If (_firstName Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _firstName.Equals(Value)) OrElse (Value Is Nothing AndAlso _firstName IsNot Nothing) Then
                    _firstName = Value
                    _items = Nothing
                    OnPropertyChanged("FirstName")
                End If
            End Set
        End Property
        Public Overridable Property MiddleName As String
            Get
                Return _middleName
            End Get
            Set(ByVal Value As String)
                If (_middleName Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _middleName.Equals(Value)) OrElse (Value Is Nothing AndAlso _middleName IsNot Nothing) Then
                    _middleName = Value
                    _items = Nothing
                    OnPropertyChanged("MiddleName")
                End If
            End Set
        End Property
        Public Overridable Property LastName As String
            Get
                Return _lastName
            End Get
            Set(ByVal Value As String)
                If (_lastName Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _lastName.Equals(Value)) OrElse (Value Is Nothing AndAlso _lastName IsNot Nothing) Then
                    _lastName = Value
                    _items = Nothing
                    OnPropertyChanged("LastName")
                End If
            End Set
        End Property
        Public Overridable Property EmployeeID As Long
            Get
                Return _employeeID
            End Get
            Set(ByVal Value As Long)
                If (CObj(_employeeID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _employeeID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_employeeID) IsNot Nothing) Then
                    _employeeID = Value
                    _items = Nothing
                    OnPropertyChanged("EmployeeID")
                End If
            End Set
        End Property
        Public Overridable Property POSIDName As String
            Get
                Return _pOSIDName
            End Get
            Set(ByVal Value As String)
                If (_pOSIDName Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _pOSIDName.Equals(Value)) OrElse (Value Is Nothing AndAlso _pOSIDName IsNot Nothing) Then
                    _pOSIDName = Value
                    _items = Nothing
                    OnPropertyChanged("POSIDName")
                End If
            End Set
        End Property
        Public Overridable Property EmployeeNumber As String
            Get
                Return _employeeNumber
            End Get
            Set(ByVal Value As String)
                If (_employeeNumber Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _employeeNumber.Equals(Value)) OrElse (Value Is Nothing AndAlso _employeeNumber IsNot Nothing) Then
                    _employeeNumber = Value
                    _items = Nothing
                    OnPropertyChanged("EmployeeNumber")
                End If
            End Set
        End Property
        Public Overridable Property Status As String
            Get
                Return _status
            End Get
            Set(ByVal Value As String)
                If (_status Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _status.Equals(Value)) OrElse (Value Is Nothing AndAlso _status IsNot Nothing) Then
                    _status = Value
                    _items = Nothing
                    OnPropertyChanged("Status")
                End If
            End Set
        End Property
        Public Overridable Property LanguageId As Integer
            Get
                Return _languageId
            End Get
            Set(ByVal Value As Integer)
                ' LanguageId is an Integer rather than a Long, so its marker is Integer.MinValue
                ' in the reader and dictionary constructors and in Empty.
                If (CObj(_languageId) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _languageId.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_languageId) IsNot Nothing) Then
                    _languageId = Value
                    _items = Nothing
                    OnPropertyChanged("LanguageId")
                End If
            End Set
        End Property

        Public Overridable Property CultureID As Long
            Get
                Return _cultureID
            End Get
            Set(ByVal Value As Long)
                If (CObj(_cultureID) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _cultureID.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_cultureID) IsNot Nothing) Then
                    _cultureID = Value
                    _items = Nothing
                    OnPropertyChanged("CultureID")
                End If
            End Set
        End Property

        Public Overridable Property HasHandHeldAccess As Boolean
            Get
                Return _hasHandHeldAccess
            End Get
            Set(ByVal Value As Boolean)
                ' A Boolean starts False, so assigning False to a new instance raises nothing.
                ' Only a move to True, or back, produces an event.
                If (CObj(_hasHandHeldAccess) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _hasHandHeldAccess.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_hasHandHeldAccess) IsNot Nothing) Then
                    _hasHandHeldAccess = Value
                    _items = Nothing
                    OnPropertyChanged("HasHandHeldAccess")
                End If
            End Set
        End Property

        Public Overridable Property HasManagerAccess As Boolean
            Get
                Return _hasManagerAccess
            End Get
            Set(ByVal Value As Boolean)
                If (CObj(_hasManagerAccess) Is Nothing AndAlso CObj(Value) IsNot Nothing) OrElse (CObj(Value) IsNot Nothing AndAlso Not _hasManagerAccess.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso CObj(_hasManagerAccess) IsNot Nothing) Then
                    _hasManagerAccess = Value
                    _items = Nothing
                    OnPropertyChanged("HasManagerAccess")
                End If
            End Set
        End Property

#End Region 

	#Region " Public Methods "
        ''' <summary>
        ''' Leaves every field at its .NET default (0, Nothing, False), not at the MinValue markers
        ''' used by Empty and the loading constructors.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Arguments are taken purely by position, and several neighbours share a type (entityID
        ''' and entityTypeID, or firstName, middleName and lastName). Swapped arguments therefore
        ''' compile without complaint and land in the wrong fields.
        ''' </summary>
        Public Sub New(ByVal userID As Long _
             , ByVal userName As String _
             , ByVal userPassword As String _
             , ByVal entityID As Long _
             , ByVal entityTypeID As Long _
             , ByVal firstName As String _
             , ByVal middleName As String _
             , ByVal lastName As String _
             , ByVal employeeID As Long _
             , ByVal pOSIDName As String _
             , ByVal employeeNumber As String _
             , ByVal status As String _
             , ByVal languageId As Integer _
             , ByVal cultureID As Long _
             , ByVal hasHandHeldAccess As Boolean _
             , ByVal hasManagerAccess As Boolean)
            Me._userID = userID
            Me._userName = userName
            Me._userPassword = userPassword
            Me._entityID = entityID
            Me._entityTypeID = entityTypeID
            Me._firstName = firstName
            Me._middleName = middleName
            Me._lastName = lastName
            Me._employeeID = employeeID
            Me._pOSIDName = pOSIDName
            Me._employeeNumber = employeeNumber
            Me._status = status
            Me._languageId = languageId
            Me._cultureID = cultureID
            Me._hasHandHeldAccess = hasHandHeldAccess
            Me._hasManagerAccess = hasManagerAccess
        End Sub

        ''' <summary>
        ''' Loads the entity of MobileUser from an already-open DataReader
        ''' </summary>
        ''' <param name="reader">The reader object containing the record to load</param>
        Public Sub New(ByVal reader As IDataReader)
            ' Delegates with True, so the reader is closed after this single row. Use the
            ' two-argument form when more rows must be read.
            Me.New(reader, True)
        End Sub
		
		''' <summary>
		''' Reads the reader's current row without calling Read, so the caller must have advanced
		''' the reader first. Of String is written out because the Nothing fallback gives no type to
		''' infer. The numeric and Boolean calls take their type from their fallback value.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Me._userID = MxDataUtility.TryGetValueFromReader(reader, "UserID", Long.MinValue)
            Me._userName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "UserName", Nothing)
            Me._userPassword = MxDataUtility.TryGetValueFromReader(Of String)(reader, "UserPassword", Nothing)
            Me._entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
            Me._entityTypeID = MxDataUtility.TryGetValueFromReader(reader, "EntityTypeID", Long.MinValue)
            Me._firstName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FirstName", Nothing)
            Me._middleName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "MiddleName", Nothing)
            Me._lastName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "LastName", Nothing)
            Me._employeeID = MxDataUtility.TryGetValueFromReader(reader, "EmployeeID", Long.MinValue)
            Me._pOSIDName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "POSIDName", Nothing)
            Me._employeeNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "EmployeeNumber", Nothing)
            Me._status = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Status", Nothing)
            Me._languageId = MxDataUtility.TryGetValueFromReader(reader, "LanguageId", Integer.MinValue)
            Me._cultureID = MxDataUtility.TryGetValueFromReader(reader, "CultureID", Long.MinValue)
            Me._hasHandHeldAccess = MxDataUtility.TryGetValueFromReader(reader, "HasHandHeldAccess", False)
            Me._hasManagerAccess = MxDataUtility.TryGetValueFromReader(reader, "HasManagerAccess", False)
            ' Closing here ends all further reading. MobileUserList passes False so its loop can
            ' keep calling Read.
            If closeAfterRead Then reader.Close()
        End Sub


        ''' <summary>
        ''' String fallbacks here are String.Empty, while the reader constructor passes Nothing. A
        ''' string that falls back can therefore be empty or Nothing depending on the source.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me._userID = MxDataUtility.TryGetValueFromDictionary(dictionary, "UserID", Long.MinValue)
            Me._userName = MxDataUtility.TryGetValueFromDictionary(dictionary, "UserName", String.empty)
            Me._userPassword = MxDataUtility.TryGetValueFromDictionary(dictionary, "UserPassword", String.empty)
            Me._entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
            Me._entityTypeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityTypeID", Long.MinValue)
            Me._firstName = MxDataUtility.TryGetValueFromDictionary(dictionary, "FirstName", String.empty)
            Me._middleName = MxDataUtility.TryGetValueFromDictionary(dictionary, "MiddleName", String.empty)
            Me._lastName = MxDataUtility.TryGetValueFromDictionary(dictionary, "LastName", String.empty)
            Me._employeeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EmployeeID", Long.MinValue)
            Me._pOSIDName = MxDataUtility.TryGetValueFromDictionary(dictionary, "POSIDName", String.empty)
            Me._employeeNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "EmployeeNumber", String.empty)
            Me._status = MxDataUtility.TryGetValueFromDictionary(dictionary, "Status", String.empty)
            Me._languageId = MxDataUtility.TryGetValueFromDictionary(dictionary, "LanguageId", Integer.MinValue)
            Me._cultureID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CultureID", Long.MinValue)
            Me._hasHandHeldAccess = MxDataUtility.TryGetValueFromDictionary(dictionary, "HasHandHeldAccess", False)
            Me._hasManagerAccess = MxDataUtility.TryGetValueFromDictionary(dictionary, "HasManagerAccess", False)
		End Sub
				
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    ' Values are boxed into the dictionary as they stand at build time, under keys
                    ' that match the property names in PropertyInformation. Dictionary.Add throws
                    ' on a repeated key, so each name must appear once.
                    _items = New Dictionary(Of String, Object)
                    _items.Add("UserID", _userID)
                    _items.Add("UserName", _userName)
                    _items.Add("UserPassword", _userPassword)
                    _items.Add("EntityID", _entityID)
                    _items.Add("EntityTypeID", _entityTypeID)
                    _items.Add("FirstName", _firstName)
                    _items.Add("MiddleName", _middleName)
                    _items.Add("LastName", _lastName)
                    _items.Add("EmployeeID", _employeeID)
                    _items.Add("POSIDName", _pOSIDName)
                    _items.Add("EmployeeNumber", _employeeNumber)
                    _items.Add("Status", _status)
                    _items.Add("LanguageId", _languageId)
                    _items.Add("CultureID", _cultureID)
                    _items.Add("HasHandHeldAccess", _hasHandHeldAccess)
                    _items.Add("HasManagerAccess", _hasManagerAccess)
                End If
                Return _items
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As MobileUser
        Public Shared ReadOnly Property Empty() As MobileUser
            Get
                ' Goes through the setters rather than the fields. On the new instance UserID
                ' moves from 0 to Long.MinValue and raises a change, and each string moves from
                ' Nothing to String.Empty and raises one. The two Booleans stay False and raise
                ' none. The one instance is then returned to every caller.
                If _empty Is Nothing Then
                    Dim emptyInstance As New MobileUser
                    With emptyInstance
                     .UserID = Long.MinValue
                     .UserName = String.empty
                     .UserPassword = String.empty
                     .EntityID = Long.MinValue
                     .EntityTypeID = Long.MinValue
                     .FirstName = String.empty
                     .MiddleName = String.empty
                     .LastName = String.empty
                     .EmployeeID = Long.MinValue
                     .POSIDName = String.empty
                     .EmployeeNumber = String.empty
                     .Status = String.empty
                     .LanguageId = Integer.MinValue
                     .CultureID = Long.MinValue
                     .HasHandHeldAccess = False
                     .HasManagerAccess = False
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Built fresh by reflection on each call. GetProperty returns Nothing for a name it cannot
        ''' find, so renaming a property without updating its string here adds Nothing to the
        ''' collection.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim infoCollection As New PropertyInfoCollection
            With GetType(MobileUser)			    
				infoCollection.Add(.GetProperty("UserID"))				
				infoCollection.Add(.GetProperty("UserName"))				
				infoCollection.Add(.GetProperty("UserPassword"))				
				infoCollection.Add(.GetProperty("EntityID"))				
				infoCollection.Add(.GetProperty("EntityTypeID"))				
				infoCollection.Add(.GetProperty("FirstName"))				
				infoCollection.Add(.GetProperty("MiddleName"))				
				infoCollection.Add(.GetProperty("LastName"))				
				infoCollection.Add(.GetProperty("EmployeeID"))				
				infoCollection.Add(.GetProperty("POSIDName"))				
				infoCollection.Add(.GetProperty("EmployeeNumber"))				
				infoCollection.Add(.GetProperty("Status"))				
				infoCollection.Add(.GetProperty("LanguageId"))				
				infoCollection.Add(.GetProperty("CultureID"))				
				infoCollection.Add(.GetProperty("HasHandHeldAccess"))				
				infoCollection.Add(.GetProperty("HasManagerAccess"))				
			End With
            Return infoCollection
        End Function

        ''' <summary>
        ''' Returns the same full set as PropertyInformation, so the reader made by CreateReader is
        ''' given every property, UserPassword included.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
        
#End Region 
	End Class
	
	<Serializable()> _
	Public Class MobileUserList
		Inherits System.Collections.Generic.List(Of MobileUser)
		
		Public Sub New()
		End Sub
		
		''' <summary>
		''' Loads the collection of MobileUser from an already-open DataReader
		''' </summary>
		''' <param name="reader">The reader object containing the record to load</param>
		Public Sub New(ByVal reader As IDataReader)
			' Delegates with True, so the reader is closed once the loop has read every row.
			Me.New(reader, True)			
		End Sub
		
		''' <summary>
		''' Loops until Read returns False, so an empty result set yields an empty list. Each row is
		''' built with closeAfterRead False so the reader stays open for the next Read.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		    Dim item As MobileUser
		    Try
			    While reader.Read()
					item = New MobileUser(reader, False)
					Me.Add(item)
				End While
		    Finally
				' Runs even when a row fails to load, so with closeAfterRead True the reader is
				' closed on error as well. The IsClosed check skips a reader that is already
				' closed.
				If Not reader.IsClosed Then
					If closeAfterRead Then reader.Close()
				End If
		    End Try
		End Sub
		
		''' <summary>
		''' Returns a new list holding the same MobileUser references typed as EntityBase, not
		''' copies of the users.
		''' </summary>
		Public Function ToBaseList() As List(Of EntityBase)
			Return New List(Of EntityBase)(Me.ToArray)
		End Function
		
		Public Function CreateReader() As MxBusinessObjectDataReader(Of MobileUser)
			Return New MxBusinessObjectDataReader(Of MobileUser)(Me, MobileUser.ReaderPropertyInformation)
		End Function
		
	End Class	
End Namespace

' Represents one status record for a menu package command: its entity, command text, timestamps,
' response, package and pricing-zone identifiers, and per-store totals. A record comes from the
' full-argument constructor, from the reader's current row, or from an IDictionary. Setters act
' only when the value really changes: they store it, drop the cached Items dictionary and raise
' OnPropertyChanged with the property name. Items rebuilds that dictionary on demand and Empty
' supplies one shared blank instance. PropertyInformation gives the reflected property list that
' PosMenuPackageStatusList passes to its data reader.
Option Strict On
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities



Namespace BaseSystem.Polling

	<Serializable()> _
    Public Class PosMenuPackageStatus
        Inherits EntityBase
		#Region " Fields "

#Region " Auto-generated Property Variables "

		''' <summary>
		''' Optional IDs, dates and counts are Nullable, so a missing value stays distinct from zero
		''' or DateTime.MinValue. Status is a plain Boolean, so an absent status can only read as
		''' False.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Nullable(Of Long)

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sessionCommandID As Nullable(Of Integer)

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entity As String

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _commandText As String

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dateAdded As Nullable(Of DateTime)

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _status As Boolean

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _responseDate As Nullable(Of DateTime)

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _response As String

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _packageID As String

		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pricingZone As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _responseText As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalStores As Nullable(Of Long)

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalSuccess As Nullable(Of Long)

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalErrors As Nullable(Of Long)

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalPending As Nullable(Of Long)
#End Region

		''' <summary>
		''' Shared blank instance cached by Empty.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As PosMenuPackageStatus

#End Region

#Region " Constructors "
		Public Sub New()
        End Sub

        ''' <summary>
        ''' Writes the fields directly and bypasses the setters, so no OnPropertyChanged fires
        ''' during construction and _items stays Nothing until Items is first read.
        ''' </summary>
        Public Sub New(ByVal entityID As Nullable(Of Long), ByVal sessionCommandID As Nullable(Of Integer), ByVal entity As String, ByVal commandText As String, ByVal dateAdded As Nullable(Of DateTime), ByVal status As Boolean, ByVal responseDate As Nullable(Of DateTime), ByVal response As String, ByVal packageID As String, ByVal pricingZone As String, ByVal responseText As String, ByVal totalStores As Nullable(Of Long), ByVal totalSuccess As Nullable(Of Long), ByVal totalErrors As Nullable(Of Long), ByVal totalPending As Nullable(Of Long))
			MyBase.New()

			_entityID = entityID
			_sessionCommandID = sessionCommandID
			_entity = entity
			_commandText = commandText
			_dateAdded = dateAdded
			_status = status
			_responseDate = responseDate
			_response = response
			_packageID = packageID
			_pricingZone = pricingZone
			_responseText = responseText
            _totalStores = totalStores
            _totalSuccess = totalSuccess
            _totalErrors = totalErrors
            _totalPending = totalPending
        End Sub

		#Region " Auto-generated Constructors "

		''' <summary>
		''' Reads one record and then closes the reader by passing True.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader)
			Me.New(reader, True)
		End Sub

		''' <summary>
		''' Takes the fifteen named columns from the reader without calling Read, so the reader must
		''' already be on the wanted row. Nullable and string fields default to Nothing and Status
		''' defaults to False. PosMenuPackageStatusList passes closeAfterRead as False so it can
		''' keep reading rows.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			_entityID = DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "EntityID", Nothing)
			_sessionCommandID = DataHelper.TryGetValueFromReader(Of Nullable(Of Integer))(reader, "SessionCommandID", Nothing)
			_entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
			_commandText = DataHelper.TryGetValueFromReader(Of String)(reader, "CommandText", Nothing)
			_dateAdded = DataHelper.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "DateAdded", Nothing)
            _status = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Status", False)
            _responseDate = DataHelper.TryGetValueFromReader(Of Nullable(Of DateTime))(reader, "ResponseDate", Nothing)
            _response = DataHelper.TryGetValueFromReader(Of String)(reader, "Response", Nothing)
            _packageID = DataHelper.TryGetValueFromReader(Of String)(reader, "PackageID", Nothing)
            _pricingZone = DataHelper.TryGetValueFromReader(Of String)(reader, "PricingZone", Nothing)
            _responseText = DataHelper.TryGetValueFromReader(Of String)(reader, "ResponseText", Nothing)
            _totalStores = DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "TotalStores", Nothing)
            _totalSuccess = DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "TotalSuccess", Nothing)
            _totalErrors = DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "TotalErrors", Nothing)
            _totalPending = DataHelper.TryGetValueFromReader(Of Nullable(Of Long))(reader, "TotalPending", Nothing)

            ' When closeAfterRead is False the caller stays responsible for closing the reader.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' String fields default to String.Empty here but to Nothing in the reader constructor, so
        ''' a missing value looks different depending on its source. Nullable numbers, dates and
        ''' Status default the same way in both constructors.
        ''' </summary>
        Public Sub New(ByVal dictionary As System.Collections.IDictionary)
            _entityID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "EntityID", Nothing)
            _sessionCommandID = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Integer))(dictionary, "SessionCommandID", Nothing)
            _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
            _commandText = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "CommandText", String.Empty)
            _dateAdded = DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "DateAdded", Nothing)
            _status = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Status", False)
            _responseDate = DataHelper.TryGetValueFromDictionary(Of Nullable(Of DateTime))(dictionary, "ResponseDate", Nothing)
            _response = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Response", String.Empty)
            _packageID = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PackageID", String.Empty)
            _pricingZone = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PricingZone", String.Empty)
            _responseText = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ResponseText", String.Empty)
            _totalStores = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "TotalStores", Nothing)
            _totalSuccess = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "TotalSuccess", Nothing)
            _totalErrors = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "TotalErrors", Nothing)
            _totalPending = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "TotalPending", Nothing)
        End Sub

		#End Region
		#End Region

		#Region " Implemented Properties "

		#Region " Auto-generated Properties "

		Public Overridable Property EntityID As Nullable(Of Long)
			Get
				Return _entityID
			End Get
			Set(ByVal value As Nullable(Of Long))
				' AndAlso binds tighter than OrElse, so the test is (old has no value and new has
				' one) or (old has a value that differs from new). Equals boxes the new Nullable,
				' and one without a value boxes to Nothing and never compares equal. Traced:
				' Nothing to Nothing, no event; Nothing to 5, event; 5 to 5, no event; 5 to 7,
				' event; 5 to Nothing, event.
				If Not _entityID.HasValue AndAlso value.HasValue OrElse _entityID.HasValue AndAlso Not _entityID.Value.Equals(value) Then
					_entityID = value
					_items = Nothing
					Me.OnPropertyChanged("EntityID")
				End If
			End Set
		End Property

		Public Overridable Property SessionCommandID As Nullable(Of Integer)
			Get
				Return _sessionCommandID
			End Get
			Set(ByVal value As Nullable(Of Integer))
				' Same Nullable change test as EntityID, applied to an Integer.
				If Not _sessionCommandID.HasValue AndAlso value.HasValue OrElse _sessionCommandID.HasValue AndAlso Not _sessionCommandID.Value.Equals(value) Then
					_sessionCommandID = value
					_items = Nothing
					Me.OnPropertyChanged("SessionCommandID")
				End If
			End Set
		End Property

		Public Overridable Property Entity As String
			Get
				Return _entity
			End Get
			Set(ByVal value As String)
				' The first clause covers Nothing to a value and short-circuits before
				' _entity.Equals could run on Nothing. The second compares two non-Nothing strings
				' ordinally and case-sensitively, so "abc" to "ABC" counts as a change. The third
				' covers a value to Nothing. Nothing to Nothing and equal strings leave the field,
				' cache and listeners untouched.
				If _entity Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse value Is Nothing AndAlso _entity IsNot Nothing Then
					_entity = value
					_items = Nothing
					Me.OnPropertyChanged("Entity")
				End If
			End Set
		End Property

		Public Overridable Property CommandText As String
			Get
				Return _commandText
			End Get
			Set(ByVal value As String)
				' Same null-aware string change test as Entity.
				If _commandText Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _commandText.Equals(value)) OrElse value Is Nothing AndAlso _commandText IsNot Nothing Then
					_commandText = value
					_items = Nothing
					Me.OnPropertyChanged("CommandText")
				End If
			End Set
		End Property

		Public Overridable Property DateAdded As Nullable(Of DateTime)
			Get
				Return _dateAdded
			End Get
			Set(ByVal value As Nullable(Of DateTime))
				' Same Nullable change test as EntityID. DateTime.Equals compares ticks only, so a
				' new value that differs only in Kind is not treated as a change and is not
				' stored.
				If Not _dateAdded.HasValue AndAlso value.HasValue OrElse _dateAdded.HasValue AndAlso Not _dateAdded.Value.Equals(value) Then
					_dateAdded = value
					_items = Nothing
					Me.OnPropertyChanged("DateAdded")
				End If
			End Set
		End Property

		Public Overridable Property Status As Boolean
			Get
				Return _status
			End Get
			Set(ByVal value As Boolean)
				' CObj of a Boolean is never Nothing, so the first and last clauses are always
				' False and only the middle one decides. The setter fires for False to True and
				' does nothing for False to False.
				If CObj(_status) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _status.Equals(value)) OrElse CObj(value) Is Nothing AndAlso CObj(_status) IsNot Nothing Then
					_status = value
					_items = Nothing
					Me.OnPropertyChanged("Status")
				End If
			End Set
		End Property

		Public Overridable Property ResponseDate As Nullable(Of DateTime)
			Get
				Return _responseDate
			End Get
			Set(ByVal value As Nullable(Of DateTime))
				' Same Nullable DateTime change test as DateAdded, with the same tick-only
				' comparison.
				If Not _responseDate.HasValue AndAlso value.HasValue OrElse _responseDate.HasValue AndAlso Not _responseDate.Value.Equals(value) Then
					_responseDate = value
					_items = Nothing
					Me.OnPropertyChanged("ResponseDate")
				End If
			End Set
		End Property

		Public Overridable Property Response As String
			Get
				Return _response
			End Get
			Set(ByVal value As String)
				' Same null-aware string change test as Entity.
				If _response Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _response.Equals(value)) OrElse value Is Nothing AndAlso _response IsNot Nothing Then
					_response = value
					_items = Nothing
					Me.OnPropertyChanged("Response")
				End If
			End Set
		End Property

		Public Overridable Property PackageID As String
			Get
				Return _packageID
			End Get
			Set(ByVal value As String)
				' Same null-aware string change test as Entity.
				If _packageID Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _packageID.Equals(value)) OrElse value Is Nothing AndAlso _packageID IsNot Nothing Then
					_packageID = value
					_items = Nothing
					Me.OnPropertyChanged("PackageID")
				End If
			End Set
		End Property

		Public Overridable Property PricingZone As String
			Get
				Return _pricingZone
			End Get
			Set(ByVal value As String)
				' Same null-aware string change test as Entity.
				If _pricingZone Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _pricingZone.Equals(value)) OrElse value Is Nothing AndAlso _pricingZone IsNot Nothing Then
					_pricingZone = value
					_items = Nothing
					Me.OnPropertyChanged("PricingZone")
				End If
			End Set
		End Property

		Public Overridable Property ResponseText As String
			Get
				Return _responseText
			End Get
			Set(ByVal value As String)
				' Same null-aware string change test as Entity.
				If _responseText Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _responseText.Equals(value)) OrElse value Is Nothing AndAlso _responseText IsNot Nothing Then
					_responseText = value
					_items = Nothing
					Me.OnPropertyChanged("ResponseText")
				End If
			End Set
		End Property

        Public Overridable Property TotalStores As Nullable(Of Long)
            Get
                Return _totalStores
            End Get
            Set(ByVal value As Nullable(Of Long))
                ' The counts use the Nullable change test from EntityID, where 0 and Nothing
                ' differ, so clearing a count of 0 to Nothing raises a change.
                If Not _totalStores.HasValue AndAlso value.HasValue OrElse _totalStores.HasValue AndAlso Not _totalStores.Value.Equals(value) Then
                    _totalStores = value
                    _items = Nothing
                    Me.OnPropertyChanged("TotalStores")
                End If
            End Set
        End Property

        Public Overridable Property TotalSuccess As Nullable(Of Long)
            Get
                Return _totalSuccess
            End Get
            Set(ByVal value As Nullable(Of Long))
                ' Same Nullable count test as TotalStores.
                If Not _totalSuccess.HasValue AndAlso value.HasValue OrElse _totalSuccess.HasValue AndAlso Not _totalSuccess.Value.Equals(value) Then
                    _totalSuccess = value
                    _items = Nothing
                    Me.OnPropertyChanged("TotalSuccess")
                End If
            End Set
        End Property

        Public Overridable Property TotalErrors As Nullable(Of Long)
            Get
                Return _totalErrors
            End Get
            Set(ByVal value As Nullable(Of Long))
                ' Same Nullable count test as TotalStores.
                If Not _totalErrors.HasValue AndAlso value.HasValue OrElse _totalErrors.HasValue AndAlso Not _totalErrors.Value.Equals(value) Then
                    _totalErrors = value
                    _items = Nothing
                    Me.OnPropertyChanged("TotalErrors")
                End If
            End Set
        End Property

        Public Overridable Property TotalPending As Nullable(Of Long)
            Get
                Return _totalPending
            End Get
            Set(ByVal value As Nullable(Of Long))
                ' Same Nullable count test as TotalStores.
                If Not _totalPending.HasValue AndAlso value.HasValue OrElse _totalPending.HasValue AndAlso Not _totalPending.Value.Equals(value) Then
                    _totalPending = value
                    _items = Nothing
                    Me.OnPropertyChanged("TotalPending")
                End If
            End Set
        End Property
        #End Region

        #End Region

        #Region " Base Class Member Overrides "

        ''' <summary>
        ''' Declared here next to Items, but cleared by every setter above whenever a value really
        ''' changes.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Rebuilt on the first read after construction, or after a setter saw a real change; a
        ''' setter that is given the current value keeps the cache. Nullable fields without a value
        ''' box to Nothing in the dictionary. Keys and order match PropertyInformation, and
        ''' XmlIgnore keeps the property out of XML serialisation.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("EntityID", _entityID)
                    _items.Add("SessionCommandID", _sessionCommandID)
                    _items.Add("Entity", _entity)
                    _items.Add("CommandText", _commandText)
                    _items.Add("DateAdded", _dateAdded)
                    _items.Add("Status", _status)
                    _items.Add("ResponseDate", _responseDate)
                    _items.Add("Response", _response)
                    _items.Add("PackageID", _packageID)
                    _items.Add("PricingZone", _pricingZone)
                    _items.Add("ResponseText", _responseText)
                    _items.Add("TotalStores", _totalStores)
                    _items.Add("TotalSuccess", _totalSuccess)
                    _items.Add("TotalErrors", _totalErrors)
                    _items.Add("TotalPending", _totalPending)
                End If
                Return _items
            End Get
        End Property

#End Region

        #Region " Shared Methods "

        ''' <summary>
        ''' A new instance already holds Nothing and False, so those assignments pass the change
        ''' tests silently. Only the six string assignments, from Nothing to String.Empty, raise
        ''' OnPropertyChanged and clear _items. The result has empty strings and Nullables with no
        ''' value, and it is shared by every caller.
        ''' </summary>
        Public Shared ReadOnly Property Empty As PosMenuPackageStatus
            Get
                If _empty Is Nothing Then
                    _empty = New PosMenuPackageStatus()
                    With _empty
                        .EntityID = Nothing
                        .SessionCommandID = Nothing
                        .Entity = String.Empty
                        .CommandText = String.Empty
                        .DateAdded = Nothing
                        .Status = False
                        .ResponseDate = Nothing
                        .Response = String.Empty
                        .PackageID = String.Empty
                        .PricingZone = String.Empty
                        .ResponseText = String.Empty
                        .TotalStores = Nothing
                        .TotalSuccess = Nothing
                        .TotalErrors = Nothing
                        .TotalPending = Nothing
                    End With
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Reflection entries for the fifteen properties, in the same order as Items, built into a
        ''' new collection on each call. A name string that no longer matches a property makes
        ''' GetProperty return Nothing for that entry.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim retColl As New PropertyInfoCollection

            Dim objectType As Type = GetType(PosMenuPackageStatus)

            'Add property information for each public property
            retColl.Add(objectType.GetProperty("EntityID"))
            retColl.Add(objectType.GetProperty("SessionCommandID"))
            retColl.Add(objectType.GetProperty("Entity"))
            retColl.Add(objectType.GetProperty("CommandText"))
            retColl.Add(objectType.GetProperty("DateAdded"))
            retColl.Add(objectType.GetProperty("Status"))
            retColl.Add(objectType.GetProperty("ResponseDate"))
            retColl.Add(objectType.GetProperty("Response"))
            retColl.Add(objectType.GetProperty("PackageID"))
            retColl.Add(objectType.GetProperty("PricingZone"))
            retColl.Add(objectType.GetProperty("ResponseText"))
            retColl.Add(objectType.GetProperty("TotalStores"))
            retColl.Add(objectType.GetProperty("TotalSuccess"))
            retColl.Add(objectType.GetProperty("TotalErrors"))
            retColl.Add(objectType.GetProperty("TotalPending"))

            Return retColl
        End Function

        ''' <summary>
        ''' PosMenuPackageStatusList.CreateReader calls this, and it returns the same list as
        ''' PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region

    End Class
End Namespace

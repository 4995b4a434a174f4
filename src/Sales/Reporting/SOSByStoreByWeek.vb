' Holds one row of a per-store, per-week report (service event count, service time, entity,
' register ID, cashier name and fiscal week), plus a list type that loads many such rows. Each
' object is filled once by a constructor from explicit values, a DataRow, the current row of an
' IDataReader or an IDictionary, then exposed through properties that raise a change notification
' only when a value really changes. A lazily built Items dictionary caches the field values by
' property name, and each setter that changes a value clears that cache so the next read rebuilds
' it. PropertyInformation names the same six properties, and SOSByStoreByWeekList.CreateReader
' hands them to a reader built over the list.
Namespace Sales.Reporting

    ''' <summary>
    ''' Represents a SOSByStoreByWeek business object.  
    ''' </summary>
    <Serializable()> _
    Public Class SOSByStoreByWeek

        Inherits Brinofen.Common.Domain.EntityBase

#Region "Data Elements"
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _serviceEvents As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _serviceTime As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entity As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _registerID As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _cashierName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _fiscalWeekOfYear As String
        ''' <summary>
        ''' Cache behind Items; Nothing means it must be rebuilt from the fields on the next read.
        ''' Every constructor leaves it Nothing, and each setter that changes a value resets it.
        ''' </summary>
        Private _items As Generic.Dictionary(Of String, Object)
#End Region

#Region "Constructors"

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Assigns the fields directly rather than through the properties, so no change
        ''' notification is raised while the object is built.
        ''' </summary>
        Public Sub New(ByVal serviceEvents As Long, ByVal serviceTime As Long, ByVal entity As String, ByVal registerID As Int32, ByVal cashierName As String, ByVal fiscalWeekOfYear As String)
            _serviceEvents = serviceEvents
            _serviceTime = serviceTime
            _entity = entity
            _registerID = registerID
            _cashierName = cashierName
            _fiscalWeekOfYear = fiscalWeekOfYear
        End Sub

        ''' <summary>
        ''' Reads each column by name through DataHelper, passing Long.MinValue, Int32.MinValue or a
        ''' Nothing string as the third argument. The numeric arguments match what Empty sets, but
        ''' Empty uses String.Empty rather than Nothing for the text properties.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            _serviceEvents = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ServiceEvents", Long.MinValue)
            _serviceTime = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "ServiceTime", Long.MinValue)
            _entity = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "Entity", CStr(Nothing))
            _registerID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "RegisterID", Int32.MinValue)
            _cashierName = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "CashierName", CStr(Nothing))
            _fiscalWeekOfYear = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "FiscalWeekOfYear", CStr(Nothing))
        End Sub

        ''' <summary>
        ''' Closes the reader after this one row, so this form suits a single-row result; to load
        ''' many rows, use the two-argument form with False, as SOSByStoreByWeekList does.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads only the reader's current row and never calls Read, so the caller must already
        ''' have advanced the reader onto a row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            _serviceEvents = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ServiceEvents", Long.MinValue)
            _serviceTime = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ServiceTime", Long.MinValue)
            _entity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Entity", CStr(Nothing))
            _registerID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "RegisterID", Int32.MinValue)
            _cashierName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "CashierName", CStr(Nothing))
            _fiscalWeekOfYear = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "FiscalWeekOfYear", CStr(Nothing))

            ' When False the reader stays open, so a calling loop can move on to the next row.
            If closeAfterRead Then
                reader.Close()
            End If

        End Sub

        ''' <summary>
        ''' Unlike the row and reader constructors, the text fields get String.Empty rather than
        ''' Nothing as the third argument, so every argument here matches the value Empty sets.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)

            _serviceEvents = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ServiceEvents", Long.MinValue)
            _serviceTime = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ServiceTime", Long.MinValue)
            _entity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
            _registerID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "RegisterID", Int32.MinValue)
            _cashierName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CashierName", String.Empty)
            _fiscalWeekOfYear = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "FiscalWeekOfYear", String.Empty)

        End Sub

#End Region

#Region "Public Properties"

        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
            Get
                ' Values are copied in when the dictionary is built, so only the setters' reset of
                ' _items keeps it in step with the fields. The cached object itself is returned,
                ' so a caller who edits it changes what later reads of Items see until the next
                ' setter call.
                If _items Is Nothing Then
                    _items = New Generic.Dictionary(Of String, Object)
                    _items.Add("ServiceEvents", _serviceEvents)
                    _items.Add("ServiceTime", _serviceTime)
                    _items.Add("Entity", _entity)
                    _items.Add("RegisterID", _registerID)
                    _items.Add("CashierName", _cashierName)
                    _items.Add("FiscalWeekOfYear", _fiscalWeekOfYear)
                End If
                Return _items
            End Get
        End Property

        Public Overridable Property ServiceEvents() As Long
            Get
                Return _serviceEvents
            End Get
            Set(ByVal value As Long)
                ' For a Long, CObj boxes the value and never yields Nothing, so the first and
                ' third clauses are always False and the test reduces to Not Equals. Setting 5
                ' over 5 does nothing; setting 6 over 5 stores it, clears the cache and raises the
                ' notification. ServiceTime and RegisterID behave the same way.
                If CObj(_serviceEvents) Is Nothing AndAlso CObj(value) IsNot Nothing _
                 OrElse (CObj(value) IsNot Nothing AndAlso _
                  Not _serviceEvents.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso CObj(_serviceEvents) IsNot Nothing) Then
                    _serviceEvents = value
                    ' Without this reset, Items would keep returning the value stored before the
                    ' change.
                    _items = Nothing
                    OnPropertyChanged("ServiceEvents")
                End If
            End Set
        End Property

        Public Overridable Property ServiceTime() As Long
            Get
                Return _serviceTime
            End Get
            Set(ByVal value As Long)
                If CObj(_serviceTime) Is Nothing AndAlso CObj(value) IsNot Nothing _
                 OrElse (CObj(value) IsNot Nothing AndAlso _
                  Not _serviceTime.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso CObj(_serviceTime) IsNot Nothing) Then
                    _serviceTime = value
                    _items = Nothing
                    OnPropertyChanged("ServiceTime")
                End If
            End Set
        End Property

        Public Overridable Property Entity() As String
            Get
                Return _entity
            End Get
            Set(ByVal value As String)
                ' AndAlso binds tighter than OrElse, so when _entity is Nothing and value is not,
                ' the first clause is True and _entity.Equals is never called on Nothing.
                ' String.Equals is ordinal and case-sensitive: "North" over "north" counts as a
                ' change, while Nothing over Nothing does not. CashierName and FiscalWeekOfYear
                ' use the same test.
                If _entity Is Nothing AndAlso value IsNot Nothing _
                 OrElse (value IsNot Nothing AndAlso _
                  Not _entity.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _entity IsNot Nothing) Then
                    _entity = value
                    _items = Nothing
                    OnPropertyChanged("Entity")
                End If
            End Set
        End Property

        Public Overridable Property RegisterID() As Int32
            Get
                Return _registerID
            End Get
            Set(ByVal value As Int32)
                If CObj(_registerID) Is Nothing AndAlso CObj(value) IsNot Nothing _
                 OrElse (CObj(value) IsNot Nothing AndAlso _
                  Not _registerID.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso CObj(_registerID) IsNot Nothing) Then
                    _registerID = value
                    _items = Nothing
                    OnPropertyChanged("RegisterID")
                End If
            End Set
        End Property

        Public Overridable Property CashierName() As String
            Get
                Return _cashierName
            End Get
            Set(ByVal value As String)
                If _cashierName Is Nothing AndAlso value IsNot Nothing _
                 OrElse (value IsNot Nothing AndAlso _
                  Not _cashierName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _cashierName IsNot Nothing) Then
                    _cashierName = value
                    _items = Nothing
                    OnPropertyChanged("CashierName")
                End If
            End Set
        End Property

        Public Overridable Property FiscalWeekOfYear() As String
            Get
                Return _fiscalWeekOfYear
            End Get
            Set(ByVal value As String)
                If _fiscalWeekOfYear Is Nothing AndAlso value IsNot Nothing _
                 OrElse (value IsNot Nothing AndAlso _
                  Not _fiscalWeekOfYear.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _fiscalWeekOfYear IsNot Nothing) Then
                    _fiscalWeekOfYear = value
                    _items = Nothing
                    OnPropertyChanged("FiscalWeekOfYear")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As SOSByStoreByWeek
        ''' <summary>
        ''' Created on first access, then the same instance is returned to every later caller, so a
        ''' property set on it is seen by all of them. Its values go through the setters, so a
        ''' notification fires for each one that differs from the field's default.
        ''' </summary>
        Public Shared ReadOnly Property [Empty]() As SOSByStoreByWeek
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New SOSByStoreByWeek
                    With emptyInstance
                        .ServiceEvents = Long.MinValue
                        .ServiceTime = Long.MinValue
                        .Entity = String.Empty
                        .RegisterID = Int32.MinValue
                        .CashierName = String.Empty
                        .FiscalWeekOfYear = String.Empty
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Looks up the six public properties by name through reflection and adds them in a fixed
        ''' order, building a new collection on each call. If a property were renamed, GetProperty
        ''' would return Nothing and that Nothing would be added.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim col As New RENVATEC.Utilities.PropertyInfoCollection
            With GetType(SOSByStoreByWeek)
                col.Add(.GetProperty("ServiceEvents"))
                col.Add(.GetProperty("ServiceTime"))
                col.Add(.GetProperty("Entity"))
                col.Add(.GetProperty("RegisterID"))
                col.Add(.GetProperty("CashierName"))
                col.Add(.GetProperty("FiscalWeekOfYear"))
            End With
            Return col
        End Function

        ''' <summary>
        ''' Returns exactly what PropertyInformation returns; this is the collection CreateReader
        ''' passes to the reader.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Represents a SOSByStoreByWeek collection.  
    ''' </summary>
    <Serializable()> _
    Public Class SOSByStoreByWeekList
        Inherits Generic.List(Of Brinofen.BusinessObjects.Sales.Reporting.SOSByStoreByWeek)


#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of Brinofen.BusinessObjects.Sales.Reporting.SOSByStoreByWeek))
            MyBase.New(collection)
        End Sub

        ''' <summary>
        ''' Passes True, so the reader is closed once every row has been read.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Calls Read until it returns False and turns each row into one object. Each object is
        ''' built with closeAfterRead False, because the single-argument entity constructor would
        ''' close the reader after the first row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()

            Try
                Do While reader.Read
                    MyBase.Add(New Brinofen.BusinessObjects.Sales.Reporting.SOSByStoreByWeek(reader, False))
                Loop
            Finally
                ' Placed in Finally, so the reader is also closed when Read or an entity
                ' constructor throws. The IsClosed check skips a reader that is already closed.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Adds one object per row in the table's row order; an empty table yields an empty list.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            MyBase.New()

            For Each row As DataRow In table.Rows
                MyBase.Add(New Brinofen.BusinessObjects.Sales.Reporting.SOSByStoreByWeek(row))
            Next

        End Sub

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Copies the items through an array into a new list typed as the base entity. Adding to or
        ''' removing from the result leaves this list unchanged, though both hold the same objects.
        ''' </summary>
        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray())
        End Function

        ''' <summary>
        ''' Pairs this list with ReaderPropertyInformation, so the reader works with the same six
        ''' properties, in the same order, that PropertyInformation names.
        ''' </summary>
        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.Sales.Reporting.SOSByStoreByWeek)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader( _
                      Of Brinofen.BusinessObjects.Sales.Reporting.SOSByStoreByWeek)(Me, Brinofen.BusinessObjects.Sales.Reporting.SOSByStoreByWeek.ReaderPropertyInformation)
        End Function

#End Region

    End Class


End Namespace

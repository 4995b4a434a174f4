' Defines two report row types, DailyTotal and FloatMovementInfo, each carrying twelve values,
' plus a List-based collection for each. A row object can be filled from the current record of an
' IDataReader, from an IDictionary, or from explicit constructor arguments. It exposes the same
' values again as a lazily built Items dictionary and as an ordered PropertyInfoCollection. Every
' setter raises OnPropertyChanged only when the stored value differs from the new one, and it
' drops the cached Items dictionary so the next read rebuilds it. The list classes step a reader
' record by record, create one row object per record without letting that row close the reader,
' and close the reader at the end only when asked. CreateReader turns a list back into a reader,
' using the row class's property list as its columns.
Imports Brinofen.Common.Data
Imports Brinofen.Common
Imports RENVATEC.Utilities
Namespace CashManagement.Reporting

    ''' <summary>
    ''' DailyTotal class
    ''' </summary>
    <Serializable()> _
    Public Class DailyTotal
        Inherits Brinofen.Common.Domain.EntityBase
#Region "Code to copy and modify"

        ''' <summary>
        ''' Backing field for Entity; the attribute hides it from debugger variable windows, so only
        ''' the property appears there. Both setter and constructors write it, and Items reads it.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entity As String
        ''' <summary>Indicates the Entity</summary>
        Public Overridable Property Entity() As String
            Get
                Return _entity
            End Get
            Set(ByVal value As String)
                ' The three clauses together mean "old and new differ", without calling Equals on
                ' Nothing. Trace: old Nothing, new "A": the first clause is true and OrElse stops.
                ' Old "A", new "B": the second clause calls "A".Equals("B"), which is false, so
                ' the value changes. Old "A", new Nothing: only the third clause is true. Old
                ' Nothing, new Nothing: all three are false, so nothing is stored and no event
                ' fires.
                If (_entity Is Nothing AndAlso value IsNot Nothing) OrElse _
                    (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse _
                    (Value Is Nothing AndAlso _entity IsNot Nothing) Then
                    _entity = value
                    ' Discards the cached dictionary built by Items, so a later read of Items
                    ' reflects the new value instead of a stale snapshot.
                    _items = Nothing
                    ' Raised after both the field and the cache are updated, so a handler that
                    ' reads Entity or Items during the event already sees the new state.
                    OnPropertyChanged("Entity")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _deposit As Decimal
        ''' <summary>Indicates the Deposit</summary>
        Public Overridable Property Deposit() As Decimal
            Get
                Return _deposit
            End Get
            Set(ByVal value As Decimal)
                ' CObj boxes the Decimal, and a boxed value type is never Nothing, so the first
                ' and third clauses are always false. The decision rests on the middle clause
                ' alone. Decimal.Equals compares numeric value and ignores scale: setting 10.50
                ' over 10.5 gives Equals True, so nothing is stored and no event fires. Setting
                ' 10.51 stores the new value and raises the event.
                If (CObj(_deposit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _deposit.Equals(value)) OrElse _
                    (CObj(Value) Is Nothing AndAlso CObj(_deposit) IsNot Nothing) Then
                    _deposit = value
                    ' Every setter clears the same _items field, so any single property change
                    ' invalidates the whole dictionary, not just one entry.
                    _items = Nothing
                    OnPropertyChanged("Deposit")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _expectedDeposit As Decimal
        ''' <summary>Indicates the ExpectedDeposit</summary>
        Public Overridable Property ExpectedDeposit() As Decimal
            Get
                Return _expectedDeposit
            End Get
            Set(ByVal value As Decimal)
                ' Follows the same value-only test as Deposit. Decimal.MinValue, the placeholder
                ' used by Empty and the data constructors, differs from any ordinary amount, so
                ' replacing it with a real figure always raises the event.
                If (CObj(_expectedDeposit) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _expectedDeposit.Equals(value)) OrElse _
                    (CObj(Value) Is Nothing AndAlso CObj(_expectedDeposit) IsNot Nothing) Then
                    _expectedDeposit = value
                    _items = Nothing
                    OnPropertyChanged("ExpectedDeposit")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _variance As Decimal
        ''' <summary>Indicates the Variance</summary>
        Public Overridable Property Variance() As Decimal
            Get
                Return _variance
            End Get
            Set(ByVal value As Decimal)
                ' Variance is stored exactly as supplied; no setter or constructor here derives it
                ' from Deposit or ExpectedDeposit, so the caller must keep the three consistent.
                If (CObj(_variance) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _variance.Equals(value)) OrElse _
                    (CObj(Value) Is Nothing AndAlso CObj(_variance) IsNot Nothing) Then
                    _variance = value
                    _items = Nothing
                    OnPropertyChanged("Variance")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _giroNo As String
        ''' <summary>Indicates the GiroNo</summary>
        Public Overridable Property GiroNo() As String
            Get
                Return _giroNo
            End Get
            Set(ByVal value As String)
                ' String.Equals(String) is an ordinal, case-sensitive comparison, so changing
                ' "ab12" to "AB12" counts as a change and raises the event.
                If (_giroNo Is Nothing AndAlso value IsNot Nothing) OrElse _
                    (value IsNot Nothing AndAlso Not _giroNo.Equals(value)) OrElse _
                    (Value Is Nothing AndAlso _giroNo IsNot Nothing) Then
                    _giroNo = value
                    _items = Nothing
                    OnPropertyChanged("GiroNo")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _bagNo As String
        ''' <summary>Indicates the BagNo</summary>
        Public Overridable Property BagNo() As String
            Get
                Return _bagNo
            End Get
            Set(ByVal value As String)
                ' Nothing and String.Empty are treated as different values here. Setting Nothing
                ' over "" (or "" over Nothing) stores the new value and raises the event, even
                ' though both may display as blank.
                If (_bagNo Is Nothing AndAlso value IsNot Nothing) OrElse _
                    (value IsNot Nothing AndAlso Not _bagNo.Equals(value)) OrElse _
                    (Value Is Nothing AndAlso _bagNo IsNot Nothing) Then
                    _bagNo = value
                    _items = Nothing
                    OnPropertyChanged("BagNo")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _manager1 As String
        ''' <summary>Indicates the Manager1</summary>
        Public Overridable Property Manager1() As String
            Get
                Return _manager1
            End Get
            Set(ByVal value As String)
                ' Whitespace also counts: "Smith " and "Smith" are unequal under ordinal
                ' comparison, so no trimming happens before the test.
                If (_manager1 Is Nothing AndAlso value IsNot Nothing) OrElse _
                    (value IsNot Nothing AndAlso Not _manager1.Equals(value)) OrElse _
                    (Value Is Nothing AndAlso _manager1 IsNot Nothing) Then
                    _manager1 = value
                    _items = Nothing
                    OnPropertyChanged("Manager1")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _witness1 As String
        ''' <summary>Indicates the Witness1</summary>
        Public Overridable Property Witness1() As String
            Get
                Return _witness1
            End Get
            Set(ByVal value As String)
                ' The test, cache reset and event follow the same sequence as Entity; the events
                ' for each property are independent, and one setter never raises another
                ' property's event.
                If (_witness1 Is Nothing AndAlso value IsNot Nothing) OrElse _
                    (value IsNot Nothing AndAlso Not _witness1.Equals(value)) OrElse _
                    (Value Is Nothing AndAlso _witness1 IsNot Nothing) Then
                    _witness1 = value
                    _items = Nothing
                    OnPropertyChanged("Witness1")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _outerBagNo As String
        ''' <summary>Indicates the OuterBagNo</summary>
        Public Overridable Property OuterBagNo() As String
            Get
                Return _outerBagNo
            End Get
            Set(ByVal value As String)
                ' Follows the same change test as the other string properties; a value read back
                ' from the reader constructor may be Nothing, and assigning Nothing again leaves
                ' it untouched.
                If (_outerBagNo Is Nothing AndAlso value IsNot Nothing) OrElse _
                    (value IsNot Nothing AndAlso Not _outerBagNo.Equals(value)) OrElse _
                    (Value Is Nothing AndAlso _outerBagNo IsNot Nothing) Then
                    _outerBagNo = value
                    _items = Nothing
                    OnPropertyChanged("OuterBagNo")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _dateCollected As Date
        ''' <summary>Indicates the DateCollected</summary>
        Public Overridable Property DateCollected() As Date
            Get
                Return _dateCollected
            End Get
            Set(ByVal value As Date)
                ' Date.Equals compares ticks only, so two values with the same ticks but different
                ' Kind count as equal and raise no event. Because Date is a value type, only the
                ' middle clause can be true.
                If (CObj(_dateCollected) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _dateCollected.Equals(value)) OrElse _
                    (CObj(Value) Is Nothing AndAlso CObj(_dateCollected) IsNot Nothing) Then
                    _dateCollected = value
                    _items = Nothing
                    OnPropertyChanged("DateCollected")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _manager2 As String
        ''' <summary>Indicates the Manager2</summary>
        Public Overridable Property Manager2() As String
            Get
                Return _manager2
            End Get
            Set(ByVal value As String)
                ' Same string change rule; Manager2 and Witness2 are independent of Manager1 and
                ' Witness1, and nothing here copies one into the other.
                If (_manager2 Is Nothing AndAlso value IsNot Nothing) OrElse _
                    (value IsNot Nothing AndAlso Not _manager2.Equals(value)) OrElse _
                    (Value Is Nothing AndAlso _manager2 IsNot Nothing) Then
                    _manager2 = value
                    _items = Nothing
                    OnPropertyChanged("Manager2")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _witness2 As String
        ''' <summary>Indicates the Witness2</summary>
        Public Overridable Property Witness2() As String
            Get
                Return _witness2
            End Get
            Set(ByVal value As String)
                ' Last of the twelve properties; any property added later also needs entries in
                ' every constructor, in Items and in PropertyInformation, or those paths will
                ' silently leave it out.
                If (_witness2 Is Nothing AndAlso value IsNot Nothing) OrElse _
                    (value IsNot Nothing AndAlso Not _witness2.Equals(value)) OrElse _
                    (Value Is Nothing AndAlso _witness2 IsNot Nothing) Then
                    _witness2 = value
                    _items = Nothing
                    OnPropertyChanged("Witness2")
                End If
            End Set
        End Property


        '''<summary>Parameterless constructor</summary>
        Public Sub New()
        End Sub
        ''' <summary>Constructs a new DailyTotal instance, with values.</summary>
        Public Sub New(ByVal entity As String, _
                       ByVal deposit As Decimal, _
                       ByVal expectedDeposit As Decimal, _
                       ByVal variance As Decimal, _
                       ByVal giroNo As String, _
                       ByVal bagNo As String, _
                       ByVal manager1 As String, _
                       ByVal witness1 As String, _
                       ByVal outerBagNo As String, _
                       ByVal dateCollected As Date, _
                       ByVal manager2 As String, _
                       ByVal witness2 As String)
            ' Assigns the backing fields directly rather than through the setters, so no change
            ' events fire during construction and _items stays Nothing until Items is first read.
            _entity = entity
            _deposit = deposit
            _expectedDeposit = expectedDeposit
            _variance = variance
            _giroNo = giroNo
            _bagNo = bagNo
            _manager1 = manager1
            _witness1 = witness1
            _outerBagNo = outerBagNo
            _dateCollected = dateCollected
            _manager2 = manager2
            _witness2 = witness2
        End Sub

        ''' <summary>Constructor to populate values from the reader.</summary>
        ''' <remarks>Defaults to closing the reader after reading data.</remarks>
        Public Sub New(ByVal reader As IDataReader)
            ' Passes True, so the reader is closed once this single record has been copied; it
            ' suits callers that fetch exactly one row and have already called Read.
            Me.New(reader, True)
        End Sub
        ''' <summary>Constructor to populate values from the reader.</summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Reads only the record the reader is already positioned on; it never calls Read
            ' itself, so the caller must advance the reader first. The last argument is the value
            ' handed to DataHelper as the default: Nothing for text and Decimal.MinValue for
            ' amounts.
            _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)
            _deposit = DataHelper.TryGetValueFromReader(reader, "Deposit", Decimal.MinValue)
            _expectedDeposit = DataHelper.TryGetValueFromReader(reader, "ExpectedDeposit", Decimal.MinValue)
            _variance = DataHelper.TryGetValueFromReader(reader, "Variance", Decimal.MinValue)
            _giroNo = DataHelper.TryGetValueFromReader(Of String)(reader, "GiroNo", Nothing)
            _bagNo = DataHelper.TryGetValueFromReader(Of String)(reader, "BagNo", Nothing)
            _manager1 = DataHelper.TryGetValueFromReader(Of String)(reader, "Manager1", Nothing)
            _witness1 = DataHelper.TryGetValueFromReader(Of String)(reader, "Witness1", Nothing)
            _outerBagNo = DataHelper.TryGetValueFromReader(Of String)(reader, "OuterBagNo", Nothing)
            ' The Date type is given explicitly, with MxConstants.DATETIME_NULL as the default,
            ' matching the value Empty uses for DateCollected.
            _dateCollected = DataHelper.TryGetValueFromReader(Of Date)(reader, "DateCollected", MxConstants.DATETIME_NULL)
            _manager2 = DataHelper.TryGetValueFromReader(Of String)(reader, "Manager2", Nothing)
            _witness2 = DataHelper.TryGetValueFromReader(Of String)(reader, "Witness2", Nothing)
            ' Closing is skipped when closeAfterRead is False; DailyTotalList relies on this,
            ' passing False so the reader stays usable for the next record.
            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub

        ''' <summary>Constructor to populate values from a dictionary</summary>
        ''' <remarks>This is basically a copy of the reader constructor, changed to use dictionary.</remarks>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Text fields here default to String.Empty, whereas the reader constructor uses
            ' Nothing. An object built from a dictionary and one built from a reader can therefore
            ' differ in their blank text values, and the setters treat those as unequal.
            _entity = DataHelper.TryGetValueFromDictionary(dictionary, "Entity", String.Empty)
            _deposit = DataHelper.TryGetValueFromDictionary(dictionary, "Deposit", Decimal.MinValue)
            _expectedDeposit = DataHelper.TryGetValueFromDictionary(dictionary, "ExpectedDeposit", Decimal.MinValue)
            _variance = DataHelper.TryGetValueFromDictionary(dictionary, "Variance", Decimal.MinValue)
            _giroNo = DataHelper.TryGetValueFromDictionary(dictionary, "GiroNo", String.Empty)
            _bagNo = DataHelper.TryGetValueFromDictionary(dictionary, "BagNo", String.Empty)
            _manager1 = DataHelper.TryGetValueFromDictionary(dictionary, "Manager1", String.Empty)
            _witness1 = DataHelper.TryGetValueFromDictionary(dictionary, "Witness1", String.Empty)
            _outerBagNo = DataHelper.TryGetValueFromDictionary(dictionary, "OuterBagNo", String.Empty)
            ' Uses the same Date default as the reader constructor, so both construction paths
            ' agree on an absent collection date.
            _dateCollected = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "DateCollected", MxConstants.DATETIME_NULL)
            _manager2 = DataHelper.TryGetValueFromDictionary(dictionary, "Manager2", String.Empty)
            _witness2 = DataHelper.TryGetValueFromDictionary(dictionary, "Witness2", String.Empty)
        End Sub

        ''' <summary>
        ''' Cache of the values keyed by property name. It starts as Nothing, is built on first read
        ''' of Items, and is reset to Nothing by every setter.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>A Dictionary representation of the object.</summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Builds the dictionary only when no cache exists. Repeated reads with no property
                ' change in between return the same Dictionary instance without rebuilding it.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' Keys match the property names and follow the order used by
                    ' PropertyInformation. Each key is distinct, so Dictionary.Add never meets a
                    ' duplicate here.
                    _items.Add("Entity", _entity)
                    _items.Add("Deposit", _deposit)
                    _items.Add("ExpectedDeposit", _expectedDeposit)
                    _items.Add("Variance", _variance)
                    _items.Add("GiroNo", _giroNo)
                    _items.Add("BagNo", _bagNo)
                    _items.Add("Manager1", _manager1)
                    _items.Add("Witness1", _witness1)
                    _items.Add("OuterBagNo", _outerBagNo)
                    _items.Add("DateCollected", _dateCollected)
                    _items.Add("Manager2", _manager2)
                    _items.Add("Witness2", _witness2)
                End If
                ' Decimal and Date values are boxed into the dictionary when it is built, so they
                ' are a snapshot. Editing the returned dictionary does not change the fields, and
                ' such edits survive only until the next setter clears the cache.
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Single shared instance for the whole application domain, created on the first read of
        ''' Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As DailyTotal
        ''' <summary>Shared read-only property returning an empty DailyTotal reference.</summary>
        Public Overloads Shared ReadOnly Property Empty() As DailyTotal
            Get
                ' Lazy creation: the instance is built once, and later reads return the same
                ' object.
                If _empty Is Nothing Then
                    Dim emptyInstance As New DailyTotal()
                    With emptyInstance
                        ' Values are assigned through the setters, so each assignment raises
                        ' OnPropertyChanged and clears _items on this new, not yet shared,
                        ' instance.
                        .Entity = String.Empty
                        .Deposit = Decimal.MinValue
                        .ExpectedDeposit = Decimal.MinValue
                        .Variance = Decimal.MinValue
                        .GiroNo = String.Empty
                        .BagNo = String.Empty
                        .Manager1 = String.Empty
                        .Witness1 = String.Empty
                        .OuterBagNo = String.Empty
                        .DateCollected = MxConstants.DATETIME_NULL
                        .Manager2 = String.Empty
                        .Witness2 = String.Empty
                    End With
                    ' Published only after all twelve values are set, so a caller never receives a
                    ' half-filled Empty.
                    _empty = emptyInstance
                End If
                ' Every caller receives the same reference. Setting a property on the returned
                ' object changes it for all later users of Empty, so callers should treat it as
                ' read-only or create their own instance.
                Return _empty
            End Get
        End Property

        ''' <summary>Returns a collection of PropertyInfo elements for class properties, allowing reflection on class properties.</summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' Builds a new collection on each call, listing the twelve properties in the same
            ' order as the constructors and Items.
            Dim returnValue As New PropertyInfoCollection()
            Dim t As Type = GetType(DailyTotal)
            ' Type.GetProperty looks up the public property by exact name and returns Nothing if
            ' no such name exists. A renamed property must also be renamed in these strings, or a
            ' Nothing entry is added.
            returnValue.Add(t.GetProperty("Entity"))
            returnValue.Add(t.GetProperty("Deposit"))
            returnValue.Add(t.GetProperty("ExpectedDeposit"))
            returnValue.Add(t.GetProperty("Variance"))
            returnValue.Add(t.GetProperty("GiroNo"))
            returnValue.Add(t.GetProperty("BagNo"))
            returnValue.Add(t.GetProperty("Manager1"))
            returnValue.Add(t.GetProperty("Witness1"))
            returnValue.Add(t.GetProperty("OuterBagNo"))
            returnValue.Add(t.GetProperty("DateCollected"))
            returnValue.Add(t.GetProperty("Manager2"))
            returnValue.Add(t.GetProperty("Witness2"))
            Return returnValue
        End Function

        ''' <summary>Returns the collection of PropertyInfo elements that should be returned by a reader.</summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Reader columns are exactly the full property list, so CreateReader exposes all
            ' twelve properties in PropertyInformation order.
            Return PropertyInformation()
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Collection of DailyTotal objects
    ''' </summary>
    <Serializable()> _
    Public Class DailyTotalList
        Inherits System.Collections.Generic.List(Of DailyTotal)

        '''<summary>Parameterless constructor.</summary>
        Public Sub New()
            ' Creates an empty list; items are added afterwards through the normal List methods.
            MyBase.New()
        End Sub

        ''' <summary>Loads data from a reader in constructor.</summary>
        ''' <remarks>Defaults to closing reader after data read. Reader not re-usuable, and not strongly-typed.</remarks>
        Public Sub New(ByVal reader As IDataReader)
            ' Passes True, so the reader is closed after the final record is read.
            Me.New(reader, True)
        End Sub

        ''' <summary>Loads data from a reader in constructor.</summary>
        ''' <param name="closeAfterRead">Pass in false to leave reader open after data read. For convenience reader usually will not be re-usable, and not strongly-typed.</param>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Try/Finally ensures the close check below runs even if building one row throws
            ' partway through the records.
            Try
                While reader.Read()    'create, populate and add objects until no more data
                    ' Each row object reads the record the loop has just advanced to, so one
                    ' object is created per record, in reader order. Zero records leave the list
                    ' empty.
                    Me.Add(New DailyTotal(reader, False))    'Don't want to close reader, since within a loop.
                End While
            Finally
                ' Guards against calling Close on a reader that is already closed.
                If (Not reader.IsClosed) Then   'if reader is already closed then it is handled.
                    ' With closeAfterRead False, the reader is left open, and the caller remains
                    ' responsible for closing it.
                    If (closeAfterRead) Then    'Check if we want to close it.
                        reader.Close()  'Close is as convenience to caller.
                    End If
                End If
            End Try
        End Sub

        ''' <summary>Copies the collection to an entity base list.</summary>
        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            ' ToArray copies the element references into an array, which the List constructor
            ' accepts as an EntityBase sequence. The result is a separate list, but it holds the
            ' same DailyTotal objects, so changes made to an element are visible through both
            ' lists.
            Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray)
        End Function

        ''' <summary>Creates a data reader from the current collection.</summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of DailyTotal)
            ' Wraps this list together with the property list from ReaderPropertyInformation, so
            ' the reader's columns follow DailyTotal's property order. The list itself is passed,
            ' not a copy.
            Return New MxBusinessObjectDataReader(Of DailyTotal)(Me, DailyTotal.ReaderPropertyInformation())
        End Function

    End Class

    ''' <summary>
    ''' FloatMovementInfo list class
    ''' </summary>
    <Serializable()> _
    Public Class FloatMovementInfoList
        Inherits System.Collections.Generic.List(Of FloatMovementInfo)

        '''<summary>Parameterless constructor.</summary>
        Public Sub New()
            ' Creates an empty list, mirroring DailyTotalList but holding FloatMovementInfo rows.
            MyBase.New()
        End Sub

        ''' <summary>Loads data from a reader in constructor.</summary>
        ''' <remarks>Defaults to closing reader after data read. Reader not re-usuable, and not strongly-typed.</remarks>
        Public Sub New(ByVal reader As IDataReader)
            ' Defaults to closing the reader once every record has been read.
            Me.New(reader, True)
        End Sub

        ''' <summary>Loads data from a reader in constructor.</summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Uses the same record loop and Finally close rule as DailyTotalList: rows are built
            ' in reader order, and the reader is closed only if it is still open and the caller
            ' asked for it.
            Try
                While reader.Read()    'create, populate and add objects until no more data
                    ' Passes False so a single row never closes the shared reader while the loop
                    ' still needs it.
                    Me.Add(New FloatMovementInfo(reader, False))    'Don't want to close reader, since within a loop.
                End While
            Finally
                If (Not reader.IsClosed) Then   'if reader is already closed then it is handled.
                    If (closeAfterRead) Then    'Check if we want to close it.
                        ' Runs after the last Read returns False, or after a row constructor
                        ' throws, because it sits in the Finally block.
                        reader.Close()  'Close is as convenience to caller.
                    End If
                End If
            End Try
        End Sub

        ''' <summary>Copies the collection to an entity base list.</summary>
        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            ' Produces a new list of the same FloatMovementInfo references, typed as EntityBase
            ' for code that works with the base type.
            Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray)
        End Function

        ''' <summary>Creates a data reader from the current collection.</summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of FloatMovementInfo)
            ' Column order comes from FloatMovementInfo.ReaderPropertyInformation, which lists the
            ' same twelve properties as PropertyInformation.
            Return New MxBusinessObjectDataReader(Of FloatMovementInfo)(Me, FloatMovementInfo.ReaderPropertyInformation())
        End Function

    End Class

    ''' <summary>
    ''' Class for returning FloatMovementInfo - USED for floatmovement report
    ''' </summary>
    <Serializable()> _
    Public Class FloatMovementInfo
        Inherits Brinofen.Common.Domain.EntityBase
#Region "Code to copy and modify"

        ''' <summary>
        ''' Backing field for FloatNumber, hidden from debugger windows like every other field in
        ''' this class.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _floatNumber As String
        ''' <summary>Indicates the FloatNumber</summary>
        Public Overridable Property FloatNumber() As String
            Get
                Return _floatNumber
            End Get
            Set(ByVal value As String)
                ' Same null-safe change test as the DailyTotal string properties: Nothing to
                ' Nothing is no change, and any other pair is compared ordinally.
                If (_floatNumber Is Nothing AndAlso value IsNot Nothing) OrElse _
                    (value IsNot Nothing AndAlso Not _floatNumber.Equals(value)) OrElse _
                    (Value Is Nothing AndAlso _floatNumber IsNot Nothing) Then
                    _floatNumber = value
                    _items = Nothing
                    OnPropertyChanged("FloatNumber")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _cashOverShort As Decimal
        ''' <summary>Indicates the CashOverShort</summary>
        Public Overridable Property CashOverShort() As Decimal
            Get
                Return _cashOverShort
            End Get
            Set(ByVal value As Decimal)
                ' The boxed Decimal is never Nothing, so only Equals decides. For example, 0 and
                ' 0.00 compare equal, and setting one over the other raises no event.
                If (CObj(_cashOverShort) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _cashOverShort.Equals(value)) OrElse _
                    (CObj(Value) Is Nothing AndAlso CObj(_cashOverShort) IsNot Nothing) Then
                    _cashOverShort = value
                    _items = Nothing
                    OnPropertyChanged("CashOverShort")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _lastClosingCount As Decimal
        ''' <summary>Indicates the LastClosingCount</summary>
        Public Overridable Property LastClosingCount() As Decimal
            Get
                Return _lastClosingCount
            End Get
            Set(ByVal value As Decimal)
                ' LastClosingCount is stored independently, and nothing here copies ClosingCount
                ' into it; the caller supplies both values.
                If (CObj(_lastClosingCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _lastClosingCount.Equals(value)) OrElse _
                    (CObj(Value) Is Nothing AndAlso CObj(_lastClosingCount) IsNot Nothing) Then
                    _lastClosingCount = value
                    _items = Nothing
                    OnPropertyChanged("LastClosingCount")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _lastUsed As Date
        ''' <summary>Indicates the LastUsed</summary>
        Public Overridable Property LastUsed() As Date
            Get
                Return _lastUsed
            End Get
            Set(ByVal value As Date)
                ' Date comparison uses ticks only. Setting MxConstants.DATETIME_NULL over itself
                ' raises nothing, while any other Date replaces it and raises the event.
                If (CObj(_lastUsed) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _lastUsed.Equals(value)) OrElse _
                    (CObj(Value) Is Nothing AndAlso CObj(_lastUsed) IsNot Nothing) Then
                    _lastUsed = value
                    _items = Nothing
                    OnPropertyChanged("LastUsed")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _openingCount As Decimal
        ''' <summary>Indicates the OpeningCount</summary>
        Public Overridable Property OpeningCount() As Decimal
            Get
                Return _openingCount
            End Get
            Set(ByVal value As Decimal)
                ' OpeningCount, Topup, Skim and StartingFloat each use the same value-only Decimal
                ' test; none of their setters touches another property.
                If (CObj(_openingCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _openingCount.Equals(value)) OrElse _
                    (CObj(Value) Is Nothing AndAlso CObj(_openingCount) IsNot Nothing) Then
                    _openingCount = value
                    _items = Nothing
                    OnPropertyChanged("OpeningCount")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _topup As Decimal
        ''' <summary>Indicates the Topup</summary>
        Public Overridable Property Topup() As Decimal
            Get
                Return _topup
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_topup) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _topup.Equals(value)) OrElse _
                    (CObj(Value) Is Nothing AndAlso CObj(_topup) IsNot Nothing) Then
                    _topup = value
                    _items = Nothing
                    OnPropertyChanged("Topup")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _skim As Decimal
        ''' <summary>Indicates the Skim</summary>
        Public Overridable Property Skim() As Decimal
            Get
                Return _skim
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_skim) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _skim.Equals(value)) OrElse _
                    (CObj(Value) Is Nothing AndAlso CObj(_skim) IsNot Nothing) Then
                    _skim = value
                    _items = Nothing
                    OnPropertyChanged("Skim")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _startingFloat As Decimal
        ''' <summary>Indicates the StartingFloat</summary>
        Public Overridable Property StartingFloat() As Decimal
            Get
                Return _startingFloat
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_startingFloat) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _startingFloat.Equals(value)) OrElse _
                    (CObj(Value) Is Nothing AndAlso CObj(_startingFloat) IsNot Nothing) Then
                    _startingFloat = value
                    _items = Nothing
                    OnPropertyChanged("StartingFloat")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _closingCount As Decimal
        ''' <summary>Indicates the ClosingCount</summary>
        Public Overridable Property ClosingCount() As Decimal
            Get
                Return _closingCount
            End Get
            Set(ByVal value As Decimal)
                If (CObj(_closingCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _closingCount.Equals(value)) OrElse _
                    (CObj(Value) Is Nothing AndAlso CObj(_closingCount) IsNot Nothing) Then
                    _closingCount = value
                    _items = Nothing
                    OnPropertyChanged("ClosingCount")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _movement As Decimal
        ''' <summary>Indicates the Movement</summary>
        Public Overridable Property Movement() As Decimal
            Get
                Return _movement
            End Get
            Set(ByVal value As Decimal)
                ' Movement is stored as supplied; no code here calculates it from the opening,
                ' top-up, skim or closing amounts, so the caller must keep those figures
                ' consistent.
                If (CObj(_movement) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _movement.Equals(value)) OrElse _
                    (CObj(Value) Is Nothing AndAlso CObj(_movement) IsNot Nothing) Then
                    _movement = value
                    _items = Nothing
                    OnPropertyChanged("Movement")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _shiftRunner As String
        ''' <summary>Indicates the ShiftRunner</summary>
        Public Overridable Property ShiftRunner() As String
            Get
                Return _shiftRunner
            End Get
            Set(ByVal value As String)
                ' ShiftRunner follows the string rule: Nothing and "" are different values, so
                ' switching between them raises the event.
                If (_shiftRunner Is Nothing AndAlso value IsNot Nothing) OrElse _
                    (value IsNot Nothing AndAlso Not _shiftRunner.Equals(value)) OrElse _
                    (Value Is Nothing AndAlso _shiftRunner IsNot Nothing) Then
                    _shiftRunner = value
                    _items = Nothing
                    OnPropertyChanged("ShiftRunner")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _witness As String
        ''' <summary>Indicates the Witness</summary>
        Public Overridable Property Witness() As String
            Get
                Return _witness
            End Get
            Set(ByVal value As String)
                ' Witness is a single name field, unlike DailyTotal's Witness1 and Witness2; the
                ' two classes share no members beyond their EntityBase base.
                If (_witness Is Nothing AndAlso value IsNot Nothing) OrElse _
                    (value IsNot Nothing AndAlso Not _witness.Equals(value)) OrElse _
                    (Value Is Nothing AndAlso _witness IsNot Nothing) Then
                    _witness = value
                    _items = Nothing
                    OnPropertyChanged("Witness")
                End If
            End Set
        End Property


        '''<summary>Parameterless constructor</summary>
        Public Sub New()
        End Sub
        ''' <summary>Constructs a new FloatMovementInfo instance, with values.</summary>
        Public Sub New(ByVal floatNumber As String, _
                       ByVal cashOverShort As Decimal, _
                       ByVal lastClosingCount As Decimal, _
                       ByVal lastUsed As Date, _
                       ByVal openingCount As Decimal, _
                       ByVal topup As Decimal, _
                       ByVal skim As Decimal, _
                       ByVal startingFloat As Decimal, _
                       ByVal closingCount As Decimal, _
                       ByVal movement As Decimal, _
                       ByVal shiftRunner As String, _
                       ByVal witness As String)
            ' Stores the arguments directly, with no events and no validation; Decimal.MinValue or
            ' DATETIME_NULL passed here stay as given.
            _floatNumber = floatNumber
            _cashOverShort = cashOverShort
            _lastClosingCount = lastClosingCount
            _lastUsed = lastUsed
            _openingCount = openingCount
            _topup = topup
            _skim = skim
            _startingFloat = startingFloat
            _closingCount = closingCount
            _movement = movement
            _shiftRunner = shiftRunner
            _witness = witness
        End Sub

        ''' <summary>Constructor to populate values from the reader.</summary>
        ''' <remarks>Defaults to closing the reader after reading data.</remarks>
        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after this one record; use the two-argument form when reading
            ' several records.
            Me.New(reader, True)
        End Sub
        ''' <summary>Constructor to populate values from the reader.</summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Reads the reader's current record only. Text fields receive Nothing as their
            ' default, while amounts receive Decimal.MinValue.
            _floatNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "FloatNumber", Nothing)
            _cashOverShort = DataHelper.TryGetValueFromReader(reader, "CashOverShort", Decimal.MinValue)
            _lastClosingCount = DataHelper.TryGetValueFromReader(reader, "LastClosingCount", Decimal.MinValue)
            ' LastUsed is read with an explicit Date type and the DATETIME_NULL default, the same
            ' default that Empty assigns.
            _lastUsed = DataHelper.TryGetValueFromReader(Of Date)(reader, "LastUsed", MxConstants.DATETIME_NULL)
            _openingCount = DataHelper.TryGetValueFromReader(reader, "OpeningCount", Decimal.MinValue)
            _topup = DataHelper.TryGetValueFromReader(reader, "Topup", Decimal.MinValue)
            _skim = DataHelper.TryGetValueFromReader(reader, "Skim", Decimal.MinValue)
            _startingFloat = DataHelper.TryGetValueFromReader(reader, "StartingFloat", Decimal.MinValue)
            _closingCount = DataHelper.TryGetValueFromReader(reader, "ClosingCount", Decimal.MinValue)
            _movement = DataHelper.TryGetValueFromReader(reader, "Movement", Decimal.MinValue)
            _shiftRunner = DataHelper.TryGetValueFromReader(Of String)(reader, "ShiftRunner", Nothing)
            _witness = DataHelper.TryGetValueFromReader(Of String)(reader, "Witness", Nothing)
            ' Passing False leaves the reader open; FloatMovementInfoList depends on this inside
            ' its loop.
            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub

        ''' <summary>Constructor to populate values from a dictionary</summary>
        ''' <remarks>This is basically a copy of the reader constructor, changed to use dictionary.</remarks>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Dictionary path: text defaults to String.Empty rather than Nothing, so blank text
            ' compares differently from a reader-built row.
            _floatNumber = DataHelper.TryGetValueFromDictionary(dictionary, "FloatNumber", String.Empty)
            _cashOverShort = DataHelper.TryGetValueFromDictionary(dictionary, "CashOverShort", Decimal.MinValue)
            _lastClosingCount = DataHelper.TryGetValueFromDictionary(dictionary, "LastClosingCount", Decimal.MinValue)
            _lastUsed = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "LastUsed", MxConstants.DATETIME_NULL)
            _openingCount = DataHelper.TryGetValueFromDictionary(dictionary, "OpeningCount", Decimal.MinValue)
            _topup = DataHelper.TryGetValueFromDictionary(dictionary, "Topup", Decimal.MinValue)
            _skim = DataHelper.TryGetValueFromDictionary(dictionary, "Skim", Decimal.MinValue)
            _startingFloat = DataHelper.TryGetValueFromDictionary(dictionary, "StartingFloat", Decimal.MinValue)
            _closingCount = DataHelper.TryGetValueFromDictionary(dictionary, "ClosingCount", Decimal.MinValue)
            _movement = DataHelper.TryGetValueFromDictionary(dictionary, "Movement", Decimal.MinValue)
            _shiftRunner = DataHelper.TryGetValueFromDictionary(dictionary, "ShiftRunner", String.Empty)
            _witness = DataHelper.TryGetValueFromDictionary(dictionary, "Witness", String.Empty)
        End Sub

        ''' <summary>
        ''' Per-instance cache for Items, invalidated by every setter in this class.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>A Dictionary representation of the object.</summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Builds the dictionary once and reuses it until a setter sets _items back to
                ' Nothing.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("FloatNumber", _floatNumber)
                    _items.Add("CashOverShort", _cashOverShort)
                    _items.Add("LastClosingCount", _lastClosingCount)
                    _items.Add("LastUsed", _lastUsed)
                    _items.Add("OpeningCount", _openingCount)
                    _items.Add("Topup", _topup)
                    _items.Add("Skim", _skim)
                    _items.Add("StartingFloat", _startingFloat)
                    _items.Add("ClosingCount", _closingCount)
                    _items.Add("Movement", _movement)
                    _items.Add("ShiftRunner", _shiftRunner)
                    _items.Add("Witness", _witness)
                End If
                ' Returns the cached instance itself; the values in it are copies taken when it
                ' was built, not live links to the fields.
                Return _items
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As FloatMovementInfo
        ''' <summary>Shared read-only property returning an empty FloatMovementInfo reference.</summary>
        Public Overloads Shared ReadOnly Property Empty() As FloatMovementInfo
            Get
                ' Creates the shared placeholder on first access, using the same defaults as the
                ' dictionary constructor for text and the reader defaults for amounts and dates.
                If _empty Is Nothing Then
                    Dim emptyInstance As New FloatMovementInfo()
                    With emptyInstance
                        .FloatNumber = String.Empty
                        .CashOverShort = Decimal.MinValue
                        .LastClosingCount = Decimal.MinValue
                        .LastUsed = MxConstants.DATETIME_NULL
                        .OpeningCount = Decimal.MinValue
                        .Topup = Decimal.MinValue
                        .Skim = Decimal.MinValue
                        .StartingFloat = Decimal.MinValue
                        .ClosingCount = Decimal.MinValue
                        .Movement = Decimal.MinValue
                        .ShiftRunner = String.Empty
                        .Witness = String.Empty
                    End With
                    _empty = emptyInstance
                End If
                ' Shared by all callers, so property changes made on it affect every later reader
                ' of Empty.
                Return _empty
            End Get
        End Property

        ''' <summary>Returns a collection of PropertyInfo elements for class properties, allowing reflection on class properties.</summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' Returns the twelve properties in declaration order. This order defines the column
            ' order used by FloatMovementInfoList.CreateReader.
            Dim returnValue As New PropertyInfoCollection()
            Dim t As Type = GetType(FloatMovementInfo)
            returnValue.Add(t.GetProperty("FloatNumber"))
            returnValue.Add(t.GetProperty("CashOverShort"))
            returnValue.Add(t.GetProperty("LastClosingCount"))
            returnValue.Add(t.GetProperty("LastUsed"))
            returnValue.Add(t.GetProperty("OpeningCount"))
            returnValue.Add(t.GetProperty("Topup"))
            returnValue.Add(t.GetProperty("Skim"))
            returnValue.Add(t.GetProperty("StartingFloat"))
            returnValue.Add(t.GetProperty("ClosingCount"))
            returnValue.Add(t.GetProperty("Movement"))
            returnValue.Add(t.GetProperty("ShiftRunner"))
            returnValue.Add(t.GetProperty("Witness"))
            Return returnValue
        End Function

        ''' <summary>Returns the collection of PropertyInfo elements that should be returned by a reader.</summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Returns a newly built collection on each call, identical in content to
            ' PropertyInformation.
            Return PropertyInformation()
        End Function

#End Region

    End Class

End Namespace

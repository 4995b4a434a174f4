' Holds one day part's budget figures (a Short segment ID, a name and one Double per weekday) and
' a collection of them keyed by that segment ID. An entry is built from the current row of an
' IDataReader, an IDictionary, explicit values or a copy, and the collection reads all rows of a
' reader. Each setter drops the cached Items dictionary, and PropertyInformation supplies the
' column list that CreateReader uses. Key returns DaySegmentID, and the collection uses it to look
' entries up and to reject or skip duplicates.
Imports System.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Configuration.Xml
Imports Brinofen.Configuration.Domain
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports RENVATEC.Utilities

Namespace Labour
<Serializable()> _
Public Class LabourBudgetDayPart
    Inherits EntityBase


#Region " Private Variables "
    ''' <summary>
    ''' The reader, dictionary and Empty paths mark a missing ID as Short.MinValue, while New()
    ''' leaves it at 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _daySegmentID As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dayPartName As String
    ''' <summary>
    ''' Weekday figures start at 0.0, which is also their fallback in the reader, dictionary and
    ''' Empty paths, so an absent day and a zero day look the same.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sun As Double = 0.0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mon As Double = 0.0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tue As Double = 0.0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _wed As Double = 0.0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _thu As Double = 0.0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fri As Double = 0.0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sat As Double = 0.0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As LabourBudgetDayPart
    ''' <summary>
    ''' Cached snapshot for Items, reset to Nothing by every setter call.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
#End Region


#Region " Public Properties "
    Public Overridable Property DaySegmentID() As Short
        Get
            Return _daySegmentID
        End Get
        Set(ByVal value As Short)
            ' Any assignment clears the snapshot, but a change notice is raised only when the
            ' value differs. Changing DaySegmentID on an entry already in a
            ' LabourBudgetDayPartCollection does not move it under the new key, because
            ' KeyedCollection reads keys only when items are added or set.
            _items = Nothing
            If _daySegmentID <> value Then
                _daySegmentID = value
                OnPropertyChanged("DaySegmentID")
            End If
        End Set
    End Property

    Public Overridable Property DayPartName() As String
        Get
            Return _dayPartName
        End Get
        Set(ByVal value As String)
            _items = Nothing
            ' Nothing and an empty string compare equal here, so switching between them neither
            ' stores the new value nor notifies.
            If _dayPartName <> value Then
                _dayPartName = value
                OnPropertyChanged("DayPartName")
            End If
        End Set
    End Property

    Public Overridable Property Sun() As Double
        Get
            Return _sun
        End Get
        Set(ByVal value As Double)
            _items = Nothing
            If _sun <> value Then
                _sun = value
                OnPropertyChanged("Sun")
            End If
        End Set
    End Property

    Public Overridable Property Mon() As Double
        Get
            Return _mon
        End Get
        Set(ByVal value As Double)
            _items = Nothing
            If _mon <> value Then
                _mon = value
                OnPropertyChanged("Mon")
            End If
        End Set
    End Property

    Public Overridable Property Tue() As Double
        Get
            Return _tue
        End Get
        Set(ByVal value As Double)
            _items = Nothing
            If _tue <> value Then
                _tue = value
                OnPropertyChanged("Tue")
            End If
        End Set
    End Property

    Public Overridable Property Wed() As Double
        Get
            Return _wed
        End Get
        Set(ByVal value As Double)
            _items = Nothing
            If _wed <> value Then
                _wed = value
                OnPropertyChanged("Wed")
            End If
        End Set
    End Property

    Public Overridable Property Thu() As Double
        Get
            Return _thu
        End Get
        Set(ByVal value As Double)
            _items = Nothing
            If _thu <> value Then
                _thu = value
                OnPropertyChanged("Thu")
            End If
        End Set
    End Property

    Public Overridable Property Fri() As Double
        Get
            Return _fri
        End Get
        Set(ByVal value As Double)
            _items = Nothing
            If _fri <> value Then
                _fri = value
                OnPropertyChanged("Fri")
            End If
        End Set
    End Property

    Public Overridable Property Sat() As Double
        Get
            Return _sat
        End Get
        Set(ByVal value As Double)
            _items = Nothing
            If _sat <> value Then
                _sat = value
                OnPropertyChanged("Sat")
            End If
        End Set
    End Property

#End Region


#Region " Constructors "
    Public Sub New()
    End Sub
    Public Sub New(ByVal daySegmentID As Short, ByVal dayPartName As String, ByVal sun As Double, ByVal mon As Double, ByVal tue As Double, ByVal wed As Double, ByVal thu As Double, ByVal fri As Double, ByVal sat As Double)
        _daySegmentID = daySegmentID
        _dayPartName = dayPartName
        _sun = sun
        _mon = mon
        _tue = tue
        _wed = wed
        _thu = thu
        _fri = fri
        _sat = sat
    End Sub

    ''' <summary>
    ''' Reads the reader's current row by column name without advancing it. The ID falls back to
    ''' Short.MinValue, the name to Nothing and each weekday to 0.0. The reader is then closed
    ''' unless closeAfterRead is False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        _daySegmentID = MxDataUtility.TryGetValueFromReader(Of Short)(reader, "DaySegmentID", Short.MinValue)
        _dayPartName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "DayPartName", Nothing)
        _sun = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Sun", 0.0)
        _mon = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Mon", 0.0)
        _tue = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Tue", 0.0)
        _wed = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Wed", 0.0)
        _thu = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Thu", 0.0)
        _fri = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Fri", 0.0)
        _sat = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Sat", 0.0)


        If closeAfterRead Then reader.Close()

    End Sub
    ''' <summary>
    ''' Uses the same mapping from a dictionary, except that the name falls back to String.Empty
    ''' rather than Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _daySegmentID = MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "DaySegmentID", Short.MinValue)
        _dayPartName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "DayPartName", String.Empty)
        _sun = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Sun", 0.0)
        _mon = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Mon", 0.0)
        _tue = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Tue", 0.0)
        _wed = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Wed", 0.0)
        _thu = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Thu", 0.0)
        _fri = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Fri", 0.0)
        _sat = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Sat", 0.0)

    End Sub
    ''' <summary>
    ''' Copies through the setters, so a change notice fires for each value that differs from the
    ''' new instance's defaults. For example, a source with Sun 0.0 raises no notice for Sun, while
    ''' Mon 12.5 raises one.
    ''' </summary>
    Public Sub New(ByVal source As LabourBudgetDayPart)

        DaySegmentID = source.DaySegmentID
        DayPartName = source.DayPartName
        Sun = source.Sun
        Mon = source.Mon
        Tue = source.Tue
        Wed = source.Wed
        Thu = source.Thu
        Fri = source.Fri
        Sat = source.Sat
    End Sub
#End Region


#Region " Public Methods"
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The first access after any setter builds a fresh dictionary of the nine fields, and
            ' later accesses return that same object.
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)
                _items.Add("DaySegmentID", _daySegmentID)
                _items.Add("DayPartName", _dayPartName)
                _items.Add("Sun", _sun)
                _items.Add("Mon", _mon)
                _items.Add("Tue", _tue)
                _items.Add("Wed", _wed)
                _items.Add("Thu", _thu)
                _items.Add("Fri", _fri)
                _items.Add("Sat", _sat)

            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As LabourBudgetDayPart
        Get
            ' Creates the shared marker on first use and reuses it afterwards. DayPartName stays
            ' Nothing, because String.Empty compares equal to the new instance's Nothing. The 0.0
            ' weekday assignments match the initial values, so they raise no notices.
            If _empty Is Nothing Then
                Dim emptyInstance As New LabourBudgetDayPart

                With emptyInstance
                    .DaySegmentID = Short.MinValue
                    .DayPartName = String.Empty
                    .Sun = 0.0
                    .Mon = 0.0
                    .Tue = 0.0
                    .Wed = 0.0
                    .Thu = 0.0
                    .Fri = 0.0
                    .Sat = 0.0
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Collects the nine properties, looked up by name in this order. ReaderPropertyInformation
    ''' returns this same list for CreateReader.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        With GetType(LabourBudgetDayPart)
            result.Add(.GetProperty("DaySegmentID"))
            result.Add(.GetProperty("DayPartName"))
            result.Add(.GetProperty("Sun"))
            result.Add(.GetProperty("Mon"))
            result.Add(.GetProperty("Tue"))
            result.Add(.GetProperty("Wed"))
            result.Add(.GetProperty("Thu"))
            result.Add(.GetProperty("Fri"))
            result.Add(.GetProperty("Sat"))
        End With
        Return result
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

    ''' <summary>
    ''' Read by the collection's GetKeyForItem, so entries in a collection are unique by
    ''' DaySegmentID.
    ''' </summary>
    Public ReadOnly Property Key() As Short
        Get
            Return DaySegmentID
        End Get
    End Property
#End Region


End Class



''' <summary>
''' KeyedCollection keyed on DaySegmentID. Add and the reader constructor throw ArgumentException
''' when an entry with the same ID is already present, while AddRange skips it instead.
''' </summary>
<Serializable()> _
Public Class LabourBudgetDayPartCollection
    Inherits KeyedCollection(Of Short, LabourBudgetDayPart)


#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Function GetKeyForItem(ByVal item As LabourBudgetDayPart) As Short
        Return item.Key
    End Function

    ''' <summary>
    ''' Adds one entry per row, passing closeAfterRead as False so the reader stays open for the
    ''' loop. A repeated DaySegmentID makes MyBase.Add throw, and the Finally still closes the
    ''' reader when closeAfterRead is True and the reader is open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        Try
            Do While reader.Read
                MyBase.Add(New LabourBudgetDayPart(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function CreateReader() As MxBusinessObjectDataReader(Of LabourBudgetDayPart)

        Return New MxBusinessObjectDataReader(Of LabourBudgetDayPart)(Me, LabourBudgetDayPart.ReaderPropertyInformation)

    End Function

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Adds each item whose key is not yet present and skips the rest without error, so the first
    ''' item with a given ID wins. This also covers repeats inside rangeToAdd, because Contains sees
    ''' items added earlier in the same loop. Example: with ID 1 already present, a range with IDs
    ''' 1, 2, 2 adds only the first item with ID 2.
    ''' </summary>
    Public Overloads Sub AddRange(ByVal rangeToAdd As IList(Of LabourBudgetDayPart))

        For Each item As LabourBudgetDayPart In rangeToAdd
            If Not Me.Contains(item.Key) Then
                MyBase.Add(item)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets value to the entry for key, or to defaultValue (Nothing unless given) when the key is
    ''' absent. The result is returned only through the ByRef argument.
    ''' </summary>
    Public Overloads Sub TryGetValue(ByVal key As Short, ByRef value As LabourBudgetDayPart, Optional ByVal defaultValue As LabourBudgetDayPart = Nothing)
        If Me.Contains(key) Then
            value = Me(key)
        Else
            value = defaultValue
        End If
    End Sub

    ''' <summary>
    ''' Changes existing entity in collection
    ''' </summary>
    ''' <param name="index">Index of Item to change</param>
    ''' <param name="item">Instance of new object to save</param>
    Public Sub ChangeItem(ByVal index As Integer, ByVal item As LabourBudgetDayPart)
        ' KeyedCollection.SetItem replaces the entry at index and updates the key lookup. It
        ' throws if index is out of range or if the new item's key belongs to a different entry.
        MyBase.SetItem(index, item)
    End Sub

    ''' <summary>
    ''' Overload ... changes existing entitiy in collection
    ''' </summary>
    ''' <param name="item">Instance of new object to save</param>
    Public Sub ChangeItem(ByVal item As LabourBudgetDayPart)
        Dim index As Integer

        ' IndexOf searches by the item's Equals, not by DaySegmentID. When it returns -1, the
        ' following SetItem throws ArgumentOutOfRangeException.
        index = Me.Items.IndexOf(item)
        MyBase.SetItem(index, item)
    End Sub
    ''' <summary>
    ''' Creates a "deep" copy of the collection.  
    ''' </summary>
    ''' <returns>LabourBudgetDayPartCollection</returns>
    Public Function Copy() As LabourBudgetDayPartCollection
        Dim collection As LabourBudgetDayPartCollection

        collection = New LabourBudgetDayPartCollection

        For Each Item As LabourBudgetDayPart In Me
            ' Each entry is rebuilt by the copy constructor and added under its key, so the copy
            ' holds new objects with the same values and the same set of keys.
            collection.Add(New LabourBudgetDayPart(Item))
        Next

        Return collection
    End Function
#End Region

End Class

End Namespace

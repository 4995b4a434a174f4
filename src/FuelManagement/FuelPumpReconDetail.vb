' Holds one row of a pump reconciliation result as a change-notifying entity, and builds lists of
' such rows from a data reader. Each row carries five node fields (key, parent key, type, id,
' value) plus meter, sales and variance figures. A row is filled from the current record of an
' IDataReader, from an IDictionary, or by the full constructor; the list's reader constructor
' advances the reader and hands each record to the row constructor without closing it. Setters act
' only on a real change, drop the cached Items dictionary and raise a notification. CreateReader
' turns a list back into a reader shaped by ReaderPropertyInformation.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports System.Linq


Namespace FuelManagement

    ''' <summary>
    ''' Each column has a hidden backing field, an Overridable property with change detection, and a
    ''' reader column and Items key that share one name, so adding a column means touching every one
    ''' of those places.
    ''' </summary>
    <Serializable()> Public Class FuelPumpReconDetail
        Inherits EntityBase

'--- class private fields -----------------------------------------------

        'Keys
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nodeKey As String
        ''' <summary>
        ''' The node fields are copied exactly as read; nothing in this class checks that
        ''' ParentNodeKey matches another row's NodeKey or that NodeType has any particular value.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _parentNodeKey As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nodeType As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nodeID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nodeValue As String
        'Columns
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _closingMeter As Long
        ''' <summary>
        ''' All figures from here down are whole-number Long values that start at 0, so a stored 0
        ''' cannot be told apart from a column the reader or dictionary lacked.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _openningMeter As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tests As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sold As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tillSales As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _variance As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _varianceMTD As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _manualReading As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _varianceToManual As Long

        ''' <summary>
        ''' Created on the first read of Empty and then kept, so every caller of Empty gets this
        ''' same object.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As FuelPumpReconDetail = Nothing

        ''' <summary>
        ''' Cache behind Items, where Nothing means it must be rebuilt; every setter that really
        ''' changes a value resets it, and the constructors leave it Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object) = Nothing

        Public Overridable Property [NodeKey]() As String
            Get
                Return _nodeKey
            End Get
            Set(ByVal value As String)
                ' AndAlso binds tighter than OrElse, so the test has three cases: old Nothing and
                ' new set, both set but unequal under String.Equals, or new Nothing and old set.
                ' The first case short-circuits before _nodeKey.Equals is reached, so Equals never
                ' runs on a Nothing field. The same text again, or Nothing over Nothing, changes
                ' nothing and raises no event.
                If _nodeKey Is Nothing AndAlso Not value Is Nothing OrElse _
                        (Not value Is Nothing AndAlso Not _nodeKey.Equals(value)) OrElse _
                        (value Is Nothing AndAlso Not _nodeKey Is Nothing) Then

                    _nodeKey = value
                    ' The cache is cleared before the event fires, so a handler that reads Items
                    ' sees the new value.
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("NodeKey")
                End If
            End Set
        End Property


        Public Overridable Property [ParentNodeKey]() As String
            Get
                Return _parentNodeKey
            End Get
            Set(ByVal value As String)
                ' Same three-case test as NodeKey; String.Equals is ordinal and case-sensitive, so
                ' changing "A" to "a" counts as a change and fires the event.
                If _parentNodeKey Is Nothing AndAlso Not value Is Nothing OrElse _
                        (Not value Is Nothing AndAlso Not _parentNodeKey.Equals(value)) OrElse _
                        (value Is Nothing AndAlso Not _parentNodeKey Is Nothing) Then

                    _parentNodeKey = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("ParentNodeKey")
                End If
            End Set
        End Property


        Public Overridable Property [NodeType]() As String
            Get
                Return _nodeType
            End Get
            Set(ByVal value As String)
                If _nodeType Is Nothing AndAlso Not value Is Nothing OrElse _
                        (Not value Is Nothing AndAlso Not _nodeType.Equals(value)) OrElse _
                        (value Is Nothing AndAlso Not _nodeType Is Nothing) Then

                    _nodeType = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("NodeType")
                End If
            End Set
        End Property


        Public Overridable Property [NodeID]() As Long
            Get
                Return _nodeID
            End Get
            Set(ByVal value As Long)
                ' CObj boxes the Long, and a boxed value is never Nothing, so the first and third
                ' cases are always False and only Equals decides. Setting NodeID from 7 to 7 does
                ' nothing; from 7 to 8 stores it, clears Items and raises the event.
                If CObj(_nodeID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _nodeID.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_nodeID) Is Nothing) Then

                    _nodeID = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("NodeID")
                End If
            End Set
        End Property


        Public Overridable Property [NodeValue]() As String
            Get
                Return _nodeValue
            End Get
            Set(ByVal value As String)
                If _nodeValue Is Nothing AndAlso Not value Is Nothing OrElse _
                        (Not value Is Nothing AndAlso Not _nodeValue.Equals(value)) OrElse _
                        (value Is Nothing AndAlso Not _nodeValue Is Nothing) Then

                    _nodeValue = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("NodeValue")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Follows the NodeID pattern. Assigning Nothing to a Long property in VB stores 0, so that
        ''' assignment fires only when the current value is nonzero.
        ''' </summary>
        Public Overridable Property [ClosingMeter]() As Long
            Get
                Return _closingMeter
            End Get
            Set(ByVal value As Long)
                If CObj(_closingMeter) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _closingMeter.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_closingMeter) Is Nothing) Then

                    _closingMeter = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("ClosingMeter")
                End If
            End Set
        End Property


        ''' <summary>
        ''' The name is spelled OpenningMeter here, in the reader column, in the dictionary key, in
        ''' Items and in PropertyInformation; all of them must keep the same spelling for values to
        ''' flow through.
        ''' </summary>
        Public Overridable Property [OpenningMeter]() As Long
            Get
                Return _openningMeter
            End Get
            Set(ByVal value As Long)
                If CObj(_openningMeter) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _openningMeter.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_openningMeter) Is Nothing) Then

                    _openningMeter = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("OpenningMeter")
                End If
            End Set
        End Property


        Public Overridable Property [Tests]() As Long
            Get
                Return _tests
            End Get
            Set(ByVal value As Long)
                If CObj(_tests) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _tests.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_tests) Is Nothing) Then

                    _tests = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("Tests")
                End If
            End Set
        End Property


        Public Overridable Property [Sold]() As Long
            Get
                Return _sold
            End Get
            Set(ByVal value As Long)
                If CObj(_sold) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _sold.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_sold) Is Nothing) Then

                    _sold = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("Sold")
                End If
            End Set
        End Property


        Public Overridable Property [TillSales]() As Long
            Get
                Return _tillSales
            End Get
            Set(ByVal value As Long)
                If CObj(_tillSales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _tillSales.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_tillSales) Is Nothing) Then

                    _tillSales = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("TillSales")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Variance is stored as given, and no member here derives it from the meters or TillSales,
        ''' so a caller that changes ClosingMeter must also set Variance if the two need to agree.
        ''' </summary>
        Public Overridable Property [Variance]() As Long
            Get
                Return _variance
            End Get
            Set(ByVal value As Long)
                If CObj(_variance) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _variance.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_variance) Is Nothing) Then

                    _variance = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("Variance")
                End If
            End Set
        End Property


        Public Overridable Property [VarianceMTD]() As Long
            Get
                Return _varianceMTD
            End Get
            Set(ByVal value As Long)
                If CObj(_varianceMTD) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _varianceMTD.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_varianceMTD) Is Nothing) Then

                    _varianceMTD = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("VarianceMTD")
                End If
            End Set
        End Property

        Public Overridable Property [ManualReading]() As Long
            Get
                Return _manualReading
            End Get
            Set(ByVal value As Long)
                If CObj(_manualReading) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _manualReading.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_manualReading) Is Nothing) Then

                    _manualReading = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("ManualReading")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Like Variance, this value is stored and not computed from ManualReading.
        ''' </summary>
        Public Overridable Property [VarianceToManual]() As Long
            Get
                Return _varianceToManual
            End Get
            Set(ByVal value As Long)
                If CObj(_varianceToManual) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _varianceToManual.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_varianceToManual) Is Nothing) Then

                    _varianceToManual = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("VarianceToManual")
                End If
            End Set
        End Property



        ''' <summary>
        ''' Leaves the strings Nothing and the figures 0, which is the same state Empty ends up in.
        ''' </summary>
        Public Sub New()

            MyBase.New()

        End Sub


        ''' <summary>
        ''' Assigns the fields directly rather than through the setters, so no change event fires
        ''' and Items stays unbuilt. The arguments are positional and follow PropertyInformation's
        ''' order; swapping two Long arguments still compiles.
        ''' </summary>
        Public Sub New(ByVal [nodeKey] As String, ByVal [parentNodeKey] As String, ByVal [nodeType] As String, ByVal [nodeID] As Long, ByVal [nodeValue] As String, ByVal [closingMeter] As Long, ByVal [openningMeter] As Long, ByVal [tests] As Long, _
        ByVal [sold] As Long, ByVal [tillSales] As Long, ByVal [variance] As Long, ByVal [varianceMTD] As Long, ByVal [manualReading] As Long, ByVal [varianceToManual] As Long)
            MyBase.New()

            _nodeKey = [nodeKey]
            _parentNodeKey = [parentNodeKey]
            _nodeType = [nodeType]
            _nodeID = [nodeID]
            _nodeValue = [nodeValue]
            _closingMeter = [closingMeter]
            _openningMeter = [openningMeter]
            _tests = [tests]
            _sold = [sold]
            _tillSales = [tillSales]
            _variance = [variance]
            _varianceMTD = [varianceMTD]
            _manualReading = [manualReading]
            _varianceToManual = [varianceToManual]
        End Sub

        ''' <summary>
        ''' Closes the reader after copying its current row, so it suits a single-row result. The
        ''' caller must already have positioned the reader with Read.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Copies only the current record and never calls Read. The last argument of each
        ''' TryGetValueFromReader call is the fallback passed for that column: Nothing for text, 0
        ''' for figures. Pass False when more rows follow, as the list constructor does.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            _nodeKey = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NodeKey", Nothing)
            _parentNodeKey = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ParentNodeKey", Nothing)
            _nodeType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NodeType", Nothing)
            _nodeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "NodeID", 0)
            _nodeValue = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NodeValue", Nothing)
            _closingMeter = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ClosingMeter", 0)
            _openningMeter = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "OpenningMeter", 0)
            _tests = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "Tests", 0)
            _sold = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "Sold", 0)
            _tillSales = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "TillSales", 0)
            _variance = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "Variance", 0)
            _varianceMTD = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "VarianceMTD", 0)
            _manualReading = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ManualReading", 0)
            _varianceToManual = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "VarianceToManual", 0)
            ' The close comes only after every column has been copied, and it ends use of that
            ' reader for the caller too.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' The keys match the reader column names and the Items keys, and Items returns a
        ''' Dictionary, which implements IDictionary, so an Items dictionary can be passed here.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            _nodeKey = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NodeKey", Nothing)
            _parentNodeKey = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ParentNodeKey", Nothing)
            _nodeType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NodeType", Nothing)
            _nodeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "NodeID", 0)
            _nodeValue = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NodeValue", Nothing)
            _closingMeter = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ClosingMeter", 0)
            _openningMeter = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "OpenningMeter", 0)
            _tests = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "Tests", 0)
            _sold = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "Sold", 0)
            _tillSales = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "TillSales", 0)
            _variance = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "Variance", 0)
            _varianceMTD = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "VarianceMTD", 0)
            _manualReading = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ManualReading", 0)
            _varianceToManual = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "VarianceToManual", 0)
        End Sub

        ''' <summary>
        ''' Builds the dictionary once, boxing the Long fields, and returns that same object until a
        ''' setter clears it. Editing the returned dictionary changes the cache but not the fields.
        ''' Its fourteen keys are added in PropertyInformation's order.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New System.Collections.Generic.Dictionary(Of String, Object)
                    _items.Add("NodeKey", _nodeKey)
                    _items.Add("ParentNodeKey", _parentNodeKey)
                    _items.Add("NodeType", _nodeType)
                    _items.Add("NodeID", _nodeID)
                    _items.Add("NodeValue", _nodeValue)
                    _items.Add("ClosingMeter", _closingMeter)
                    _items.Add("OpenningMeter", _openningMeter)
                    _items.Add("Tests", _tests)
                    _items.Add("Sold", _sold)
                    _items.Add("TillSales", _tillSales)
                    _items.Add("Variance", _variance)
                    _items.Add("VarianceMTD", _varianceMTD)
                    _items.Add("ManualReading", _manualReading)
                    _items.Add("VarianceToManual", _varianceToManual)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Each assignment below repeats a fresh instance's starting value (Nothing for strings,
        ''' and 0 for Long because Nothing converts to 0), so no setter passes its test and no event
        ''' fires. A setter call on the returned object changes the one shared instance that every
        ''' caller sees.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As FuelPumpReconDetail
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New FuelPumpReconDetail
                    With emptyInstance
                        .NodeKey = Nothing
                        .ParentNodeKey = Nothing
                        .NodeType = Nothing
                        .NodeID = Nothing
                        .NodeValue = Nothing
                        .ClosingMeter = Nothing
                        .OpenningMeter = Nothing
                        .Tests = Nothing
                        .Sold = Nothing
                        .TillSales = Nothing
                        .Variance = Nothing
                        .VarianceMTD = Nothing
                        .ManualReading = Nothing
                        .VarianceToManual = Nothing
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection on every call, and the order of the Add calls sets the column
        ''' order of readers made by CreateReader. GetProperty matches public property names exactly
        ''' and returns Nothing when no property has that name, so a renamed property needs its
        ''' string here updated too.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim pic As New PropertyInfoCollection
            Dim t As Type = GetType(FuelPumpReconDetail)

            pic.Add(t.GetProperty("NodeKey"))
            pic.Add(t.GetProperty("ParentNodeKey"))
            pic.Add(t.GetProperty("NodeType"))
            pic.Add(t.GetProperty("NodeID"))
            pic.Add(t.GetProperty("NodeValue"))
            pic.Add(t.GetProperty("ClosingMeter"))
            pic.Add(t.GetProperty("OpenningMeter"))
            pic.Add(t.GetProperty("Tests"))
            pic.Add(t.GetProperty("Sold"))
            pic.Add(t.GetProperty("TillSales"))
            pic.Add(t.GetProperty("Variance"))
            pic.Add(t.GetProperty("VarianceMTD"))
            pic.Add(t.GetProperty("ManualReading"))
            pic.Add(t.GetProperty("VarianceToManual"))
            Return pic
        End Function

        ''' <summary>
        ''' Returns a fresh collection with the same properties and order as PropertyInformation;
        ''' CreateReader uses this one, so it decides the reader's columns.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class

    ''' <summary>
    ''' A list of rows that can be filled straight from a multi-row reader and turned back into a
    ''' reader or into a list of the base type.
    ''' </summary>
    <Serializable()> Public Class FuelPumpReconDetailList
        Inherits List(Of FuelPumpReconDetail)

        Public Sub New()
            MyBase.new()
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Calls Read until it returns False and passes False to each row constructor, so the
        ''' reader stays open between rows. An empty result leaves the list empty. The Finally block
        ''' also runs when a row throws, but it closes the reader only when closeAfterRead is True
        ''' and the reader is still open.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            Try
                While reader.Read

                    Me.Add(New FuelPumpReconDetail(reader, False))
                End While
            Finally
                If reader.IsClosed = False Then
                    If closeAfterRead Then reader.Close()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' ToArray copies the row references, so the new list holds the same row objects, but
        ''' adding or removing entries in it does not change this list.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray)
        End Function

        ''' <summary>
        ''' The returned reader serves this list's rows, using the properties from
        ''' ReaderPropertyInformation as its columns and in that order.
        ''' </summary>
        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of FuelPumpReconDetail)
            Return New MxBusinessObjectDataReader(Of FuelPumpReconDetail)(Me, FuelPumpReconDetail.ReaderPropertyInformation)
        End Function
    End Class

End Namespace

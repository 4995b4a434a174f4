' Holds one row of a tank reconciliation result as a change-notifying entity: the same five node
' fields as the pump rows, plus dip, delivery, sales and variance figures. A row comes from the
' current record of an IDataReader, from an IDictionary, or from the full constructor, and all
' three set the fields directly. Property setters act only on a real change, clear the cached
' Items dictionary, then raise the notification. Items is rebuilt from the fields on its next
' read, and PropertyInformation names the properties in a fixed order.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain


Namespace FuelManagement

    ''' <summary>
    ''' Each column here has a hidden backing field, an Overridable property with change detection,
    ''' and a reader column and Items key that share its name, so adding a column means editing
    ''' every one of them.
    ''' </summary>
    <Serializable()> Public Class FuelTankReconDetail
        Inherits EntityBase

        '--- class private fields -----------------------------------------------

        'Keys
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nodeKey As String
        ''' <summary>
        ''' The node fields are kept exactly as supplied; nothing here checks that ParentNodeKey
        ''' refers to another row.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _parentNodeKey As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nodeType As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nodeID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _nodeValue As String
        'Columns

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _openingDip As String
        ''' <summary>
        ''' OpeningDip, just above, and ActualDip are String while ExpectedDip and the other figures
        ''' are Long. The two dip readings therefore keep the source text and compare by exact text,
        ''' not by number, so "1200" and "1200.0" count as different.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _deliveries As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sales As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _expectedDip As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _actualDip As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _variance As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _varianceMTD As Long

        ''' <summary>
        ''' Created on the first read of Empty, then handed to every later caller.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As FuelTankReconDetail = Nothing

        ''' <summary>
        ''' Cache behind Items, where Nothing means it is stale or not yet built.
        ''' </summary>
        Private _items As Dictionary(Of String, Object) = Nothing

        Public Overridable Property [NodeKey]() As String
            Get
                Return _nodeKey
            End Get
            Set(ByVal value As String)
                ' With AndAlso evaluated before OrElse, the test has three cases: Nothing to text,
                ' text to different text, or text to Nothing. The first clause covers a Nothing
                ' field, so _nodeKey.Equals runs only when _nodeKey is set. The same value again,
                ' or Nothing over Nothing, skips the update and the event.
                If _nodeKey Is Nothing AndAlso Not value Is Nothing OrElse _
                        (Not value Is Nothing AndAlso Not _nodeKey.Equals(value)) OrElse _
                        (value Is Nothing AndAlso Not _nodeKey Is Nothing) Then

                    _nodeKey = value
                    ' The cache is cleared before the event fires, so a handler that reads Items
                    ' during the event sees the new value.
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
                ' CObj boxes each Long and a box is never Nothing, so the outer clauses are always
                ' False and Equals alone decides: 40 to 40 is ignored, while 40 to 41 stores the
                ' value, clears Items and raises the event.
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

        Public Overridable Property [OpeningDip]() As String
            Get
                Return _openingDip
            End Get
            Set(ByVal value As String)
                ' The text compare is ordinal and case-sensitive, so " 500" with a leading space
                ' differs from "500" and fires a change.
                If _openingDip Is Nothing AndAlso Not value Is Nothing OrElse _
                        (Not value Is Nothing AndAlso Not _openingDip.Equals(value)) OrElse _
                        (value Is Nothing AndAlso Not _openingDip Is Nothing) Then

                    _openingDip = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("OpeningDip")
                End If
            End Set
        End Property


        Public Overridable Property [Deliveries]() As Long
            Get
                Return _deliveries
            End Get
            Set(ByVal value As Long)
                If CObj(_deliveries) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _deliveries.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_deliveries) Is Nothing) Then

                    _deliveries = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("Deliveries")
                End If
            End Set
        End Property


        Public Overridable Property [Sales]() As Long
            Get
                Return _sales
            End Get
            Set(ByVal value As Long)
                If CObj(_sales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _sales.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_sales) Is Nothing) Then

                    _sales = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("Sales")
                End If
            End Set
        End Property


        ''' <summary>
        ''' ExpectedDip is stored as supplied; nothing here computes it from OpeningDip, Deliveries
        ''' and Sales, so changing one of those leaves it as it was.
        ''' </summary>
        Public Overridable Property [ExpectedDip]() As Long
            Get
                Return _expectedDip
            End Get
            Set(ByVal value As Long)
                If CObj(_expectedDip) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                        (Not CObj(value) Is Nothing AndAlso Not _expectedDip.Equals(value)) OrElse _
                        (CObj(value) Is Nothing AndAlso Not CObj(_expectedDip) Is Nothing) Then

                    _expectedDip = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("ExpectedDip")
                End If
            End Set
        End Property


        Public Overridable Property [ActualDip]() As String
            Get
                Return _actualDip
            End Get
            Set(ByVal value As String)
                If _actualDip Is Nothing AndAlso Not value Is Nothing OrElse _
                        (Not value Is Nothing AndAlso Not _actualDip.Equals(value)) OrElse _
                        (value Is Nothing AndAlso Not _actualDip Is Nothing) Then

                    _actualDip = value
                    ' reset items
                    _items = Nothing
                    OnPropertyChanged("ActualDip")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Variance is also stored rather than derived from ExpectedDip and ActualDip, so a caller
        ''' that changes either dip must set Variance too if it must agree.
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


        ''' <summary>
        ''' Strings start as Nothing and figures as 0, the state Empty also ends in.
        ''' </summary>
        Public Sub New()

            MyBase.New()

        End Sub


        ''' <summary>
        ''' Sets the fields directly, so no event fires and Items stays unbuilt. The twelve
        ''' positional arguments follow PropertyInformation's order, with openingDip and actualDip
        ''' as String among the Long arguments.
        ''' </summary>
        Public Sub New(ByVal [nodeKey] As String, ByVal [parentNodeKey] As String, ByVal [nodeType] As String, ByVal [nodeID] As Long, ByVal [nodeValue] As String, ByVal [openingDip] As String, ByVal [deliveries] As Long, _
        ByVal [sales] As Long, ByVal [expectedDip] As Long, ByVal [actualDip] As String, ByVal [variance] As Long, ByVal [varianceMTD] As Long)
            MyBase.New()

            _nodeKey = [nodeKey]
            _parentNodeKey = [parentNodeKey]
            _nodeType = [nodeType]
            _nodeID = [nodeID]
            _nodeValue = [nodeValue]
            _openingDip = [openingDip]
            _deliveries = [deliveries]
            _sales = [sales]
            _expectedDip = [expectedDip]
            _actualDip = [actualDip]
            _variance = [variance]
            _varianceMTD = [varianceMTD]

        End Sub

        ''' <summary>
        ''' Closes the reader after copying its current row; for a multi-row read, use the overload
        ''' with closeAfterRead set to False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Copies the current record only and never calls Read. The last argument of each call is
        ''' the fallback passed for that column, Nothing for text and 0 for figures. Column names
        ''' must match these strings exactly as written.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            _nodeKey = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NodeKey", Nothing)
            _parentNodeKey = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ParentNodeKey", Nothing)
            _nodeType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NodeType", Nothing)
            _nodeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "NodeID", 0)
            _nodeValue = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NodeValue", Nothing)
            _openingDip = MxDataUtility.TryGetValueFromReader(Of String)(reader, "OpeningDip", Nothing)
            _deliveries = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "Deliveries", 0)
            _sales = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "Sales", 0)
            _expectedDip = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ExpectedDip", 0)
            _actualDip = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ActualDip", Nothing)
            _variance = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "Variance", 0)
            _varianceMTD = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "VarianceMTD", 0)
            ' The reader is closed only after all twelve columns are copied.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Uses the same key names as Items, and a Dictionary(Of String, Object) implements
        ''' IDictionary, so an Items dictionary is accepted here.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            _nodeKey = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NodeKey", Nothing)
            _parentNodeKey = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ParentNodeKey", Nothing)
            _nodeType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NodeType", Nothing)
            _nodeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "NodeID", 0)
            _nodeValue = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NodeValue", Nothing)
            _openingDip = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "OpeningDip", Nothing)
            _deliveries = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "Deliveries", 0)
            _sales = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "Sales", 0)
            _expectedDip = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ExpectedDip", 0)
            _actualDip = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ActualDip", Nothing)
            _variance = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "Variance", 0)
            _varianceMTD = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "VarianceMTD", 0)
        End Sub

        ''' <summary>
        ''' Built once from the fields, with the Long values boxed, and returned as the same object
        ''' until a setter resets it. Edits to the returned dictionary do not reach the fields. It
        ''' holds twelve entries.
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
                    _items.Add("OpeningDip", _openingDip)
                    _items.Add("Deliveries", _deliveries)
                    _items.Add("Sales", _sales)
                    _items.Add("ExpectedDip", _expectedDip)
                    _items.Add("ActualDip", _actualDip)
                    _items.Add("Variance", _variance)
                    _items.Add("VarianceMTD", _varianceMTD)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Each assignment repeats a fresh instance's starting value (Nothing for strings, and 0
        ''' for Long because Nothing converts to 0), so no setter fires. The object is stored in the
        ''' shared field, so a setter call on it changes the instance every caller of Empty
        ''' receives.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As FuelTankReconDetail
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New FuelTankReconDetail
                    With emptyInstance
                        .NodeKey = Nothing
                        .ParentNodeKey = Nothing
                        .NodeType = Nothing
                        .NodeID = Nothing
                        .NodeValue = Nothing
                        .OpeningDip = Nothing
                        .Deliveries = Nothing
                        .Sales = Nothing
                        .ExpectedDip = Nothing
                        .ActualDip = Nothing
                        .Variance = Nothing
                        .VarianceMTD = Nothing
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection on every call, and the order of the Add calls fixes the property
        ''' order. GetProperty returns Nothing for a name that matches no public property, so these
        ''' strings must follow any rename.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim pic As New PropertyInfoCollection
            Dim t As Type = GetType(FuelTankReconDetail)

            pic.Add(t.GetProperty("NodeKey"))
            pic.Add(t.GetProperty("ParentNodeKey"))
            pic.Add(t.GetProperty("NodeType"))
            pic.Add(t.GetProperty("NodeID"))
            pic.Add(t.GetProperty("NodeValue"))
            pic.Add(t.GetProperty("OpeningDip"))
            pic.Add(t.GetProperty("Deliveries"))
            pic.Add(t.GetProperty("Sales"))
            pic.Add(t.GetProperty("ExpectedDip"))
            pic.Add(t.GetProperty("ActualDip"))
            pic.Add(t.GetProperty("Variance"))
            pic.Add(t.GetProperty("VarianceMTD"))
            Return pic
        End Function

        ''' <summary>
        ''' Returns a fresh collection with the same properties and order as PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function


    End Class


End Namespace

' Holds one row of five values (two integer counters, a Double total and two strings), built from
' arguments, the current IDataReader row, or an IDictionary. Both the reader and the dictionary
' paths use 0, 0.0 and Nothing as fallbacks. Items lazily snapshots the fields in the same order
' that PropertyInformation lists the properties. Empty returns one shared instance whose values
' equal those of a newly constructed object.
Imports System.Xml.Serialization

Namespace DALSAVEX
    ''' <summary>
    ''' Petty-cash paid-in or paid-out row. A setter acts only when the value really differs: it
    ''' drops the cached Items dictionary so the next read rebuilds it, then raises a change.
    ''' </summary>
    <Serializable()> Public Class PaidInOutTransaction
        Inherits Brinofen.Common.Domain.EntityBase


#Region "private members"
        ''' <summary>
        ''' Hidden from debugger windows so only the matching property shows.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _count As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pettyCashTypeID As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _totalAmount As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _gLAccountNumber As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _reason As String
        ''' <summary>
        ''' Lazily built snapshot used by Items; each setter resets it to Nothing when a value
        ''' changes.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
#End Region

#Region "public properties"
        Public Overridable Property Count() As Int32
            Get
                Return _count
            End Get
            Set(ByVal value As Int32)
                ' Integer comparison with =, so assigning the current value raises nothing.
                If Not _count = value Then
                    _count = value
                    _items = Nothing
                    OnPropertyChanged("Count")
                End If
            End Set
        End Property

        Public Overridable Property PettyCashTypeID() As Int32
            Get
                Return _pettyCashTypeID
            End Get
            Set(ByVal value As Int32)
                If Not _pettyCashTypeID = value Then
                    _pettyCashTypeID = value
                    _items = Nothing
                    OnPropertyChanged("PettyCashTypeID")
                End If
            End Set
        End Property

        Public Overridable Property TotalAmount() As Double
            Get
                Return _totalAmount
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN, so assigning NaN twice raises one
                ' notification rather than one per assignment as = would. It also treats 0.0 and
                ' -0.0 as equal, so switching between them is ignored.
                If Not _totalAmount.Equals(value) Then
                    _totalAmount = value
                    _items = Nothing
                    OnPropertyChanged("TotalAmount")
                End If
            End Set
        End Property

        Public Overridable Property GLAccountNumber() As String
            Get
                Return _gLAccountNumber
            End Get
            Set(ByVal value As String)
                ' Short-circuit clauses keep Equals from running on a Nothing field. The
                ' comparison is ordinal and case-sensitive, so "abc" to "ABC" counts as a change.
                If (_gLAccountNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _gLAccountNumber.Equals(value)) OrElse (value Is Nothing AndAlso _gLAccountNumber IsNot Nothing) Then
                    _gLAccountNumber = value
                    _items = Nothing
                    OnPropertyChanged("GLAccountNumber")
                End If
            End Set
        End Property

        Public Overridable Property Reason() As String
            Get
                Return _reason
            End Get
            Set(ByVal value As String)
                If (_reason Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _reason.Equals(value)) OrElse (value Is Nothing AndAlso _reason IsNot Nothing) Then
                    _reason = value
                    _items = Nothing
                    OnPropertyChanged("Reason")
                End If
            End Set
        End Property
#End Region

#Region "public methods"

        ''' <summary>
        ''' Fields start at 0, 0.0 and Nothing, which are the same values Empty ends up with.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a PaidInOutTransaction with given values.  This constructor does not initialize 
        ''' default values.
        ''' </summary>
        Public Sub New(ByVal count As Int32, _
        ByVal pettyCashTypeID As Int32, _
        ByVal totalAmount As Double, _
        ByVal gLAccountNumber As String, _
        ByVal reason As String)

            ' Direct field writes: no change notifications, and Nothing strings are kept as given.
            MyBase.New()

            Me._count = count
            Me._pettyCashTypeID = pettyCashTypeID
            Me._totalAmount = totalAmount
            Me._gLAccountNumber = gLAccountNumber
            Me._reason = reason

        End Sub

        ''' <summary>
        ''' Closes the reader after this single row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads the current row only; the caller must already have called Read. Closing is skipped
        ''' when the list constructor passes False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Me.New()

            Me._count = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Int32)(reader, "Count", 0)
            Me._pettyCashTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Int32)(reader, "PettyCashTypeID", 0)
            Me._totalAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalAmount", 0.0)
            Me._gLAccountNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "GLAccountNumber", Nothing)
            Me._reason = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Reason", Nothing)
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Uses the same fallbacks as the reader path, so a missing key gives the same value
        ''' whichever source built the object.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me.New()

            Me._count = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "Count", 0)
            Me._pettyCashTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "PettyCashTypeID", 0)
            Me._totalAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalAmount", 0.0)
            Me._gLAccountNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "GLAccountNumber", Nothing)
            Me._reason = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Reason", Nothing)
        End Sub

        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Rebuilt after construction or after any setter cleared the cache.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("Count", _count)
                    _items.Add("PettyCashTypeID", _pettyCashTypeID)
                    _items.Add("TotalAmount", _totalAmount)
                    _items.Add("GLAccountNumber", _gLAccountNumber)
                    _items.Add("Reason", _reason)
                End If
                ' The same dictionary instance is returned until the next real property change.
                Return _items
            End Get
        End Property
#End Region

#Region "public shared techniques"

        ''' <summary>
        ''' New collection on each call. A property name that no longer exists makes GetProperty add
        ''' Nothing.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim pInfoColl As New RENVATEC.Utilities.PropertyInfoCollection
            Dim pInfoType As Type = GetType(PaidInOutTransaction)

            pInfoColl.Add(pInfoType.GetProperty("Count"))
            pInfoColl.Add(pInfoType.GetProperty("PettyCashTypeID"))
            pInfoColl.Add(pInfoType.GetProperty("TotalAmount"))
            pInfoColl.Add(pInfoType.GetProperty("GLAccountNumber"))
            pInfoColl.Add(pInfoType.GetProperty("Reason"))
            Return pInfoColl
        End Function

        ''' <summary>
        ''' Identical to PropertyInformation, so reader columns follow the same five-property order.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

#Region "shared members"
        ''' <summary>
        ''' Single instance shared by every caller of Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As PaidInOutTransaction
#End Region

#Region "shared properties"

        Public Shared ReadOnly Property Empty() As PaidInOutTransaction
            Get
                If _empty Is Nothing Then
                    ' Every assignment here equals the fresh instance's value (Count 0,
                    ' TotalAmount 0.0, strings Nothing), so no setter detects a change and no
                    ' notification fires.
                    Dim emptyInstance As New PaidInOutTransaction
                    With emptyInstance
                        .Count = 0
                        .PettyCashTypeID = 0
                        .TotalAmount = 0.0
                        .GLAccountNumber = Nothing
                        .Reason = Nothing
                    End With
                    _empty = emptyInstance
                End If
                ' The shared instance stays writable, so changing it affects every later caller.
                Return _empty
            End Get
        End Property
#End Region

    End Class
End Namespace

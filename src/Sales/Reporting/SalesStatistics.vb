' Holds one record of ten sales totals as Double values and fills it from constructor arguments, a
' DataRow, the current record of an IDataReader or an IDictionary, reading each source by the same
' ten names. Property setters store a value only when it differs, discard the cached Items
' dictionary so the next read rebuilds it, and call OnPropertyChanged. PropertyInformation lists
' the same ten properties by reflection in the order Items uses, and SalesStatisticsList passes
' that list to the MxBusinessObjectDataReader it creates over its items. SalesStatisticsList
' builds itself from a reader or a DataTable by calling the single-record constructors once per
' record.
Imports System
Imports System.Data
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports System.Reflection

Namespace Sales.Reporting
    ''' <summary>
    ''' Serializable entity whose ten Double totals are kept in private fields; the Items dictionary
    ''' is a lazily built view of those fields, not a second store.
    ''' </summary>
    <Serializable()> _
    Public Class SalesStatistics
        Inherits Brinofen.Common.Domain.EntityBase

        ''' <summary>
        ''' All fields keep their initializer value of 0; Empty builds its shared instance through
        ''' this constructor.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Arguments are written straight to the backing fields, not through the setters, so no
        ''' change notification is raised and the Items cache, still Nothing at this point, is
        ''' unaffected.
        ''' </summary>
        Public Sub New(ByVal totalCheck As Double, ByVal activateReload As Double, ByVal zeroSaleChecks As Double, ByVal voidClosedChecks As Double, ByVal uncountedChecks As Double, ByVal returnedChecks As Double, ByVal withdrawalChecks As Double, ByVal countedChecks As Double, ByVal netQuantitySales As Double, ByVal aTNet As Double)
            ' Values Passed In
            Me._totalCheck = totalCheck
            Me._activateReload = activateReload
            Me._zeroSaleChecks = zeroSaleChecks
            Me._voidClosedChecks = voidClosedChecks
            Me._uncountedChecks = uncountedChecks
            Me._returnedChecks = returnedChecks
            Me._withdrawalChecks = withdrawalChecks
            Me._countedChecks = countedChecks
            Me._netQuantitySales = netQuantitySales
            Me._aTNet = aTNet

        End Sub

        ''' <summary>
        ''' Each column is looked up by name with 0 passed as the fallback argument, so the column
        ''' names here must match those used by the reader and dictionary constructors and by Items.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            ' init from DB
            Me._totalCheck = Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "TotalCheck", 0)
            Me._activateReload = Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "ActivateReload", 0)
            Me._zeroSaleChecks = Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "ZeroSaleChecks", 0)
            Me._voidClosedChecks = Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "VoidClosedChecks", 0)
            Me._uncountedChecks = Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "UncountedChecks", 0)
            Me._returnedChecks = Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "ReturnedChecks", 0)
            Me._withdrawalChecks = Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "WithdrawalChecks", 0)
            Me._countedChecks = Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "CountedChecks", 0)
            Me._netQuantitySales = Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "NetQuantitySales", 0)
            Me._aTNet = Common.Data.DataHelper.TryGetValueFromRow(Of Double)(row, "ATNet", 0)

        End Sub

        ''' <summary>
        ''' Closes the reader after one record is read, so it suits only a reader that yields a
        ''' single row; lists pass False instead.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)

        End Sub

        ''' <summary>
        ''' Reads the reader's current record only, so the caller must already have called Read;
        ''' this constructor never advances the reader itself.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' init from DB
            Me._totalCheck = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "TotalCheck", 0)
            Me._activateReload = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "ActivateReload", 0)
            Me._zeroSaleChecks = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "ZeroSaleChecks", 0)
            Me._voidClosedChecks = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "VoidClosedChecks", 0)
            Me._uncountedChecks = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "UncountedChecks", 0)
            Me._returnedChecks = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "ReturnedChecks", 0)
            Me._withdrawalChecks = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "WithdrawalChecks", 0)
            Me._countedChecks = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "CountedChecks", 0)
            Me._netQuantitySales = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "NetQuantitySales", 0)
            Me._aTNet = Common.Data.DataHelper.TryGetValueFromReader(Of Double)(reader, "ATNet", 0)

            ' When False the reader stays open, which lets SalesStatisticsList keep looping over
            ' further records with the same reader.
            If closeAfterRead Then
                reader.Close()

            End If
        End Sub

        ''' <summary>
        ''' Same ten keys and the same 0 fallback argument as the row and reader constructors.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me._totalCheck = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalCheck", 0)
            Me._activateReload = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ActivateReload", 0)
            Me._zeroSaleChecks = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ZeroSaleChecks", 0)
            Me._voidClosedChecks = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "VoidClosedChecks", 0)
            Me._uncountedChecks = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "UncountedChecks", 0)
            Me._returnedChecks = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ReturnedChecks", 0)
            Me._withdrawalChecks = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "WithdrawalChecks", 0)
            Me._countedChecks = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CountedChecks", 0)
            Me._netQuantitySales = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "NetQuantitySales", 0)
            Me._aTNet = Common.Data.DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ATNet", 0)

        End Sub

        ''' <summary>
        ''' Cache for Items; Nothing means it must be rebuilt, and every setter resets it to Nothing
        ''' when it stores a new value.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' Built on first read as a snapshot of the ten fields and then reused; because it holds
        ''' boxed copies, writing into the returned dictionary does not change the fields or raise
        ''' any notification.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                If Me._items Is Nothing Then
                    Me._items = New System.Collections.Generic.Dictionary(Of String, Object)
                    Me._items.Add("TotalCheck", Me._totalCheck)
                    Me._items.Add("ActivateReload", Me._activateReload)
                    Me._items.Add("ZeroSaleChecks", Me._zeroSaleChecks)
                    Me._items.Add("VoidClosedChecks", Me._voidClosedChecks)
                    Me._items.Add("UncountedChecks", Me._uncountedChecks)
                    Me._items.Add("ReturnedChecks", Me._returnedChecks)
                    Me._items.Add("WithdrawalChecks", Me._withdrawalChecks)
                    Me._items.Add("CountedChecks", Me._countedChecks)
                    Me._items.Add("NetQuantitySales", Me._netQuantitySales)
                    Me._items.Add("ATNet", Me._aTNet)
                End If

                Return Me._items
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _totalCheck As Double = 0
        Public Overridable Property TotalCheck() As Double
            Get
                Return Me._totalCheck

            End Get
            Set(ByVal value As Double)
                ' A boxed Double is never Nothing, so the first and third clauses are always False
                ' and the test comes down to Not _totalCheck.Equals(value); with the field at 5,
                ' setting 5 does nothing, while setting 6 stores 6, clears the Items cache and
                ' raises the event. Double.Equals treats NaN as equal to NaN, so NaN over NaN
                ' raises no event either.
                If CObj(Me._totalCheck) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                       Not CObj(value) Is Nothing AndAlso Not Me._totalCheck.Equals(value) OrElse _
                       CObj(value) Is Nothing AndAlso Not CObj(Me._totalCheck) Is Nothing Then

                    Me._totalCheck = value
                    ' Clearing the cache before notifying means a handler that reads Items during
                    ' the event already sees the new value.
                    Me._items = Nothing
                    Me.OnPropertyChanged("TotalCheck")

                End If
            End Set

        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _activateReload As Double = 0
        Public Overridable Property ActivateReload() As Double
            Get
                Return Me._activateReload

            End Get
            Set(ByVal value As Double)
                ' Same equality test as TotalCheck; every setter below follows this pattern,
                ' differing only in field and property name.
                If CObj(Me._activateReload) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                       Not CObj(value) Is Nothing AndAlso Not Me._activateReload.Equals(value) OrElse _
                       CObj(value) Is Nothing AndAlso Not CObj(Me._activateReload) Is Nothing Then

                    Me._activateReload = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ActivateReload")

                End If
            End Set

        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _zeroSaleChecks As Double = 0
        Public Overridable Property ZeroSaleChecks() As Double
            Get
                Return Me._zeroSaleChecks

            End Get
            Set(ByVal value As Double)
                If CObj(Me._zeroSaleChecks) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                       Not CObj(value) Is Nothing AndAlso Not Me._zeroSaleChecks.Equals(value) OrElse _
                       CObj(value) Is Nothing AndAlso Not CObj(Me._zeroSaleChecks) Is Nothing Then

                    Me._zeroSaleChecks = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ZeroSaleChecks")

                End If
            End Set

        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _voidClosedChecks As Double = 0
        Public Overridable Property VoidClosedChecks() As Double
            Get
                Return Me._voidClosedChecks

            End Get
            Set(ByVal value As Double)
                If CObj(Me._voidClosedChecks) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                       Not CObj(value) Is Nothing AndAlso Not Me._voidClosedChecks.Equals(value) OrElse _
                       CObj(value) Is Nothing AndAlso Not CObj(Me._voidClosedChecks) Is Nothing Then

                    Me._voidClosedChecks = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("VoidClosedChecks")

                End If
            End Set

        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _uncountedChecks As Double = 0
        Public Overridable Property UncountedChecks() As Double
            Get
                Return Me._uncountedChecks

            End Get
            Set(ByVal value As Double)
                If CObj(Me._uncountedChecks) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                       Not CObj(value) Is Nothing AndAlso Not Me._uncountedChecks.Equals(value) OrElse _
                       CObj(value) Is Nothing AndAlso Not CObj(Me._uncountedChecks) Is Nothing Then

                    Me._uncountedChecks = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("UncountedChecks")

                End If
            End Set

        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _returnedChecks As Double = 0
        Public Overridable Property ReturnedChecks() As Double
            Get
                Return Me._returnedChecks

            End Get
            Set(ByVal value As Double)
                If CObj(Me._returnedChecks) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                       Not CObj(value) Is Nothing AndAlso Not Me._returnedChecks.Equals(value) OrElse _
                       CObj(value) Is Nothing AndAlso Not CObj(Me._returnedChecks) Is Nothing Then

                    Me._returnedChecks = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ReturnedChecks")

                End If
            End Set

        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _withdrawalChecks As Double = 0
        Public Overridable Property WithdrawalChecks() As Double
            Get
                Return Me._withdrawalChecks

            End Get
            Set(ByVal value As Double)
                If CObj(Me._withdrawalChecks) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                       Not CObj(value) Is Nothing AndAlso Not Me._withdrawalChecks.Equals(value) OrElse _
                       CObj(value) Is Nothing AndAlso Not CObj(Me._withdrawalChecks) Is Nothing Then

                    Me._withdrawalChecks = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("WithdrawalChecks")

                End If
            End Set

        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _countedChecks As Double = 0
        Public Overridable Property CountedChecks() As Double
            Get
                Return Me._countedChecks

            End Get
            Set(ByVal value As Double)
                If CObj(Me._countedChecks) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                       Not CObj(value) Is Nothing AndAlso Not Me._countedChecks.Equals(value) OrElse _
                       CObj(value) Is Nothing AndAlso Not CObj(Me._countedChecks) Is Nothing Then

                    Me._countedChecks = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("CountedChecks")

                End If
            End Set

        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _netQuantitySales As Double = 0
        Public Overridable Property NetQuantitySales() As Double
            Get
                Return Me._netQuantitySales

            End Get
            Set(ByVal value As Double)
                If CObj(Me._netQuantitySales) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                       Not CObj(value) Is Nothing AndAlso Not Me._netQuantitySales.Equals(value) OrElse _
                       CObj(value) Is Nothing AndAlso Not CObj(Me._netQuantitySales) Is Nothing Then

                    Me._netQuantitySales = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("NetQuantitySales")

                End If
            End Set

        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _aTNet As Double = 0
        Public Overridable Property ATNet() As Double
            Get
                Return Me._aTNet

            End Get
            Set(ByVal value As Double)
                ' The name passed to OnPropertyChanged must match the property name used in Items
                ' and PropertyInformation for listeners and the reflection list to agree.
                If CObj(Me._aTNet) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                       Not CObj(value) Is Nothing AndAlso Not Me._aTNet.Equals(value) OrElse _
                       CObj(value) Is Nothing AndAlso Not CObj(Me._aTNet) Is Nothing Then

                    Me._aTNet = value
                    Me._items = Nothing
                    Me.OnPropertyChanged("ATNet")

                End If
            End Set

        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As SalesStatistics = Nothing
        ''' <summary>
        ''' Created once per AppDomain and then returned to every caller, so it is one shared
        ''' mutable instance; setting a property on it changes it for everyone else who uses Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As SalesStatistics
            Get
                If _empty Is Nothing Then
                    _empty = New SalesStatistics
                    ' The fields already hold 0 from their initializers, so each of these
                    ' assignments fails the equality test and raises no change notification.
                    _empty.TotalCheck = 0
                    _empty.ActivateReload = 0
                    _empty.ZeroSaleChecks = 0
                    _empty.VoidClosedChecks = 0
                    _empty.UncountedChecks = 0
                    _empty.ReturnedChecks = 0
                    _empty.WithdrawalChecks = 0
                    _empty.CountedChecks = 0
                    _empty.NetQuantitySales = 0
                    _empty.ATNet = 0
                End If

                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection on every call, in the same order as the Items keys; GetProperty
        ''' returns Nothing for a name that no longer matches a public property, so a renamed
        ''' property must also be renamed here.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim properties As New PropertyInfoCollection

            Dim t As Type = GetType(SalesStatistics)

            properties.Add(t.GetProperty("TotalCheck"))
            properties.Add(t.GetProperty("ActivateReload"))
            properties.Add(t.GetProperty("ZeroSaleChecks"))
            properties.Add(t.GetProperty("VoidClosedChecks"))
            properties.Add(t.GetProperty("UncountedChecks"))
            properties.Add(t.GetProperty("ReturnedChecks"))
            properties.Add(t.GetProperty("WithdrawalChecks"))
            properties.Add(t.GetProperty("CountedChecks"))
            properties.Add(t.GetProperty("NetQuantitySales"))
            properties.Add(t.GetProperty("ATNet"))
            Return properties

        End Function

        ''' <summary>
        ''' Readers use exactly the same property list, so adding a property to PropertyInformation
        ''' also adds it as a reader column.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return SalesStatistics.PropertyInformation
        End Function


    End Class

    ''' <summary>
    ''' Plain List of SalesStatistics with extra constructors for loading from data sources and two
    ''' conversion helpers.
    ''' </summary>
    <Serializable()> _
    Public Class SalesStatisticsList
        Inherits List(Of SalesStatistics)

        Public Sub New()
            MyBase.New()

        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of SalesStatistics))
            MyBase.New(collection)

        End Sub

        Public Sub New(ByVal reader As IDataReader)

            Me.New(reader, True)

        End Sub

        ''' <summary>
        ''' Advances the reader itself and adds one item per record; a reader with no records gives
        ''' an empty list.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                Do While (reader.Read)
                    ' False stops the item constructor from closing the reader after the first
                    ' record, which would end the loop early.
                    Me.Add(New SalesStatistics(reader, False))

                Loop
            Finally
                ' Runs even when an item constructor throws, so with closeAfterRead True the
                ' reader is closed on both normal and failing paths; a reader already closed is
                ' left alone.
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' One item per row in the table's row order; an empty table gives an empty list and the
        ''' table itself is not modified.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            For Each dr As DataRow In table.Rows
                Me.Add(New SalesStatistics(dr))

            Next
        End Sub

        ''' <summary>
        ''' Copies the current items through an array into a new list typed as the base entity, so
        ''' later Add or Remove calls on this list do not affect the returned list.
        ''' </summary>
        Public Function ToBaseList() As System.Collections.Generic.List(Of Common.Domain.EntityBase)
            Return New System.Collections.Generic.List(Of Common.Domain.EntityBase)(Me.ToArray)

        End Function

        ''' <summary>
        ''' Wraps this list in a reader whose columns come from ReaderPropertyInformation, giving
        ''' the same ten fields in the same order as the data constructors read them.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesStatistics)
            Return New MxBusinessObjectDataReader(Of SalesStatistics)(Me, SalesStatistics.ReaderPropertyInformation)

        End Function

    End Class

End Namespace

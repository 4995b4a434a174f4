Option Strict On
Imports System
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports System.Reflection
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports System.Data


'''' <Summary>The ReportWeeklyActivityds10 represents a unique instance of a ReportWeeklyActivityds10.</Summary>
Namespace ElvoLio
''' <summary>
''' One trading date's labour percentage, sales and pizzas per hour and EagleCar figures. It loads
''' from a row, reader or dictionary and exposes its fields by name through Items and
''' PropertyInformation.
''' </summary>
<Serializable()> _
Public Class ReportWeeklyActivityds10
    Inherits MxBusinessObject

#Region " Private Members "
    ''' <summary>
    ''' Assigning Nothing to a Decimal gives its default, 0D, the same value the loading
    ''' constructors pass as their fallback.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _laborPercent As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _salesHour As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _pizzaHour As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _eagleCar As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _eagleCarPercent As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tradingDate As String
    ''' <summary>
    ''' Left visible to the debugger, unlike the fields. It is Nothing until Items is first read and
    ''' again after any setter runs.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ReportWeeklyActivityds10
#End Region

#Region " Properties "
    Public Overridable Property LaborPercent() As Decimal
        Get
            Return _laborPercent
        End Get
        Set(ByVal Value As Decimal)
            _laborPercent = Value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property SalesHour() As Decimal
        Get
            Return _salesHour
        End Get
        Set(ByVal Value As Decimal)
            _salesHour = Value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property PizzaHour() As Decimal
        Get
            Return _pizzaHour
        End Get
        Set(ByVal Value As Decimal)
            _pizzaHour = Value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property EagleCar() As Decimal
        Get
            Return _eagleCar
        End Get
        Set(ByVal Value As Decimal)
            _eagleCar = Value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property EagleCarPercent() As Decimal
        Get
            Return _eagleCarPercent
        End Get
        Set(ByVal Value As Decimal)
            _eagleCarPercent = Value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property TradingDate() As String
        Get
            Return _tradingDate
        End Get
        Set(ByVal Value As String)
            _tradingDate = Value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Fields are assigned directly rather than through the setters. No cache reset is needed
    ''' because _items is still Nothing during construction.
    ''' </summary>
    Public Sub New( _
            ByVal laborPercent As Decimal, _
            ByVal salesHour As Decimal, _
            ByVal pizzaHour As Decimal, _
            ByVal eagleCar As Decimal, _
            ByVal eagleCarPercent As Decimal, _
            ByVal tradingDate As String)
        MyBase.New()
        _laborPercent = laborPercent
        _salesHour = salesHour
        _pizzaHour = pizzaHour
        _eagleCar = eagleCar
        _eagleCarPercent = eagleCarPercent
        _tradingDate = tradingDate
    End Sub

    ''' <Summary>Populates the new instance using the specified data row.</Summary>
    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        ' Keys must match the property names used in Items and PropertyInformation. The last
        ' argument is the fallback handed to MxDataUtility: 0 for the figures and Nothing for
        ' TradingDate.
        _laborPercent = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "LaborPercent", 0)
        _salesHour = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "SalesHour", 0)
        _pizzaHour = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "PizzaHour", 0)
        _eagleCar = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "EagleCar", 0)
        _eagleCarPercent = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "EagleCarPercent", 0)
        _tradingDate = MxDataUtility.TryGetValueFromRow(Of String)(row, "TradingDate", Nothing)
    End Sub

    ''' <Summary>Populates the new instance using the specified data reader containing the needed properties.</Summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        ' Reads only the reader's current record, so Read must already have returned True. With
        ' closeAfterRead left at its default of True, the reader is closed after this one record.
        ' Callers that read several records must pass False.
        _laborPercent = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "LaborPercent", 0)
        _salesHour = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "SalesHour", 0)
        _pizzaHour = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "PizzaHour", 0)
        _eagleCar = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "EagleCar", 0)
        _eagleCarPercent = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "EagleCarPercent", 0)
        _tradingDate = MxDataUtility.TryGetValueFromReader(Of String)(reader, "TradingDate", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <Summary>Populates the new instance using the specified dictionary.</Summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        _laborPercent = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "LaborPercent", 0)
        _salesHour = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesHour", 0)
        _pizzaHour = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "PizzaHour", 0)
        _eagleCar = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "EagleCar", 0)
        _eagleCarPercent = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "EagleCarPercent", 0)
        ' Here a missing TradingDate becomes String.Empty, while the row and reader constructors
        ' fall back to Nothing. String.IsNullOrEmpty treats both alike, but a reference check or
        ' String.Equals does not.
        _tradingDate = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TradingDate", String.Empty)
    End Sub
#End Region

#Region " Custom Methods and Functions "
    ''' <summary>
    ''' XmlIgnore keeps the cached dictionary out of XML serialization. It holds nothing beyond the
    ''' fields and is rebuilt on demand.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ''Builds dictionary if non existent
            If _items Is Nothing Then
                ' The dictionary is a snapshot. Each Decimal is boxed into it when it is built, so
                ' it keeps the values of that moment. Every setter sets _items back to Nothing so
                ' the next read rebuilds it. A field changed without going through its setter
                ' would leave this snapshot stale.
                _items = New Dictionary(Of String, Object)
                _items.Add("LaborPercent", _laborPercent)
                _items.Add("SalesHour", _salesHour)
                _items.Add("PizzaHour", _pizzaHour)
                _items.Add("EagleCar", _eagleCar)
                _items.Add("EagleCarPercent", _eagleCarPercent)
                _items.Add("TradingDate", _tradingDate)
            End If
            Return _items
        End Get
    End Property

    ''' <Summary>Provides a convenient way to retrieve an instance of an 'empty' ReportWeeklyActivityds10. This new instance can be used as a means to compare empty values against.</Summary>
    Public Shared ReadOnly Property Empty() As ReportWeeklyActivityds10
        Get
            If _empty Is Nothing Then
                ' Built once, on first access, and then the same instance is returned to every
                ' caller. TradingDate is String.Empty here, whereas the parameterless constructor
                ' leaves it Nothing. A fresh instance therefore differs from Empty on that field
                ' under a strict string comparison.
                Dim emptyInstance As New ReportWeeklyActivityds10
                With emptyInstance
                    .LaborPercent = 0
                    .SalesHour = 0
                    .PizzaHour = 0
                    .EagleCar = 0
                    .EagleCarPercent = 0
                    .TradingDate = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Custom PropertyInformation Methods "
    ''' <Summary>PropertyInformation provides a collection containing PropertyInfo instances for each property on the ReportWeeklyActivityds10 object that should be processed when mapping data.  The collection is intended to be used with mapping utilities as found in the RENVATEC.Data namespace.</Summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim infos As New RENVATEC.Utilities.PropertyInfoCollection
        Dim objectType As Type = GetType(ReportWeeklyActivityds10)
        ' These names must match the public property names exactly. Type.GetProperty returns
        ' Nothing for a name that matches no public property, and that Nothing would be added to
        ' the collection. A new collection is built on every call.
        infos.Add(objectType.GetProperty("LaborPercent"))
        infos.Add(objectType.GetProperty("SalesHour"))
        infos.Add(objectType.GetProperty("PizzaHour"))
        infos.Add(objectType.GetProperty("EagleCar"))
        infos.Add(objectType.GetProperty("EagleCarPercent"))
        infos.Add(objectType.GetProperty("TradingDate"))
        Return infos
    End Function

    ''' <Summary>ReaderPropertyInformation provides a collection containing PropertyInfo instances for each property on the ReportWeeklyActivityds10 object that can be expected to be 'found' in a data reading operation. Typically, this collection is the same as the PropertyInformation, unless specific fields are excluded from PropertyInformation (e.g. updatable fields only). The collection is intended to be used with mapping utilities as found in the RENVATEC.Data namespace.</Summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Returns the same set as PropertyInformation, since no field is excluded from reading.
        Return PropertyInformation()
    End Function

#End Region

End Class


''' <summary>
''' Holds one ReportWeeklyActivityds10 per reader record or table row, in the order they are read.
''' </summary>
<Serializable()> Public Class ReportWeeklyActivityds10List
    Inherits List(Of ReportWeeklyActivityds10)

#Region " Constructors "
    ''' <Summary>Creates a new instance.</Summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <Summary>Creates a new instance and populates it with data from the reader specified.</Summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        ' Each record is built with closeAfterRead False so the loop can move on to the next
        ' record. The reader is closed at most once, after the last record.
        Try
            While reader.Read
                Me.Add(New ReportWeeklyActivityds10(reader, False))
            End While
        Finally
            ' Only an open reader is closed, and only when asked. With closeAfterRead False the reader
            ' stays open and the caller remains responsible for closing it.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <Summary>Creates a new instance and populates it with data from the table specified.</Summary>
    Public Sub New(ByVal table As DataTable)
        MyBase.New()
        ' Every row in the table's Rows collection becomes an object. The row constructor falls
        ' back to its defaults for any column the table lacks.
        For Each row As DataRow In table.Rows
            Me.Add(New ReportWeeklyActivityds10(row))
        Next
    End Sub
#End Region

#Region " Custom Methods and Functions "
    ''' <Summary>Convenience method that returns a type List(Of MxBusinessObject) containing the instances that are found in this ReportWeeklyActivityds10List object.</Summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' ToArray copies the references into a new array. Adding to or removing from the returned
        ' list leaves this list unchanged, but both lists share the same objects.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

    ''' <Summary>Convenience method that creates an instance of type MxBusinessObjectDataReader that exposes the items in this list through mapping utility classes like RENVATEC.Data.DataFiller and RENVATEC.Data.DataPersister. The PropertyInfoCollection exposed through ReaderPropertyInformation is used to provide the needed type information for the reader.</Summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ReportWeeklyActivityds10)
        ' The reader takes its field list from ReaderPropertyInformation, so a property left out
        ' there is not exposed through the reader.
        Return New MxBusinessObjectDataReader(Of ReportWeeklyActivityds10)(Me, ReportWeeklyActivityds10.ReaderPropertyInformation())
    End Function
#End Region

End Class


'''' <Summary>The ReportWeeklyActivityds11 represents a unique instance of a ReportWeeklyActivityds11.</Summary>
<Serializable()> _
Public Class ReportWeeklyActivityds11
    Inherits MxBusinessObject

#Region " Private Members "
    ''' <summary>
    ''' Fields for one trading date's theoretical and actual cost of goods, net sales and variances.
    ''' As with the Decimal fields above, Nothing here means 0D.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cOGSTheoretical As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cOGSActual As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cOGSperNetSales As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cOGSVariance As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSales As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cOGSActualPercent As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _cOGSVariancePercent As Decimal = Nothing
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tradingDate As String
    Private _items As Dictionary(Of String, Object)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ReportWeeklyActivityds11
#End Region

#Region " Properties "
    Public Overridable Property COGSTheoretical() As Decimal
        Get
            Return _cOGSTheoretical
        End Get
        Set(ByVal Value As Decimal)
            _cOGSTheoretical = Value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property COGSActual() As Decimal
        Get
            Return _cOGSActual
        End Get
        Set(ByVal Value As Decimal)
            _cOGSActual = Value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property COGSperNetSales() As Decimal
        Get
            Return _cOGSperNetSales
        End Get
        Set(ByVal Value As Decimal)
            _cOGSperNetSales = Value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property COGSVariance() As Decimal
        Get
            Return _cOGSVariance
        End Get
        Set(ByVal Value As Decimal)
            _cOGSVariance = Value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property NetSales() As Decimal
        Get
            Return _netSales
        End Get
        Set(ByVal Value As Decimal)
            _netSales = Value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property COGSActualPercent() As Decimal
        Get
            Return _cOGSActualPercent
        End Get
        Set(ByVal Value As Decimal)
            _cOGSActualPercent = Value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property COGSVariancePercent() As Decimal
        Get
            Return _cOGSVariancePercent
        End Get
        Set(ByVal Value As Decimal)
            _cOGSVariancePercent = Value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property TradingDate() As String
        Get
            Return _tradingDate
        End Get
        Set(ByVal Value As String)
            _tradingDate = Value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Fields are set directly, which is fine only because _items has not been built yet.
    ''' </summary>
    Public Sub New( _
            ByVal cOGSTheoretical As Decimal, _
            ByVal cOGSActual As Decimal, _
            ByVal cOGSperNetSales As Decimal, _
            ByVal cOGSVariance As Decimal, _
            ByVal netSales As Decimal, _
            ByVal cOGSActualPercent As Decimal, _
            ByVal cOGSVariancePercent As Decimal, _
            ByVal tradingDate As String)
        MyBase.New()
        _cOGSTheoretical = cOGSTheoretical
        _cOGSActual = cOGSActual
        _cOGSperNetSales = cOGSperNetSales
        _cOGSVariance = cOGSVariance
        _netSales = netSales
        _cOGSActualPercent = cOGSActualPercent
        _cOGSVariancePercent = cOGSVariancePercent
        _tradingDate = tradingDate
    End Sub

    ''' <Summary>Populates the new instance using the specified data row.</Summary>
    Public Sub New(ByVal row As DataRow)
        MyBase.New()
        _cOGSTheoretical = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "COGSTheoretical", 0)
        _cOGSActual = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "COGSActual", 0)
        _cOGSperNetSales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "COGSperNetSales", 0)
        _cOGSVariance = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "COGSVariance", 0)
        _netSales = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "NetSales", 0)
        _cOGSActualPercent = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "COGSActualPercent", 0)
        _cOGSVariancePercent = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "COGSVariancePercent", 0)
        _tradingDate = MxDataUtility.TryGetValueFromRow(Of String)(row, "TradingDate", Nothing)
    End Sub

    ''' <Summary>Populates the new instance using the specified data reader containing the needed properties.</Summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        ' Only the current record is read. The default closeAfterRead of True closes the reader
        ' after it, so multi-record callers pass False.
        _cOGSTheoretical = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "COGSTheoretical", 0)
        _cOGSActual = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "COGSActual", 0)
        _cOGSperNetSales = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "COGSperNetSales", 0)
        _cOGSVariance = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "COGSVariance", 0)
        _netSales = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "NetSales", 0)
        _cOGSActualPercent = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "COGSActualPercent", 0)
        _cOGSVariancePercent = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "COGSVariancePercent", 0)
        _tradingDate = MxDataUtility.TryGetValueFromReader(Of String)(reader, "TradingDate", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <Summary>Populates the new instance using the specified dictionary.</Summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        _cOGSTheoretical = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "COGSTheoretical", 0)
        _cOGSActual = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "COGSActual", 0)
        _cOGSperNetSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "COGSperNetSales", 0)
        _cOGSVariance = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "COGSVariance", 0)
        _netSales = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", 0)
        _cOGSActualPercent = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "COGSActualPercent", 0)
        _cOGSVariancePercent = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "COGSVariancePercent", 0)
        ' As in the other class, the dictionary fallback for TradingDate is String.Empty while the
        ' row and reader fallbacks are Nothing.
        _tradingDate = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TradingDate", String.Empty)
    End Sub
#End Region

#Region " Custom Methods and Functions "
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ''Builds dictionary if non existent
            If _items Is Nothing Then
                ' Same snapshot rule as the other class. Each setter clears _items, and any field
                ' written directly must clear it too, or Items keeps returning the old values.
                _items = New Dictionary(Of String, Object)
                _items.Add("COGSTheoretical", _cOGSTheoretical)
                _items.Add("COGSActual", _cOGSActual)
                _items.Add("COGSperNetSales", _cOGSperNetSales)
                _items.Add("COGSVariance", _cOGSVariance)
                _items.Add("NetSales", _netSales)
                _items.Add("COGSActualPercent", _cOGSActualPercent)
                _items.Add("COGSVariancePercent", _cOGSVariancePercent)
                _items.Add("TradingDate", _tradingDate)
            End If
            Return _items
        End Get
    End Property

    ''' <Summary>Provides a convenient way to retrieve an instance of an 'empty' ReportWeeklyActivityds11. This new instance can be used as a means to compare empty values against.</Summary>
    Public Shared ReadOnly Property Empty() As ReportWeeklyActivityds11
        Get
            If _empty Is Nothing Then
                ' One shared instance, created on first access. Its TradingDate is String.Empty,
                ' unlike a new instance, where it is Nothing.
                Dim emptyInstance As New ReportWeeklyActivityds11
                With emptyInstance
                    .COGSTheoretical = 0
                    .COGSActual = 0
                    .COGSperNetSales = 0
                    .COGSVariance = 0
                    .NetSales = 0
                    .COGSActualPercent = 0
                    .COGSVariancePercent = 0
                    .TradingDate = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Custom PropertyInformation Methods "
    ''' <Summary>PropertyInformation provides a collection containing PropertyInfo instances for each property on the ReportWeeklyActivityds11 object that should be processed when mapping data.  The collection is intended to be used with mapping utilities as found in the RENVATEC.Data namespace.</Summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim infos As New RENVATEC.Utilities.PropertyInfoCollection
        Dim objectType As Type = GetType(ReportWeeklyActivityds11)
        ' Names must match the property declarations exactly, or GetProperty yields Nothing for
        ' that entry.
        infos.Add(objectType.GetProperty("COGSTheoretical"))
        infos.Add(objectType.GetProperty("COGSActual"))
        infos.Add(objectType.GetProperty("COGSperNetSales"))
        infos.Add(objectType.GetProperty("COGSVariance"))
        infos.Add(objectType.GetProperty("NetSales"))
        infos.Add(objectType.GetProperty("COGSActualPercent"))
        infos.Add(objectType.GetProperty("COGSVariancePercent"))
        infos.Add(objectType.GetProperty("TradingDate"))
        Return infos
    End Function

    ''' <Summary>ReaderPropertyInformation provides a collection containing PropertyInfo instances for each property on the ReportWeeklyActivityds11 object that can be expected to be 'found' in a data reading operation. Typically, this collection is the same as the PropertyInformation, unless specific fields are excluded from PropertyInformation (e.g. updatable fields only). The collection is intended to be used with mapping utilities as found in the RENVATEC.Data namespace.</Summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class


''' <summary>
''' Holds one ReportWeeklyActivityds11 per reader record or table row, in the order they are read.
''' </summary>
<Serializable()> Public Class ReportWeeklyActivityds11List
    Inherits List(Of ReportWeeklyActivityds11)

#Region " Constructors "
    ''' <Summary>Creates a new instance.</Summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <Summary>Creates a new instance and populates it with data from the reader specified.</Summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()
        Try
            While reader.Read
                Me.Add(New ReportWeeklyActivityds11(reader, False))
            End While
        Finally
            ' Only an open reader is closed, and only when closeAfterRead is True. Otherwise the
            ' caller keeps ownership of the reader.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <Summary>Creates a new instance and populates it with data from the table specified.</Summary>
    Public Sub New(ByVal table As DataTable)
        MyBase.New()
        For Each row As DataRow In table.Rows
            Me.Add(New ReportWeeklyActivityds11(row))
        Next
    End Sub
#End Region

#Region " Custom Methods and Functions "
    ''' <Summary>Convenience method that returns a type List(Of MxBusinessObject) containing the instances that are found in this ReportWeeklyActivityds11List object.</Summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

    ''' <Summary>Convenience method that creates an instance of type MxBusinessObjectDataReader that exposes the items in this list through mapping utility classes like RENVATEC.Data.DataFiller and RENVATEC.Data.DataPersister. The PropertyInfoCollection exposed through ReaderPropertyInformation is used to provide the needed type information for the reader.</Summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ReportWeeklyActivityds11)
        Return New MxBusinessObjectDataReader(Of ReportWeeklyActivityds11)(Me, ReportWeeklyActivityds11.ReaderPropertyInformation())
    End Function
#End Region

End Class

End Namespace

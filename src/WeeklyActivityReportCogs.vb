' Holds one day's cost-of-goods figures (business day, theoretical COGS, actual COGS and net
' sales) as a business object. It can be built from a DataRow, an IDataReader, an IDictionary or
' another instance, reading each value under a fixed column or key name. For absent values it
' passes DATETIME_NULL or Int32.MinValue as the fallback, the same sentinels the shared Empty
' instance holds. Items exposes the four fields as a name-keyed dictionary that is built lazily
' and discarded by every property setter. The list class fills itself from a reader or table,
' copies element by element, and wraps itself in an MxBusinessObjectDataReader whose columns come
' from PropertyInformation.
Imports System.Xml.Serialization

Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.MxDataUtility
Imports RENVATEC.Utilities.MxConstants
<Serializable()> _
Public Class WeeklyActivityReportCogs
    Inherits MxBusinessObject

#Region "Business Object Properties"

<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _businessDay As DateTime
Public Overridable Property BusinessDay As DateTime
  Get
    Return _businessDay
  End Get
  Set(ByVal value As DateTime)
    _businessDay = value
    ' Clearing the cache makes the next Items read rebuild from the new value. The field-assigning
    ' constructors skip this because _items starts as Nothing.
    _items = Nothing
  End Set
End Property

<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _theoreticalCogs As Int32
Public Overridable Property TheoreticalCogs As Int32
  Get
    Return _theoreticalCogs
  End Get
  Set(ByVal value As Int32)
    _theoreticalCogs = value
    _items = Nothing
  End Set
End Property

<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _actualCogs As Int32
Public Overridable Property ActualCogs As Int32
  Get
    Return _actualCogs
  End Get
  Set(ByVal value As Int32)
    _actualCogs = value
    _items = Nothing
  End Set
End Property

<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
Private _netSales As Int32
Public Overridable Property NetSales As Int32
  Get
    Return _netSales
  End Get
  Set(ByVal value As Int32)
    _netSales = value
    _items = Nothing
  End Set
End Property

#End Region

#Region " Constructors "

    Public Sub New()

    End Sub

Public Sub New( _
                ByVal businessDay As DateTime, _
                ByVal theoreticalCogs As Int32, _
                ByVal actualCogs As Int32, _
                ByVal netSales As Int32 _
                 )

  _businessDay = businessDay
  _theoreticalCogs = theoreticalCogs
  _actualCogs = actualCogs
  _netSales = netSales

End Sub

    Public Sub New(ByVal row As DataRow)
        ' The fallbacks match the Empty instance, so an absent column yields the same sentinel an
        ' empty object holds.
        _businessDay = TryGetValueFromRow(Of DateTime)(row, "BusinessDay", DATETIME_NULL)
        _theoreticalCogs = TryGetValueFromRow(Of Int32)(row, "TheoreticalCogs", Int32.MinValue)
        _actualCogs = TryGetValueFromRow(Of Int32)(row, "ActualCogs", Int32.MinValue)
        _netSales = TryGetValueFromRow(Of Int32)(row, "NetSales", Int32.MinValue)
    End Sub

    ''' <summary>
    ''' closeAfterRead defaults to True, so a standalone read closes the reader after one record.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _businessDay = TryGetValueFromReader(Of DateTime)(reader, "BusinessDay", DATETIME_NULL)
        _theoreticalCogs = TryGetValueFromReader(Of Int32)(reader, "TheoreticalCogs", Int32.MinValue)
        _actualCogs = TryGetValueFromReader(Of Int32)(reader, "ActualCogs", Int32.MinValue)
        _netSales = TryGetValueFromReader(Of Int32)(reader, "NetSales", Int32.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

Public Sub New(ByVal dictionary As IDictionary)
  _businessDay = TryGetValueFromDictionary(Of DateTime)(dictionary, "BusinessDay", DATETIME_NULL)
  _theoreticalCogs = TryGetValueFromDictionary(Of Int32)(dictionary, "TheoreticalCogs", Int32.MinValue)
  _actualCogs = TryGetValueFromDictionary(Of Int32)(dictionary, "ActualCogs", Int32.MinValue)
  _netSales = TryGetValueFromDictionary(Of Int32)(dictionary, "NetSales", Int32.MinValue)
End Sub

Public Sub New(ByVal source As WeeklyActivityReportCogs)
        ' Going through the setters leaves the copy with its own Items cache instead of sharing
        ' the source's dictionary.
        Me.BusinessDay = source.BusinessDay
        Me.TheoreticalCogs = source.TheoreticalCogs
        Me.ActualCogs = source.ActualCogs
        Me.NetSales = source.NetSales
End Sub

#End Region

#Region " Synchronization Members "

    Private _items As Generic.Dictionary(Of String, Object)
    ''' <summary>
    ''' Kept out of XML serialization because it only caches the four serialized properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Values are boxed into the dictionary when it is built, so editing the returned
            ' dictionary does not change the fields. Setting a property replaces it on the next
            ' read.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("BusinessDay", Me._businessDay)
                _items.Add("TheoreticalCogs", Me._theoreticalCogs)
                _items.Add("ActualCogs", Me._actualCogs)
                _items.Add("NetSales", Me._netSales)
            End If

            Return _items
        End Get
    End Property

#End Region

#Region " Empty Instance Members "

  Public Shared ReadOnly Property [Empty]() As WeeklyActivityReportCogs
    Get
      ' Built on first access, then the same instance is returned on every later call.
      If _empty Is Nothing Then
        Dim emptyInstance As New WeeklyActivityReportCogs
        With emptyInstance
          .BusinessDay = DATETIME_NULL
          .TheoreticalCogs = Int32.MinValue
          .ActualCogs = Int32.MinValue
          .NetSales = Int32.MinValue
        End With
        _empty = emptyInstance
      End If
      Return _empty
    End Get
  End Property
  <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
  Private Shared _empty As WeeklyActivityReportCogs

#End Region

#Region " PropertyInformation Member "

    ''' <summary>
    ''' A new collection is built by reflection on each call. A renamed property would make
    ''' GetProperty return Nothing here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection
        Dim T As Type = GetType(WeeklyActivityReportCogs)
        pic.Add(T.GetProperty("BusinessDay"))
        pic.Add(T.GetProperty("TheoreticalCogs"))
        pic.Add(T.GetProperty("ActualCogs"))
        pic.Add(T.GetProperty("NetSales"))
        Return pic
    End Function

#End Region

#Region " ReaderPropertyInformation Member "

    ''' <summary>
    ''' The data reader exposes exactly the same four properties as PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

<Serializable()> _
Public Class WeeklyActivityReportCogsList
    Inherits Generic.List(Of WeeklyActivityReportCogs)

    Public Sub New()

    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' The Finally block still closes the reader if reading or item construction throws, unless
        ' the caller asked to keep it open.
        Try
            Do While reader.Read
                ' False stops the item constructor from closing the reader mid-loop, which would
                ' end the enumeration after the first row.
                Me.Add(New WeeklyActivityReportCogs(reader, False))
            Loop
        Finally
            ' The IsClosed check avoids closing a reader that is already closed.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        Dim row As DataRow
        For Each row In table.Rows
            Me.Add(New WeeklyActivityReportCogs(row))
        Next
    End Sub

    Public Function ToBusinessObjectList() As Generic.List(Of MxBusinessObject)
        ' Only the list is new; the elements are the same objects as in this list.
        Return New Generic.List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of WeeklyActivityReportCogs)
        Return New MxBusinessObjectDataReader(Of WeeklyActivityReportCogs) _
            (Me, WeeklyActivityReportCogs.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Each element is rebuilt through the copy constructor, so changes to the copy's items do not
    ''' affect this list.
    ''' </summary>
    Public Function Copy() As WeeklyActivityReportCogsList
        Dim newList As New WeeklyActivityReportCogsList
        Dim item As WeeklyActivityReportCogs
        For Each item In Me
            newList.Add(New WeeklyActivityReportCogs(item))
        Next
        Return newList
    End Function

End Class

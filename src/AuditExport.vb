' Holds one audit export record made of six values: an audit ID, start, end and current dates, an
' XSLTManagerId and a status flag. It also defines a list type that loads many such records from a
' data reader. Records are filled either by constructors, which write the fields directly, or by
' property setters, which act only when the value really changes and then clear the cached Items
' dictionary. Items rebuilds that name-to-value snapshot on its next read. The list reads rows one
' at a time and can expose itself again as a data reader, shaped by the property set from
' PropertyInformation.
Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Collections.ObjectModel

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.MxConstants
Imports System.Xml.Serialization
Imports System.Reflection


''' <summary>
''' Entity whose six properties, Items keys and PropertyInformation entries all use the same names,
''' in the same order.
''' </summary>
<Serializable()> _
Public Class AuditExport
    Inherits EntityBase

#Region " Fields "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _auditID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _startDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _endDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _currentDay As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _xSLTManagerId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _status As Boolean
#End Region

#Region " Properties "
    Public Overridable Property AuditID() As Long
        Get
            Return _auditID
        End Get
        Set(ByVal value As Long)
            ' The three clauses together fire exactly when the new value differs from the old one,
            ' because Nothing for Long is 0. For example, going from 0 to 5 matches the first
            ' clause, 5 to 7 the second, and 5 to 0 the third, while 5 to 5 matches none and
            ' raises no event.
            If _auditID = Nothing AndAlso _
                value <> Nothing OrElse _
                value <> Nothing AndAlso _
                Not _auditID.Equals(value) OrElse _
                value = Nothing AndAlso _
                _auditID <> Nothing Then

                _auditID = value
                ' Clearing the cache makes the next Items read rebuild from the fields; otherwise
                ' Items would still report the old AuditID.
                _items = Nothing
                OnPropertyChanged("AuditID")

            End If
        End Set
    End Property

    Public Overridable Property StartDate() As Date
        Get
            Return _startDate
        End Get
        Set(ByVal value As Date)
            ' For Date, Nothing is the default Date value, so the same three-clause test reduces
            ' to "value differs from the stored date".
            If _startDate = Nothing AndAlso _
                value <> Nothing OrElse _
                value <> Nothing AndAlso _
                Not _startDate.Equals(value) OrElse _
                value = Nothing AndAlso _
                _startDate <> Nothing Then

                _startDate = value
                _items = Nothing
                OnPropertyChanged("StartDate")

            End If
        End Set
    End Property

    Public Overridable Property EndDate() As Date
        Get
            Return _endDate
        End Get
        Set(ByVal value As Date)
            If _endDate = Nothing AndAlso _
                value <> Nothing OrElse _
                value <> Nothing AndAlso _
                Not _endDate.Equals(value) OrElse _
                value = Nothing AndAlso _
                _endDate <> Nothing Then

                _endDate = value
                _items = Nothing
                OnPropertyChanged("EndDate")

            End If
        End Set
    End Property

    Public Overridable Property CurrentDay() As Date
        Get
            Return _currentDay
        End Get
        Set(ByVal value As Date)
            If _currentDay = Nothing AndAlso _
                value <> Nothing OrElse _
                value <> Nothing AndAlso _
                Not _currentDay.Equals(value) OrElse _
                value = Nothing AndAlso _
                _currentDay <> Nothing Then

                _currentDay = value
                _items = Nothing
                OnPropertyChanged("CurrentDay")

            End If
        End Set
    End Property

    Public Overridable Property XSLTManagerId() As Long
        Get
            Return _xSLTManagerId
        End Get
        Set(ByVal value As Long)
            If _xSLTManagerId = Nothing AndAlso _
                value <> Nothing OrElse _
                value <> Nothing AndAlso _
                Not _xSLTManagerId.Equals(value) OrElse _
                value = Nothing AndAlso _
                _xSLTManagerId <> Nothing Then

                _xSLTManagerId = value
                _items = Nothing
                OnPropertyChanged("XSLTManagerId")

            End If
        End Set
    End Property

    Public Overridable Property Status() As Boolean
        Get
            Return _status
        End Get
        Set(ByVal value As Boolean)
            ' Nothing for Boolean is False, so switching True to False matches the third clause
            ' and False to True the first; setting the same value does nothing.
            If _status = Nothing AndAlso _
                value <> Nothing OrElse _
                value <> Nothing AndAlso _
                Not _status.Equals(value) OrElse _
                value = Nothing AndAlso _
                _status <> Nothing Then

                _status = value
                _items = Nothing
                OnPropertyChanged("Status")

            End If
        End Set
    End Property

#End Region

#Region " Constuctors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so no OnPropertyChanged is raised and _items stays Nothing
    ''' until Items is first read.
    ''' </summary>
    Public Sub New( _
            ByVal auditID As Long,  _
            ByVal startDate As Date,  _
            ByVal endDate As Date,  _
            ByVal currentDay As Date,  _
            ByVal xSLTManagerId As Long,  _
            ByVal status As Boolean  _
    )

        _auditID = auditID
        _startDate = startDate
        _endDate = endDate
        _currentDay = currentDay
        _xSLTManagerId = xSLTManagerId
        _status = status

    End Sub

    ''' <summary>
    ''' Convenience overload that closes the reader after reading the current row, so it suits a
    ''' reader holding a single record.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyClass.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already on, so the caller must have called Read first. The
    ''' fallback values passed here (Long.MinValue, DATE_NULL, 0, False) are the same ones Empty
    ''' assigns. AuditExportList passes False so the reader stays open for the next row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _auditID = DataHelper.TryGetValueFromReader(Of Long)(reader, "AuditID", Long.MinValue)
        _startDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "StartDate", DATE_NULL)
        _endDate = DataHelper.TryGetValueFromReader(Of Date)(reader, "EndDate", DATE_NULL)
        _currentDay = DataHelper.TryGetValueFromReader(Of Date)(reader, "CurrentDay", DATE_NULL)
        _xSLTManagerId = DataHelper.TryGetValueFromReader(Of Long)(reader, "XSLTManagerId", 0)
        _status = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Status", False)

        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Same fields and fallback values as the reader constructor, taken from dictionary keys; there
    ''' is nothing to close.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _auditID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "AuditID", long.MinValue)
        _startDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "StartDate", DATE_NULL)
        _endDate = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "EndDate", DATE_NULL)
        _currentDay = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "CurrentDay", DATE_NULL)
        _xSLTManagerId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "XSLTManagerId", 0)
        _status = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Status", False)
    End Sub

#End Region

#Region " Interface "
    ''' <summary>
    ''' Lazily built name-to-value snapshot of the fields; every setter sets it back to Nothing when
    ''' its value changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get

            ' Built only on first access after construction or after a change, so repeated reads
            ' return the same dictionary instance.
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)()

                _items.Add("AuditID", _auditID)
                _items.Add("StartDate", _startDate)
                _items.Add("EndDate", _endDate)
                _items.Add("CurrentDay", _currentDay)
                _items.Add("XSLTManagerId", _xSLTManagerId)
                _items.Add("Status", _status)

            End If

            Return _items

        End Get
    End Property
#End Region

#Region " Shared "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As AuditExport
    ''' <summary>
    ''' Created once on first access and then shared by every caller. Its values go through the
    ''' setters, so AuditID and the dates raise change notifications against a fresh instance.
    ''' XSLTManagerId and Status are assigned Nothing, which equals 0 and False, the defaults of a
    ''' new instance, so their setters do nothing.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As AuditExport
        Get
            If _empty Is Nothing Then

                Dim emptyInstance As New AuditExport()

                With emptyInstance

                    .AuditID = Long.MinValue
                    .StartDate = DATE_NULL
                    .EndDate = DATE_NULL
                    .CurrentDay = DATE_NULL
                    .XSLTManagerId = Nothing
                    .Status = Nothing

                End With
                _empty = emptyInstance

            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Type.GetProperty returns Nothing for a name with no matching public property, so these
    ''' strings must be kept in step if a property is renamed. The order here is the order the
    ''' collection holds.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim type As Type = GetType(AuditExport)

        Dim myPropertyInfoCollection As New PropertyInfoCollection()

        myPropertyInfoCollection.Add(type.GetProperty("AuditID"))

        myPropertyInfoCollection.Add(type.GetProperty("StartDate"))

        myPropertyInfoCollection.Add(type.GetProperty("EndDate"))

        myPropertyInfoCollection.Add(type.GetProperty("CurrentDay"))

        myPropertyInfoCollection.Add(type.GetProperty("XSLTManagerId"))

        myPropertyInfoCollection.Add(type.GetProperty("Status"))

        Return myPropertyInfoCollection
    End Function

    ''' <summary>
    ''' Currently the same collection as PropertyInformation; CreateReader uses this one to describe
    ''' the columns it exposes.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

<Serializable()> _
Public Class AuditExportList
    Inherits List(Of AuditExport)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of AuditExport))

        MyBase.New(collection)

    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row is built with closeAfterRead False so the loop can keep calling Read. The Finally
    ''' block closes the reader only when asked and when it is still open, including when a row
    ''' fails partway and the exception propagates.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        Try
            Do While (reader.Read())
                Me.Add(New AuditExport(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the element references into a new List(Of EntityBase); the entities themselves are
    ''' shared with this list.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Wraps this list in an MxBusinessObjectDataReader described by ReaderPropertyInformation,
    ''' turning loaded records back into reader form.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of AuditExport)
        Return New MxBusinessObjectDataReader(Of AuditExport)(Me, AuditExport.ReaderPropertyInformation())
    End Function

End Class

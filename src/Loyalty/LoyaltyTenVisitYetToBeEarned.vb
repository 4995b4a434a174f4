' Carries three values, PendingCounter, PendingCounterCount and iPeriodEnd_dt, as an EntityBase
' that can be filled from a DataRow, a data reader row, a dictionary, another instance or
' positional values. Setters store a value only when it differs, clear the cached Items dictionary
' and raise a change notification, so Items is rebuilt on its next read. Empty returns one shared
' instance filled with marker values, and PropertyInformation lists the three properties in fixed
' order for business-object readers. Option Strict Off permits implicit narrowing conversions and
' late binding in this file.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization
Imports System.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace Loyalty
<Serializable()> _
Public Class LoyaltyTenVisitYetToBeEarned
    Inherits EntityBase

#Region "Auto-generated properties"
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pendingCounter As Int64
    Public Overridable Property PendingCounter() As Int64
        Get
            Return _pendingCounter
        End Get
        Set (ByVal value As Int64)
            ' Boxing an Int64 never gives Nothing, so only the Equals test decides: assigning 3
            ' over 3 is ignored, while 3 over 2 stores the value, clears the Items cache and
            ' raises PropertyChanged.
            If (CObj(_pendingCounter) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _pendingCounter.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pendingCounter) IsNot Nothing)) Then
                _pendingCounter = value
                _items = Nothing
                OnPropertyChanged("PendingCounter")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _pendingCounterCount As Int64
    Public Overridable Property PendingCounterCount() As Int64
        Get
            Return _pendingCounterCount
        End Get
        Set (ByVal value As Int64)
            If (CObj(_pendingCounterCount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _pendingCounterCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pendingCounterCount) IsNot Nothing)) Then
                _pendingCounterCount = value
                _items = Nothing
                OnPropertyChanged("PendingCounterCount")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _iPeriodEnd_dt As Date
    Public Overridable Property iPeriodEnd_dt() As Date
        Get
            Return _iPeriodEnd_dt
        End Get
        Set (ByVal value As Date)
            ' DateTime.Equals compares ticks only, so a value that differs from the stored one
            ' only in Kind counts as unchanged and raises no event.
            If (CObj(_iPeriodEnd_dt) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _iPeriodEnd_dt.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_iPeriodEnd_dt) IsNot Nothing)) Then
                _iPeriodEnd_dt = value
                _items = Nothing
                OnPropertyChanged("iPeriodEnd_dt")
            End If
        End Set
    End Property

#End Region

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Writes the fields directly, so no change events fire and no cache needs clearing on a new
    ''' instance.
    ''' </summary>
    Public Sub New(pendingCounter As Int64, pendingCounterCount As Int64, iPeriodEnd_dt As Date)
        _pendingCounter = pendingCounter
        _pendingCounterCount = pendingCounterCount
        _iPeriodEnd_dt = iPeriodEnd_dt
    End Sub

    ''' <summary>
    ''' Reads one DataRow by column name with the same defaults as the reader constructor;
    ''' LoyaltyTenVisitYetToBeEarnedList calls it once for each row of a DataTable.
    ''' </summary>
    Public Sub New(row As DataRow)
        _pendingCounter = DataHelper.TryGetValueFromRow(Of Int64)(row, "PendingCounter", Int64.MinValue)
        _pendingCounterCount = DataHelper.TryGetValueFromRow(Of Int64)(row, "PendingCounterCount", Int64.MinValue)
        _iPeriodEnd_dt = DataHelper.TryGetValueFromRow(Of Date)(row, "iPeriodEnd_dt", MxConstants.DATETIME_NULL)
    End Sub

    Public Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the reader's current row and never calls Read, so the caller must advance the
    ''' reader first; the list passes False here to keep it open between rows.
    ''' </summary>
    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        _pendingCounter = DataHelper.TryGetValueFromReader(Of Int64)(reader, "PendingCounter", Int64.MinValue)
        _pendingCounterCount = DataHelper.TryGetValueFromReader(Of Int64)(reader, "PendingCounterCount", Int64.MinValue)
        _iPeriodEnd_dt = DataHelper.TryGetValueFromReader(Of Date)(reader, "iPeriodEnd_dt", MxConstants.DATETIME_NULL)
        ' Closing comes after all three columns are read, because a closed reader can no longer be
        ' read.
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(dictionary As IDictionary)
        _pendingCounter = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "PendingCounter", Int64.MinValue)
        _pendingCounterCount = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "PendingCounterCount", Int64.MinValue)
        _iPeriodEnd_dt = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "iPeriodEnd_dt", MxConstants.DATETIME_NULL)
    End Sub

    ''' <summary>
    ''' Goes through the setters, so each value that differs from a fresh instance's default raises
    ''' PropertyChanged; source must not be Nothing, and since all three fields are value types the
    ''' copy shares nothing with it.
    ''' </summary>
    Public Sub New(source As LoyaltyTenVisitYetToBeEarned)
        Me.PendingCounter = source.PendingCounter
        Me.PendingCounterCount = source.PendingCounterCount
        Me.iPeriodEnd_dt = source.iPeriodEnd_dt
    End Sub

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on first read after construction or after any setter change; otherwise the
            ' same dictionary of boxed snapshot values is returned.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("PendingCounter", _pendingCounter)
                _items.Add("PendingCounterCount", _pendingCounterCount)
                _items.Add("iPeriodEnd_dt", _iPeriodEnd_dt)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As LoyaltyTenVisitYetToBeEarned
    Public Shared ReadOnly Property Empty() As LoyaltyTenVisitYetToBeEarned
        Get
            ' Created once and then returned on every call, so callers must treat it as read-only;
            ' a change made through its setters would be seen by every later user of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New LoyaltyTenVisitYetToBeEarned
                With emptyInstance
                    .PendingCounter = Int64.MinValue
                    .PendingCounterCount = Int64.MinValue
                    .iPeriodEnd_dt = MxConstants.DATETIME_NULL
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim tPropertyInfo As New PropertyInfoCollection()
        Dim type As Type = GetType(LoyaltyTenVisitYetToBeEarned)

        ' Type.GetProperty returns Nothing for an unknown name, so these strings must match the
        ' property names exactly, including the casing of iPeriodEnd_dt.
        tPropertyInfo.Add(type.GetProperty("PendingCounter"))
        tPropertyInfo.Add(type.GetProperty("PendingCounterCount"))
        tPropertyInfo.Add(type.GetProperty("iPeriodEnd_dt"))
        Return tPropertyInfo
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
End Namespace

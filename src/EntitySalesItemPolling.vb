' Holds one row of four values (entity ID, sales item ID, unit price and GST), built from direct
' arguments, the current row of a data reader, or a dictionary. The reader and dictionary
' constructors pass each type's MinValue as the fallback, and the shared Empty instance uses the
' same MinValue sentinels. Each setter stores a value, clears the cached Items dictionary and
' raises OnPropertyChanged, but only when the value actually differs, so Items is rebuilt from the
' fields on its next read. PropertyInformation lists the same four properties, and the list class
' hands that list to MxBusinessObjectDataReader.
#Region " Imports "

Imports System
Imports System.Collections.Generic
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports System.Data

#End Region

''' <summary>
''' EntityBase supplies OnPropertyChanged and the overridable Items property that this class fills
''' in.
''' </summary>
<Serializable()> _
Public Class EntitySalesItemPolling
    Inherits EntityBase

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly rather than through the setters, so no change notification is
    ''' raised and _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal salesItemID As Long, ByVal salesUnitPrice As Decimal, ByVal gST As Integer)
        _entityID = entityID
        _salesItemID = salesItemID
        _salesUnitPrice = salesUnitPrice
        _gST = gST
    End Sub

    '---added this overload to simplify usage
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already positioned on, so the caller must have called Read
    ''' first; with closeAfterRead True the reader is closed after this single row, which suits only
    ''' one-row results.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        MyBase.New()
        ' Long.MinValue is the fallback handed to DataHelper, the same sentinel that Empty uses,
        ' so a missing value looks like the empty instance's field.
        _entityID = DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _salesItemID = DataHelper.TryGetValueFromReader(Of Long)(reader, "SalesItemID", Long.MinValue)
        _salesUnitPrice = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesUnitPrice", Decimal.MinValue)
        _gST = DataHelper.TryGetValueFromReader(Of Integer)(reader, "GST", Integer.MinValue)

        ' The list class passes False here so that its Read loop can go on to the next row.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys and the same MinValue fallbacks as the reader constructor, so both
    ''' sources yield identical objects for the same data.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        MyBase.New()
        _entityID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _salesItemID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", Long.MinValue)
        _salesUnitPrice = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitPrice", Decimal.MinValue)
        _gST = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "GST", Integer.MinValue)

    End Sub

#End Region


#Region " Properties "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(value As Long)
            ' Nothing on a Long compares as 0, and taken together the three clauses are true
            ' exactly when value differs from the field: 0 to 5 matches the first clause, 5 to 0
            ' matches the second and third, and 0 to 0 or 5 to 5 matches none, so no event is
            ' raised.
            If (Me._entityID = Nothing AndAlso value <> Nothing) OrElse (Not Me._entityID = Nothing AndAlso Not Me._entityID.Equals(value)) OrElse (value = Nothing AndAlso Not Me._entityID = Nothing) Then
                _entityID = value
                ' Drops the cached dictionary so that Items cannot return the old value.
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemID As Long
    Public Overridable Property SalesItemID() As Long
        Get
            Return _salesItemID
        End Get
        Set(value As Long)
            If (Me._salesItemID = Nothing AndAlso value <> Nothing) OrElse (Not Me._salesItemID = Nothing AndAlso Not Me._salesItemID.Equals(value)) OrElse (value = Nothing AndAlso Not Me._salesItemID = Nothing) Then
                _salesItemID = value
                _items = Nothing
                OnPropertyChanged("SalesItemID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesUnitPrice As Decimal
    Public Overridable Property SalesUnitPrice() As Decimal
        Get
            Return _salesUnitPrice
        End Get
        Set(value As Decimal)
            If (Me._salesUnitPrice = Nothing AndAlso value <> Nothing) OrElse (Not Me._salesUnitPrice = Nothing AndAlso Not Me._salesUnitPrice.Equals(value)) OrElse (value = Nothing AndAlso Not Me._salesUnitPrice = Nothing) Then
                _salesUnitPrice = value
                _items = Nothing
                OnPropertyChanged("SalesUnitPrice")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _gST As Integer
    Public Overridable Property GST() As Integer
        Get
            Return _gST
        End Get
        Set(value As Integer)
            If (Me._gST = Nothing AndAlso value <> Nothing) OrElse (Not Me._gST = Nothing AndAlso Not Me._gST.Equals(value)) OrElse (value = Nothing AndAlso Not Me._gST = Nothing) Then
                _gST = value
                _items = Nothing
                OnPropertyChanged("GST")
            End If
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Cache behind Items; it is Nothing until first read and again after any setter changes a
    ''' value.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Builds the dictionary lazily from the current field values and keeps returning the
            ' same instance until a setter clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", Me._entityID)
                _items.Add("SalesItemID", Me._salesItemID)
                _items.Add("SalesUnitPrice", Me._salesUnitPrice)
                _items.Add("GST", Me._gST)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Shared Methods "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As EntitySalesItemPolling

    Public Shared ReadOnly Property Empty() As EntitySalesItemPolling
        Get
            ' Created on first access and reused after that. It is filled through the setters, so
            ' each assignment raises OnPropertyChanged, because every MinValue differs from the
            ' default 0.
            If _empty Is Nothing Then
                Dim emptyInstance As New EntitySalesItemPolling
                With emptyInstance
                    .EntityID = Long.MinValue
                    .SalesItemID = Long.MinValue
                    .SalesUnitPrice = Decimal.MinValue
                    .GST = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks the properties up by name through reflection, and GetProperty returns Nothing for a
    ''' name that does not match, so renaming a property requires updating its string here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        Dim type As Type = GetType(EntitySalesItemPolling)
        result.Add(type.GetProperty("EntityID"))
        result.Add(type.GetProperty("SalesItemID"))
        result.Add(type.GetProperty("SalesUnitPrice"))
        result.Add(type.GetProperty("GST"))

        Return result
    End Function

    ' These exist for backward compatibility
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns exactly the same collection as PropertyInformation; this is what CreateReader in
        ' the list uses.
        Return PropertyInformation()
    End Function

#End Region

End Class

' Represents a sales item with two IDs, code, description, unit, two prices and barcode, built
' from arguments, the current reader row or a dictionary. Constructors write the fields directly.
' After construction, fields change only through setters, and every setter discards the cached
' Items dictionary, which the Items getter rebuilds on the next read, so Items follows the current
' values. A shared Empty instance and a reflection-based property list complete the type, and
' MobileSalesItemList uses that list to expose items as a reader.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

<Serializable()> _
Public Class MobileSalesItem
    Inherits EntityBase

#Region " Privates "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _groupID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesUnit As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesUnitPrice As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesUnitPrice2 As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _barcode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MobileSalesItem

#End Region

#Region " Properties "

    ''' <summary>
    ''' Setters raise PropertyChanged only when the value changes, after dropping the cached Items
    ''' dictionary.
    ''' </summary>
    Public Overridable Property SalesItemID() As Int64
        Get
            Return _salesItemID
        End Get
        Set(ByVal value As Int64)
            ' For Int64, Nothing compares as 0, so the second clause (old non-zero, new zero) is
            ' already covered by the first and the test is plain inequality: 5 to 5 does nothing,
            ' while 5 to 0 or 0 to 7 clears Items and raises the event; GroupID and both Decimal
            ' prices use the same shape.
            If Not _salesItemID = value OrElse Not (_salesItemID = Nothing) AndAlso (value = Nothing) Then
                _salesItemID = value
                ' The cache is cleared before the event, so a handler that reads Items during
                ' the notification sees the new value.
                _items = Nothing
                OnPropertyChanged("SalesItemID")
            End If
        End Set
    End Property

    Public Overridable Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            ' Three cases count as a change: Nothing to text, text to different text, and text to
            ' Nothing. The first clause short-circuits before _itemCode.Equals could run on
            ' Nothing. Equals is ordinal and case-sensitive, so "ab" to "AB" raises the event, and
            ' Nothing to "" counts as a change too. Description, SalesUnit and Barcode use the
            ' same test.
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property GroupID() As Int64
        Get
            Return _groupID
        End Get
        Set(ByVal value As Int64)
            If Not _groupID = value OrElse Not (_groupID = Nothing) AndAlso (value = Nothing) Then
                _groupID = value
                _items = Nothing
                OnPropertyChanged("GroupID")
            End If
        End Set
    End Property

    Public Overridable Property SalesUnit() As String
        Get
            Return _salesUnit
        End Get
        Set(ByVal value As String)
            If (_salesUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _salesUnit.Equals(value)) OrElse (value Is Nothing AndAlso _salesUnit IsNot Nothing) Then
                _salesUnit = value
                _items = Nothing
                OnPropertyChanged("SalesUnit")
            End If
        End Set
    End Property

    Public Overridable Property SalesUnitPrice() As Decimal
        Get
            Return _salesUnitPrice
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality is by value, so going from 1.0 to 1.00 is not a change and raises
            ' nothing.
            If Not _salesUnitPrice = value OrElse Not (_salesUnitPrice = Nothing) AndAlso (value = Nothing) Then
                _salesUnitPrice = value
                _items = Nothing
                OnPropertyChanged("SalesUnitPrice")
            End If
        End Set
    End Property

    Public Overridable Property SalesUnitPrice2() As Decimal
        Get
            Return _salesUnitPrice2
        End Get
        Set(ByVal value As Decimal)
            If Not _salesUnitPrice2 = value OrElse Not (_salesUnitPrice2 = Nothing) AndAlso (value = Nothing) Then
                _salesUnitPrice2 = value
                _items = Nothing
                OnPropertyChanged("SalesUnitPrice2")
            End If
        End Set
    End Property

    Public Overridable Property Barcode() As String
        Get
            Return _barcode
        End Get
        Set(ByVal value As String)
            If (_barcode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _barcode.Equals(value)) OrElse (value Is Nothing AndAlso _barcode IsNot Nothing) Then
                _barcode = value
                _items = Nothing
                OnPropertyChanged("Barcode")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fields are assigned directly, so no PropertyChanged is raised, and Items is built from these
    ''' values on its first read.
    ''' </summary>
    Public Sub New(ByVal salesItemID As Int64, ByVal itemCode As String, ByVal description As String, ByVal groupID As Int64, ByVal salesUnit As String, ByVal salesUnitPrice As Decimal, ByVal salesUnitPrice2 As Decimal, ByVal barcode As String)
        _salesItemID = salesItemID
        _itemCode = itemCode
        _description = description
        _groupID = groupID
        _salesUnit = salesUnit
        _salesUnitPrice = salesUnitPrice
        _salesUnitPrice2 = salesUnitPrice2
        _barcode = barcode
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after this one object is built, so no further rows can be read through
        ' it.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Never calls Read itself and reads whatever row the reader is on; MobileSalesItemList
    ''' advances the reader and passes False so the reader stays open between rows. The last
    ''' argument of each helper call is the default passed in: 0 for IDs, Decimal.Zero for prices,
    ''' Nothing for strings, the same values Empty holds.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _salesItemID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "SalesItemID", 0)
        _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _groupID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "GroupID", 0)
        _salesUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesUnit", Nothing)
        _salesUnitPrice = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesUnitPrice", Decimal.Zero)
        _salesUnitPrice2 = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesUnitPrice2", Decimal.Zero)
        _barcode = DataHelper.TryGetValueFromReader(Of String)(reader, "Barcode", Nothing)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key names that Items produces, so a dictionary shaped like Items can feed this
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _salesItemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesItemID", 0)
        _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", Nothing)
        _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", Nothing)
        _groupID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "GroupID", 0)
        _salesUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesUnit", Nothing)
        _salesUnitPrice = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitPrice", Decimal.Zero)
        _salesUnitPrice2 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesUnitPrice2", Decimal.Zero)
        _barcode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Barcode", Nothing)
    End Sub

#End Region

#Region " Overrides "

    ''' <summary>
    ''' A lazily built snapshot of the fields, keyed by property name; Nothing means it must be
    ''' rebuilt. XmlIgnore on Items keeps XML serialization from writing it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Values are boxed copies taken at build time, so a dictionary already handed out does
            ' not follow later changes. For example, after reading Items and then setting Barcode
            ' to "X", the next read returns a new dictionary with "X", while the old reference
            ' keeps the previous value.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                ' Keys and order match PropertyInformation; a new field has to be added here, in
                ' PropertyInformation, in each constructor and in Empty.
                _items.Add("SalesItemID", _salesItemID)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("GroupID", _groupID)
                _items.Add("SalesUnit", _salesUnit)
                _items.Add("SalesUnitPrice", _salesUnitPrice)
                _items.Add("SalesUnitPrice2", _salesUnitPrice2)
                _items.Add("Barcode", _barcode)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Shared "

    ''' <summary>
    ''' Created on first access and then returned as the same instance to every caller, so a
    ''' property set on it is seen by all later callers. On the fresh instance each assignment
    ''' equals the field's default, so no setter condition holds and no PropertyChanged is raised
    ''' while it is built.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As MobileSalesItem
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New MobileSalesItem
                With emptyInstance
                    .SalesItemID = 0
                    .ItemCode = Nothing
                    .Description = Nothing
                    .GroupID = 0
                    .SalesUnit = Nothing
                    .SalesUnitPrice = Decimal.Zero
                    .SalesUnitPrice2 = Decimal.Zero
                    .Barcode = Nothing
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection by reflection on each call. The names must match public properties,
    ''' because GetProperty returns Nothing for an unknown name and that Nothing would be added as
    ''' is.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim properties As New RENVATEC.Utilities.PropertyInfoCollection
        Dim itemType As Type = GetType(MobileSalesItem)

        properties.Add(itemType.GetProperty("SalesItemID"))
        properties.Add(itemType.GetProperty("ItemCode"))
        properties.Add(itemType.GetProperty("Description"))
        properties.Add(itemType.GetProperty("GroupID"))
        properties.Add(itemType.GetProperty("SalesUnit"))
        properties.Add(itemType.GetProperty("SalesUnitPrice"))
        properties.Add(itemType.GetProperty("SalesUnitPrice2"))
        properties.Add(itemType.GetProperty("Barcode"))
        Return properties
    End Function

    ''' <summary>
    ''' MobileSalesItemList.CreateReader passes this, so the reader's columns follow the order
    ''' above.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

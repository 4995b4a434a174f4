#Region " Imports "

Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Xml
Imports RENVATEC.Utilities
Imports Brinofen.XsltExports.BusinessObjects
Imports RENVATEC.Utilities.Extensions

#End Region

''' <summary>
''' An item waste record holding the item, waste date, quantity and reporting unit name. A
''' setter raises OnPropertyChanged only when the value really changes, and then clears the
''' cached Items dictionary.
''' </summary>
<Serializable()> _
Public Class ItemWaste : Inherits EntityBase

    ' private class member variables mapped to database fields
    ' - used by properties to get or set a value into or from their respective control
#Region " Member Variables "
    Private _itemId As Long
    Private _itemCode As String
    Private _wasteDate As Date
    Private _wasteQty As Decimal = 0D
    Private _reportingUomName As String
#End Region
#Region " Properties "

    Public Overridable Property ItemId As Long
        Get
            Return Me._itemId
        End Get
        Set(ByVal value As Long)

            If _itemId <> value Then
                _itemId = value
                ' Every setter must clear the Items snapshot. If one does not, Items keeps
                ' returning the old value after a change.
                Me._items = Nothing
                Me.OnPropertyChanged("ItemId")
            End If

        End Set
    End Property

    Public Overridable Property ItemCode As String
        Get
            Return Me._itemCode
        End Get
        Set(ByVal value As String)

            ' This check handles Nothing on either side before calling Equals. Equals compares
            ' ordinally and is case-sensitive, so "kg" to "KG" counts as a change. Nothing to
            ' String.Empty also counts as a change.
            If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                Me._items = Nothing
                Me.OnPropertyChanged("ItemCode")
            End If

        End Set
    End Property

    Public Overridable Property WasteDate As Date
        Get
            Return Me._wasteDate
        End Get
        Set(ByVal value As Date)

            ' DateTime equality compares ticks only. A value that differs only in Kind is not
            ' treated as a change and is not stored.
            If _wasteDate <> value Then
                _wasteDate = value
                Me._items = Nothing
                Me.OnPropertyChanged("WasteDate")
            End If

        End Set
    End Property

    Public Overridable Property WasteQty As Decimal
        Get
            Return Me._wasteQty
        End Get
        Set(ByVal value As Decimal)

            ' Decimal equality compares value, not scale. Setting 1.00 over 1.0 raises nothing
            ' and keeps 1.0.
            If _wasteQty <> value Then
                _wasteQty = value
                Me._items = Nothing
                Me.OnPropertyChanged("WasteQty")
            End If

        End Set
    End Property

    Public Overridable Property ReportingUomName As String
        Get
            Return Me._reportingUomName
        End Get
        Set(ByVal value As String)

            ' This uses the same null-safe, case-sensitive check as ItemCode.
            If (_reportingUomName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _reportingUomName.Equals(value)) OrElse (value Is Nothing AndAlso _reportingUomName IsNot Nothing) Then
                _reportingUomName = value
                Me._items = Nothing
                Me.OnPropertyChanged("ReportingUomName")
            End If

        End Set
    End Property
#End Region
#Region " Constructors "
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes an instance of this class from the supplied parameters
    ''' </summary>
    Public Sub New(ByVal itemId As Long, ByVal itemCode As String, ByVal wasteDate As DateTime, ByVal wasteQty As Decimal, _
                    ByVal reportingUomName As String)

        ' Fields are assigned directly, so no change notification is raised.
        Me._itemId = itemId

        Me._itemCode = itemCode

        Me._wasteDate = wasteDate

        Me._wasteQty = wasteQty

        Me._reportingUomName = reportingUomName

    End Sub

    ''' <summary>
    ''' Closes the reader once this one row has been read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Initializes an instance of this class from the supplied data reader
    ''' </summary>
    ''' <param name="reader">Data reader that holds the data to copy</param>
    ''' <param name="closeAfterRead">Flag indicates whether reader object will be closed after this operation</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        ' The fallbacks are Long.MinValue, Nothing, Date.MinValue and zero. The strings fall
        ' back to Nothing here, but to String.Empty in the dictionary constructor and in
        ' Empty.
        Me._itemId = DataHelper.TryGetValueFromReader(reader, "ItemId", Long.MinValue)

        Me._itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)

        Me._wasteDate = DataHelper.TryGetValueFromReader(reader, "WasteDate", Date.MinValue)

        Me._wasteQty = DataHelper.TryGetValueFromReader(reader, "WasteQty", Decimal.Zero)

        Me._reportingUomName = DataHelper.TryGetValueFromReader(Of String)(reader, "ReportingUomName", Nothing)

        ' This reads only the current row and never calls Read, so the caller must position
        ' the reader first. Closing here ends any remaining rows.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    Public Sub New(ByVal dictionary As IDictionary)

        Me._itemId = DataHelper.TryGetValueFromDictionary(dictionary, "ItemId", Long.MinValue)

        Me._itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)

        Me._wasteDate = DataHelper.TryGetValueFromDictionary(dictionary, "WasteDate", Date.MinValue)

        Me._wasteQty = DataHelper.TryGetValueFromDictionary(dictionary, "WasteQty", Decimal.Zero)

        Me._reportingUomName = DataHelper.TryGetValueFromDictionary(dictionary, "ReportingUomName", String.Empty)

    End Sub
    Public Sub New(ByVal source As ItemWaste)

        ' This goes through the setters, so OnPropertyChanged fires for each value that
        ' differs from a new instance's defaults (zero, Nothing, Date.MinValue).
        Me.ItemId = source.ItemId

        Me.ItemCode = source.ItemCode

        Me.WasteDate = source.WasteDate

        Me.WasteQty = source.WasteQty

        Me.ReportingUomName = source.ReportingUomName

    End Sub

#End Region
    Private _items As Generic.Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' The dictionary is built on first read and cached until a setter clears it. A new
            ' field must be added here, in a setter that clears _items, and in
            ' PropertyInformation.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemId", Me._itemId)
                _items.Add("ItemCode", Me._itemCode)
                _items.Add("WasteDate", Me._wasteDate)
                _items.Add("WasteQty", Me._wasteQty)
                _items.Add("ReportingUomName", Me._reportingUomName)
            End If
            Return _items
        End Get
    End Property

    'Private static instance that can 
    'be used to compare against
    Private Shared _empty As ItemWaste
    Public Shared ReadOnly Property Empty() As ItemWaste
        Get

            ' Empty is created once and then reused. Its values match the dictionary
            ' constructor's fallbacks.
            If _empty Is Nothing Then

                Dim emptyInstance As New ItemWaste
                With emptyInstance

                    .ItemId = Long.MinValue

                    .ItemCode = String.Empty

                    .WasteDate = Date.MinValue

                    .WasteQty = Decimal.Zero

                    .ReportingUomName = String.Empty

                End With
                _empty = emptyInstance

            End If
            Return _empty

        End Get
    End Property


#Region " PropertyInformation Method "
    ''' <summary>
    ''' Returns a collection containing information about properties of this class
    ''' </summary>
    ''' <returns>Collection of properties information for this class</returns>        
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        With GetType(ItemWaste)

            ' GetProperty returns Nothing for a name with no matching public property.
            ' Renaming a property without updating this string adds Nothing.
            result.Add(.GetProperty("ItemId"))

            result.Add(.GetProperty("ItemCode"))

            result.Add(.GetProperty("WasteDate"))

            result.Add(.GetProperty("WasteQty"))

            result.Add(.GetProperty("ReportingUomName"))

        End With
        Return result
    End Function
#End Region

#Region " ReaderPropertyInformation Method "
    ''' <summary>
    ''' Returns a collection containing information about properties of this class
    ''' that will be used by the data reader class.
    ''' </summary>
    ''' <returns>Collection of properties information for this class</returns>
    ''' <remarks>
    ''' This function just calls PropertyInformation() function. Subclasses can overload
    ''' this function differently so that data reader class has a different subset of properties
    ''' as of this class.
    ''' </remarks>
    ''' <seealso cref="PropertyInformation()"></seealso>
    ''' <seealso cref="ItemWasteList.CreateReader()"/>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' The reader columns are exactly the properties listed in PropertyInformation.
        Return PropertyInformation()
    End Function
#End Region

End Class

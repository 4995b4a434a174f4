' Defines two record types, tax zone mappings and tax zones, that are filled from a data reader
' row, a dictionary or explicit values, plus a list type for each that reads every row of a
' reader. Each record keeps its values in private fields and builds a name-keyed Items dictionary
' from them only when first asked, and every property setter drops that cached dictionary so it is
' rebuilt on the next read. PropertyInformation names the properties by string, and the list's
' CreateReader passes that set together with the list into the utility reader. A shared Empty
' instance built from sentinel values (Int32.MinValue, Decimal.MinValue, String.Empty) is
' available for each record type.
Option Strict On
Imports System.Linq
Imports System.Collections.Generic
Imports System.Xml.Serialization

Namespace ExportAndImports

#Region " Tax Zone Mapping Class "

    <Serializable()> _
    Public Class TaxZoneMappingType
        Inherits MxBusinessObject

#Region " Fields "

#Region " Constants "

#End Region

#Region " Variables "

        ''' <summary>
        ''' Backing fields are hidden from the debugger, so inspect them through the public
        ''' properties instead.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _mappingID As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _mappingName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As TaxZoneMappingType
        ''' <summary>
        ''' Lazily built cache behind Items; Nothing means it must be rebuilt from the current
        ''' fields.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#End Region

#Region " Constructors "

        Public Sub New()
        End Sub

        Public Sub New(ByVal mappingID As Int32, ByVal mappingName As String)
            _mappingID = mappingID
            _mappingName = mappingName
        End Sub

        ''' <summary>
        ''' Reads the current row only and never advances the reader, so the caller must already
        ''' have called Read; the list constructor relies on this and passes False so the shared
        ''' reader stays open between rows.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader, _
            Optional ByVal closeAfterRead As Boolean = True)
            _mappingID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "MappingID", Int32.MinValue)
            ' The reader path falls back to Nothing for the name, while the dictionary constructor
            ' and Empty use String.Empty, so code that tells the two apart by Nothing will see
            ' different results by source.
            _mappingName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "MappingName", Nothing)
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            _mappingID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "MappingID", Int32.MinValue)
            _mappingName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "MappingName", String.Empty)
        End Sub

#End Region

#Region " Public Properties "

        Public Overridable Property MappingID() As Int32
            Get
                Return _mappingID
            End Get
            Set(ByVal value As Int32)
                _mappingID = value
                ' Clearing the cache here keeps Items in step with the fields; without it Items
                ' would keep returning the old ID.
                _items = Nothing
            End Set
        End Property

        Public Overridable Property MappingName() As String
            Get
                Return _mappingName
            End Get
            Set(ByVal value As String)
                _mappingName = value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Excluded from XML serialization because it only repeats MappingID and MappingName. The
        ''' returned dictionary is the cached object itself, so editing it does not change the
        ''' fields, and the next setter call discards those edits.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("MappingID", _mappingID)
                    _items.Add("MappingName", _mappingName)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Created on first access and then the same instance is returned each time, so setting a
        ''' property on the result changes what every later caller of Empty receives.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As TaxZoneMappingType
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New TaxZoneMappingType
                    With emptyInstance
                        ' Assigned through the setters rather than the fields, which also clears
                        ' the (still empty) Items cache.
                        .MappingID = Int32.MinValue
                        .MappingName = String.Empty
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Properties are looked up by name string, so renaming a property without updating the
        ''' string here makes GetProperty return Nothing and that Nothing is added to the
        ''' collection. The order of the Add calls is the order passed on to CreateReader.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim propInfo As New RENVATEC.Utilities.PropertyInfoCollection
            Dim objType As Type = GetType(TaxZoneMappingType)
            propInfo.Add(objType.GetProperty("MappingID"))
            propInfo.Add(objType.GetProperty("MappingName"))
            Return propInfo
        End Function

        ''' <summary>
        ''' Currently the same set as PropertyInformation, kept separate so the reader's property
        ''' set can differ from the general one.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function


#End Region

    End Class

    <Serializable()> _
    Public Class TaxZoneMappingTypeList
        Inherits System.Collections.Generic.List(Of TaxZoneMappingType)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' An empty result set gives an empty list. Each row is built with closeAfterRead False so
        ''' the item constructor does not close the reader in the middle of the loop.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader, _
            Optional ByVal closeAfterRead As Boolean = True)
            With reader
                Try
                    Do While .Read
                        MyBase.Add(New TaxZoneMappingType(reader, False))
                    Loop
                Finally
                    ' Runs in Finally, so when closeAfterRead is True the reader is closed even if
                    ' Read or an item constructor throws; the IsClosed check skips a reader
                    ' something else already closed.
                    If Not .IsClosed Then
                        If closeAfterRead Then
                            .Close()
                        End If
                    End If
                End Try
            End With
        End Sub

        ''' <summary>
        ''' Me.ToArray yields an array of the derived type that widens to MxBusinessObject; the new
        ''' list holds the same object references, so adding or removing items in it leaves this
        ''' list unchanged.
        ''' </summary>
        Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
            Return New List(Of MxBusinessObject)(Me.ToArray)
        End Function

        ''' <summary>
        ''' Hands this list and ReaderPropertyInformation to the utility reader, so changing which
        ''' properties PropertyInformation adds changes what the reader is given.
        ''' </summary>
        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TaxZoneMappingType)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TaxZoneMappingType)(Me, TaxZoneMappingType.ReaderPropertyInformation)
        End Function


    End Class

#End Region

#Region " Tax Zone "

    <Serializable()> _
    Public Class TaxZone
        Inherits MxBusinessObject

#Region " Fields "

#Region " Constants "

#End Region

#Region " Variables "

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _taxZoneID As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _taxZoneDesc As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemMappingLevel As String
        ''' <summary>
        ''' ItemMappingID and TaxType share the Int32.MinValue sentinel that Empty and the reader
        ''' and dictionary fallbacks use.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemMappingID As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _taxType As Int32
        ''' <summary>
        ''' Decimal.MinValue is the sentinel for an unset rate, so a real rate of zero stays
        ''' distinct from one that was never supplied.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _rate As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As TaxZone
        Private _items As Dictionary(Of String, Object)

#End Region

#End Region

#Region " Constructors "

        Public Sub New()
        End Sub

        Public Sub New(ByVal taxZoneID As String, ByVal taxZoneDesc As String, ByVal itemMappingLevel As String, _
                        ByVal itemMappingID As Int32, ByVal taxType As Int32, ByVal rate As Decimal)
            _taxZoneID = taxZoneID
            _taxZoneDesc = taxZoneDesc
            _itemMappingLevel = itemMappingLevel
            _itemMappingID = itemMappingID
            _taxType = taxType
            _rate = rate
        End Sub

        ''' <summary>
        ''' Like the mapping type, this reads only the row the caller has already moved to with
        ''' Read. Missing string columns fall back to Nothing here but to String.Empty in the
        ''' dictionary constructor.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader, _
            Optional ByVal closeAfterRead As Boolean = True)
            _taxZoneID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "TaxZoneID", Nothing)
            _taxZoneDesc = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "TaxZoneDesc", Nothing)
            _itemMappingLevel = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemMappingLevel", Nothing)
            _itemMappingID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "ItemMappingID", Int32.MinValue)
            _taxType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "TaxType", Int32.MinValue)
            _rate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "Rate", Decimal.MinValue)
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Keys must match the property names exactly, as in the Items dictionary, so a dictionary
        ''' taken from Items of another TaxZone builds an equivalent instance.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _taxZoneID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TaxZoneID", String.Empty)
            _taxZoneDesc = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "TaxZoneDesc", String.Empty)
            _itemMappingLevel = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemMappingLevel", String.Empty)
            _itemMappingID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "ItemMappingID", Int32.MinValue)
            _taxType = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "TaxType", Int32.MinValue)
            _rate = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "Rate", Decimal.MinValue)
        End Sub

#End Region

#Region " Public Properties "

        Public Overridable Property TaxZoneID() As String
            Get
                Return _taxZoneID
            End Get
            Set(ByVal value As String)
                _taxZoneID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property TaxZoneDesc() As String
            Get
                Return _taxZoneDesc
            End Get
            Set(ByVal value As String)
                _taxZoneDesc = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ItemMappingLevel() As String
            Get
                Return _itemMappingLevel
            End Get
            Set(ByVal value As String)
                _itemMappingLevel = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property ItemMappingID() As Int32
            Get
                Return _itemMappingID
            End Get
            Set(ByVal value As Int32)
                _itemMappingID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property TaxType() As Int32
            Get
                Return _taxType
            End Get
            Set(ByVal value As Int32)
                _taxType = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Rate() As Decimal
            Get
                Return _rate
            End Get
            Set(ByVal value As Decimal)
                _rate = value
                ' Every setter ends by dropping the cache. For example, reading Items on a zone
                ' with Rate 0.075 builds six entries holding 0.075; setting Rate to 0.08 clears
                ' the cache, and the next Items read rebuilds all six entries with 0.08.
                _items = Nothing
            End Set
        End Property

        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' The keys added here match the names in PropertyInformation and the dictionary
                ' constructor, and a new field must be added in all three places to round-trip.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("TaxZoneID", _taxZoneID)
                    _items.Add("TaxZoneDesc", _taxZoneDesc)
                    _items.Add("ItemMappingLevel", _itemMappingLevel)
                    _items.Add("ItemMappingID", _itemMappingID)
                    _items.Add("TaxType", _taxType)
                    _items.Add("Rate", _rate)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Shared and mutable like the mapping type's Empty; a caller that changes a property on it
        ''' changes it for every later caller.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As TaxZone
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New TaxZone
                    With emptyInstance
                        .TaxZoneID = String.Empty
                        .TaxZoneDesc = String.Empty
                        .ItemMappingLevel = String.Empty
                        .ItemMappingID = Int32.MinValue
                        .TaxType = Int32.MinValue
                        .Rate = Decimal.MinValue
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Six properties in declaration order; the same name-string caveat applies, and a failed
        ''' lookup puts Nothing into the collection.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim propInfo As New RENVATEC.Utilities.PropertyInfoCollection
            Dim objType As Type = GetType(TaxZone)
            propInfo.Add(objType.GetProperty("TaxZoneID"))
            propInfo.Add(objType.GetProperty("TaxZoneDesc"))
            propInfo.Add(objType.GetProperty("ItemMappingLevel"))
            propInfo.Add(objType.GetProperty("ItemMappingID"))
            propInfo.Add(objType.GetProperty("TaxType"))
            propInfo.Add(objType.GetProperty("Rate"))
            Return propInfo
        End Function

        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function


#End Region

    End Class

    <Serializable()> _
    Public Class TaxZoneList
        Inherits System.Collections.Generic.List(Of TaxZone)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Same loop as the mapping list: one TaxZone per row, reader kept open between rows, and
        ''' closed in Finally only when closeAfterRead is True and it is still open.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader, _
            Optional ByVal closeAfterRead As Boolean = True)
            With reader
                Try
                    Do While .Read
                        MyBase.Add(New TaxZone(reader, False))
                    Loop
                Finally
                    If Not .IsClosed Then
                        If closeAfterRead Then
                            .Close()
                        End If
                    End If
                End Try
            End With
        End Sub

        ''' <summary>
        ''' Copies the references into a new base-typed list so callers can handle tax zones with
        ''' other business objects.
        ''' </summary>
        Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
            Return New List(Of MxBusinessObject)(Me.ToArray)
        End Function

        ''' <summary>
        ''' The reader receives this list and the TaxZone property set, in the order
        ''' PropertyInformation adds them.
        ''' </summary>
        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of TaxZone)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of TaxZone)(Me, TaxZone.ReaderPropertyInformation)
        End Function


    End Class

#End Region

End Namespace

' Holds one combo add-in item row (its ID, add-in PLU, description and polled-data translation ID)
' and a list that loads many rows from one data reader. A record comes from explicit values, a
' reader row, a dictionary or another record. Numeric fields a source lacks fall back to
' Int64.MinValue, the same value the shared Empty instance carries. Each setter clears the cached
' Items dictionary so it is rebuilt from the current fields on its next read.
Imports RENVATEC.Utilities

#Region " ComboAddInItem "

<Serializable()> _
Public Class ComboAddInItem
    Inherits MxBusinessObject

#Region " Properties "

    Private _comboAddInItemID As Int64
    Private _addInItemPLU As Int64
    Private _description As String
    Private _polledDataTranslationID As Int64

    Public Property ComboAddInItemID() As Int64
        Get
            Return _comboAddInItemID
        End Get
        Set(ByVal Value As Int64)
            _comboAddInItemID = Value
            ' Without this reset, Items would keep the values it was built with. For example,
            ' after Items has been read, setting ComboAddInItemID to 42 makes the next read list
            ' 42.
            _items = Nothing
        End Set
    End Property
    Public Property AddInItemPLU() As Int64
        Get
            Return _addInItemPLU
        End Get
        Set(ByVal Value As Int64)
            _addInItemPLU = Value
            _items = Nothing
        End Set
    End Property
    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            _description = Value
            _items = Nothing
        End Set
    End Property
    Public Property PolledDataTranslationID() As Int64
        Get
            Return _polledDataTranslationID
        End Get
        Set(ByVal Value As Int64)
            _polledDataTranslationID = Value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' </summary>
    ''' <remarks>
    ''' This must be called in order to be serialized for caching
    ''' </remarks>
    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal comboAddInItemID As Int64, ByVal addInItemPLU As Int64, ByVal description As String, ByVal polledDataTranslationID As Int64)
        MyBase.New()

        Me._comboAddInItemID = comboAddInItemID
        Me._addInItemPLU = addInItemPLU
        Me._description = description
        Me._polledDataTranslationID = polledDataTranslationID


    End Sub
    ''' <summary>
    ''' Reads the row the reader is already positioned on. A missing Description falls back to
    ''' Nothing here but to String.Empty in the dictionary constructor, so the two sources can give
    ''' different Description values for the same missing data.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        _comboAddInItemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ComboAddInItemID", Int64.MinValue)
        _addInItemPLU = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "AddInItemPLU", Int64.MinValue)
        _description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _polledDataTranslationID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "PolledDataTranslationID", Int64.MinValue)



        ' Passing False keeps the reader open for further rows, as ComboAddInItemList does.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Uses the same keys as the reader constructor. Description defaults to String.Empty here,
    ''' which is also the value Empty carries.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _comboAddInItemID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ComboAddInItemID", Int64.MinValue)
        _addInItemPLU = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "AddInItemPLU", Int64.MinValue)
        _description = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _polledDataTranslationID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "PolledDataTranslationID", Int64.MinValue)


    End Sub

    ''' <summary>
    ''' Goes through the setters, which also clear Items; Description ends up pointing to the same
    ''' string as source.
    ''' </summary>
    Public Sub New(ByVal source As ComboAddInItem)

        Me.ComboAddInItemID = source.ComboAddInItemID
        Me.AddInItemPLU = source.AddInItemPLU
        Me.Description = source.Description
        Me.PolledDataTranslationID = source.PolledDataTranslationID

    End Sub
#End Region

#Region " Overrides "

    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Built once and reused until a setter clears it; XmlIgnore keeps it out of XML serialization.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ComboAddInItemID", _comboAddInItemID)
                _items.Add("AddInItemPLU", _addInItemPLU)
                _items.Add("Description", _description)
                _items.Add("PolledDataTranslationID", _polledDataTranslationID)


            End If

            Return _items
        End Get
    End Property

#End Region

#Region " Shared "

    Private Shared _empty As ComboAddInItem
    ''' <summary>
    ''' Created on first access and returned as the same instance afterwards. Its properties have
    ''' public setters, so a change made to it is seen by every later caller of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ComboAddInItem
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ComboAddInItem

                With emptyInstance
                    .ComboAddInItemID = Int64.MinValue
                    .AddInItemPLU = Int64.MinValue
                    .Description = String.Empty
                    .PolledDataTranslationID = Int64.MinValue
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property


#End Region

End Class

#Region " ComboAddInItemList "

<Serializable()> _
Public Class ComboAddInItemList
    Inherits List(Of ComboAddInItem)

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Loads every remaining row, telling each record not to close the reader, and closes the
    ''' reader once the loop ends.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)

        MyBase.New()
        While reader.Read

            Me.Add(New ComboAddInItem(reader, False))

        End While

        ' Skips Close when the reader is already closed.
        If reader.IsClosed = False Then
            reader.Close()
        End If

    End Sub

#End Region

#Region "Overrides"

    ''' <summary>
    ''' Copies references only, so the returned list holds the same records as this one.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)

        Return New List(Of MxBusinessObject)(Me.ToArray)

    End Function


#End Region

End Class

#End Region

#End Region

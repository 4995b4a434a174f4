' Holds one combo recognition row, linking a part PLU and its description to a combo mapping ID
' with a quantity, and a list that loads such rows from a data reader. Records come from explicit
' values, a reader row, a dictionary or another record. Missing numeric values fall back to
' Int64.MinValue or Integer.MinValue, the values the shared Empty instance holds. Every setter
' clears the cached Items dictionary, so Items is rebuilt from the current fields the next time it
' is read.
Imports RENVATEC.Utilities

#Region " ComboRecognition "

<Serializable()> _
Public Class ComboRecognition
    Inherits MxBusinessObject

#Region " Properties "

    Private _comboRecognitionID As Int64
    Private _comboPartPLU As Int64
    ''' <summary>
    ''' Holds the ID of a combo mapping, read from the ComboMappingID column or key.
    ''' </summary>
    Private _comboMappingID As Int64
    Private _comboPartDescription As String
    ''' <summary>
    ''' A plain Integer, unlike the Int64 IDs, so its fallback is Integer.MinValue (-2147483648).
    ''' </summary>
    Private _quantity As Integer

    Public Property ComboRecognitionID() As Int64
        Get
            Return _comboRecognitionID
        End Get
        Set(ByVal Value As Int64)
            _comboRecognitionID = Value
            ' Resetting the cache keeps Items in step with the fields. For example, after Items
            ' has been read, setting Quantity to 2 means the next read reports 2 instead of the
            ' old count.
            _items = Nothing
        End Set
    End Property
    Public Property ComboPartPLU() As Int64
        Get
            Return _comboPartPLU
        End Get
        Set(ByVal Value As Int64)
            _comboPartPLU = Value
            _items = Nothing
        End Set
    End Property
    Public Property ComboMappingID() As Int64
        Get
            Return _comboMappingID
        End Get
        Set(ByVal Value As Int64)
            _comboMappingID = Value
            _items = Nothing
        End Set
    End Property
    Public Property ComboPartDescription() As String
        Get
            Return _comboPartDescription
        End Get
        Set(ByVal Value As String)
            _comboPartDescription = Value
            _items = Nothing
        End Set
    End Property
    Public Property Quantity() As Integer
        Get
            Return _quantity
        End Get
        Set(ByVal Value As Integer)
            _quantity = Value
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

    Public Sub New(ByVal comboRecognitionID As Int64, ByVal comboPartPLU As Int64, ByVal comboMappingID As Int64, ByVal comboPartDescription As String, ByVal quantity As Integer)
        MyBase.New()

        Me._comboRecognitionID = comboRecognitionID
        Me._comboPartPLU = comboPartPLU
        Me._comboMappingID = comboMappingID
        Me._comboPartDescription = comboPartDescription
        Me._quantity = quantity


    End Sub
    ''' <summary>
    ''' Reads from the row the caller has already moved to with Read. Each third argument is the
    ''' fallback given to TryGetValueFromReader, and a missing ComboPartDescription becomes Nothing.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        _comboRecognitionID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ComboRecognitionID", Int64.MinValue)
        _comboPartPLU = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ComboPartPLU", Int64.MinValue)
        _comboMappingID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ComboMappingID", Int64.MinValue)
        _comboPartDescription = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "ComboPartDescription", Nothing)
        _quantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "Quantity", Integer.MinValue)



        ' Closing here would end the result set, so ComboRecognitionList passes False while it is
        ' still looping.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Uses the same keys as the reader constructor, but a missing ComboPartDescription becomes
    ''' String.Empty rather than Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _comboRecognitionID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ComboRecognitionID", Int64.MinValue)
        _comboPartPLU = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ComboPartPLU", Int64.MinValue)
        _comboMappingID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ComboMappingID", Int64.MinValue)
        _comboPartDescription = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ComboPartDescription", String.Empty)
        _quantity = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "Quantity", Integer.MinValue)


    End Sub

    ''' <summary>
    ''' Copies through the setters; apart from the shared description string, the new record shares
    ''' no state with source.
    ''' </summary>
    Public Sub New(ByVal source As ComboRecognition)

        Me.ComboRecognitionID = source.ComboRecognitionID
        Me.ComboPartPLU = source.ComboPartPLU
        Me.ComboMappingID = source.ComboMappingID
        Me.ComboPartDescription = source.ComboPartDescription
        Me.Quantity = source.Quantity

    End Sub
#End Region

#Region " Overrides "

    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Rebuilt from the fields only when a setter has set it to Nothing; XmlIgnore keeps it out of
    ''' XML serialization.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ComboRecognitionID", _comboRecognitionID)
                _items.Add("ComboPartPLU", _comboPartPLU)
                _items.Add("ComboMappingID", _comboMappingID)
                _items.Add("ComboPartDescription", _comboPartDescription)
                _items.Add("Quantity", _quantity)


            End If

            Return _items
        End Get
    End Property

#End Region

#Region " Shared "

    Private Shared _empty As ComboRecognition
    ''' <summary>
    ''' Created on first access and then reused, so changing the returned object changes Empty for
    ''' all later callers.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ComboRecognition
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ComboRecognition

                With emptyInstance
                    .ComboRecognitionID = Int64.MinValue
                    .ComboPartPLU = Int64.MinValue
                    .ComboMappingID = Int64.MinValue
                    .ComboPartDescription = String.Empty
                    ' Integer.MinValue here matches the fallback the reader and dictionary
                    ' constructors use for a missing Quantity.
                    .Quantity = Integer.MinValue
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property


#End Region

End Class

#Region " ComboRecognitionList "

<Serializable()> _
Public Class ComboRecognitionList
    Inherits List(Of ComboRecognition)

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Loads one record per remaining row, each told not to close the reader, and closes the reader
    ''' after the loop.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)

        MyBase.New()
        While reader.Read

            Me.Add(New ComboRecognition(reader, False))

        End While

        ' Only an open reader is closed.
        If reader.IsClosed = False Then
            reader.Close()
        End If

    End Sub

#End Region

#Region "Overrides"

    ''' <summary>
    ''' The returned list holds the same recognition records, not copies.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)

        Return New List(Of MxBusinessObject)(Me.ToArray)

    End Function


#End Region

End Class

#End Region

#End Region

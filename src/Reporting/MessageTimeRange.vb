' Pairs a string Id with an integer Range and keeps such pairs in a collection keyed by Id.
' MessageTimeRange can be built from values, from the current row of an IDataReader, or from an
' IDictionary. Its setters store the value and clear the lazily built Items cache, with no
' equality check or notification. MessageTimeRangeCollection uses each item's Key, which is its
' Id, as the lookup key. Its reader constructor reads all rows, telling each item not to close the
' reader, and closes it at the end only when asked.
#Region " Namespace Imports "
Imports Brinofen.Common.Domain
Imports System.Data
#End Region

Namespace Reporting


    <Serializable()> _
    Public Class MessageTimeRange
        Inherits Brinofen.BusinessObjects.MxBusinessObject

#Region " Fields "
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _id As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _timeRange As RENVATEC.Utilities.Range(Of Integer)
#End Region

#Region " properties "
        Public Overridable Property Id As String
            Get
                Return _id
            End Get
            Set(ByVal value As String)
                _id = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property TimeRange As RENVATEC.Utilities.Range(Of Integer)
            Get
                Return _timeRange
            End Get
            Set(ByVal value As RENVATEC.Utilities.Range(Of Integer))
                _timeRange = value
                _items = Nothing
            End Set
        End Property

#End Region

#Region " Constructors "
        Public Sub New()
        End Sub


        Public Sub New(ByVal id As String, ByVal timeRange As RENVATEC.Utilities.Range(Of Integer))
            _id = id
            _timeRange = timeRange
        End Sub


        ''' <summary>
        ''' Reads the current row only; with the default closeAfterRead of True the reader is closed
        ''' afterwards, so the collection passes False while looping.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            _id = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "Id", Nothing)
            _timeRange = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of RENVATEC.Utilities.Range(Of Integer))(reader, "TimeRange", Nothing)
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub


        ''' <summary>
        ''' Id falls back to String.Empty here but to Nothing in the reader overload.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _id = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Id", String.Empty)
            _timeRange = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of RENVATEC.Utilities.Range(Of Integer))(dictionary, "TimeRange", Nothing)
        End Sub

#End Region

#Region " Items Collection "
        Private _items As Dictionary(Of String, Object)

        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                '** Lazy creation of items collection
                If _items Is Nothing Then
                    ' Built once and reused until a setter sets _items back to Nothing.
                    _items = New Dictionary(Of String, Object)
                    _items.Add("Id", _id)
                    _items.Add("TimeRange", _timeRange)
                End If

                Return _items
            End Get
        End Property

#End Region

#Region "Shared Empty"
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As MessageTimeRange

        Public Shared ReadOnly Property Empty() As MessageTimeRange
            Get
                ' Created on first access and then shared, so every caller gets the same instance,
                ' with Id String.Empty and TimeRange Nothing.
                If _empty Is Nothing Then
                    Dim emptyInstance As New MessageTimeRange
                    With emptyInstance
                        .Id = String.Empty
                        .TimeRange = Nothing
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
#End Region

#Region " PropertyInformation "
        '''<summary>
        '''Gets the <see cref="RENVATEC.Utilities.PropertyInfoCollection">PropertyInfo</see> contained in this object.
        '''</summary>
        '''<returns>a collection of <see cref="System.Reflection.PropertyInfo"></see> as a PropertyInfoCollection</returns>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim properties As New RENVATEC.Utilities.PropertyInfoCollection
            With GetType(MessageTimeRange)
                properties.Add(.GetProperty("Id"))
                properties.Add(.GetProperty("TimeRange"))
            End With
            Return properties
        End Function


        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region


#Region " Properties "
        ''' <summary>
        ''' The key MessageTimeRangeCollection files this item under. Changing Id on an item already
        ''' in a collection does not move it to the new key, because KeyedCollection records the key
        ''' when the item is added.
        ''' </summary>
        Public ReadOnly Property Key() As String
            Get
                Return Me.Id
            End Get
        End Property
#End Region


    End Class


#Region " MessageTimeRangeCollection "
    <Serializable()> _
    Public Class MessageTimeRangeCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, MessageTimeRange)


        Protected Overrides Function GetKeyForItem(ByVal item As MessageTimeRange) As String
            Return item.Key
        End Function

#Region " Constructors "
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Add throws ArgumentException if two rows carry the same Id; the Finally block still
        ''' closes the reader when closeAfterRead is True.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            Try
                Do While reader.Read()
                    Me.Add(New MessageTimeRange(reader, False))
                Loop
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

#End Region

#Region " Shared Methods "
        Public Overloads Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of MessageTimeRange)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of MessageTimeRange)(Me, MessageTimeRange.ReaderPropertyInformation)
        End Function


        Public Sub AddRange(ByVal rangeToAdd As IList(Of MessageTimeRange))
            For Each value As MessageTimeRange In rangeToAdd
                ' Skips any item whose Key is already present, including repeats within
                ' rangeToAdd: with A already held, adding A, B, B adds only the first B.
                If Not Me.Contains(value.Key) Then
                    Me.Add(value)
                End If
            Next
        End Sub


        ''' <summary>
        ''' Returns through the ByRef parameter instead of a success flag; when the key is absent,
        ''' value becomes defaultValue, which is Nothing unless one is given.
        ''' </summary>
        Public Sub TryGetValue(ByVal key As String, ByRef value As MessageTimeRange, Optional ByVal defaultValue As MessageTimeRange = Nothing)
            If Me.Contains(key) Then
                value = Me.Item(key)
            Else
                value = defaultValue
            End If
        End Sub
#End Region


    End Class

#End Region


End Namespace

' Pairs a store number with a latest-transaction date and fills them from the current row of an
' IDataReader, from a dictionary or from explicit arguments. The setters assign unconditionally,
' clear the cached Items dictionary and raise no change notification. Items rebuilds the
' dictionary lazily on its next read. PropertyInformation reflects the same two properties, and
' Empty lazily builds one shared instance.
Imports System.Xml.Serialization
Imports System.Reflection
Imports RENVATEC.Utilities

Namespace Welmera
    <Serializable()> _
    Public Class LatestTransactionData
        Inherits MxBusinessObject

#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal storeNumber As String, ByVal latestTransaction As Date)
            MyBase.New()

            Me._storeNumber = storeNumber
            Me._latestTransaction = latestTransaction
        End Sub
        ''' <summary>
        ''' Reads only the current row, and by default closes the reader afterwards.
        ''' LatestTransactionDataList passes False so that the reader stays open for its loop.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            MyBase.New()

            _storeNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
            _latestTransaction = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "LatestTransaction", MxConstants.DATETIME_NULL)

            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()

            ' The dictionary form defaults StoreNumber to String.Empty, whereas the reader form
            ' defaults it to Nothing.
            _storeNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
            _latestTransaction = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "LatestTransaction", MxConstants.DATETIME_NULL)

        End Sub

#End Region

#Region " Properties "

        Public Overridable Property StoreNumber() As String
            Get
                Return _storeNumber
            End Get
            Set(ByVal value As String)
                ' Stores the value even when it is unchanged and raises no notification. Clearing
                ' the cache makes Items pick up the new value.
                _storeNumber = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property LatestTransaction() As Date
            Get
                Return _latestTransaction
            End Get
            Set(ByVal value As Date)
                ' Same as StoreNumber: the value is always stored, and the Items cache is dropped.
                _latestTransaction = value
                _items = Nothing
            End Set
        End Property

        <XmlIgnoreAttribute()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Rebuilt from the two fields when the cache is empty, using the same names as
                ' PropertyInformation.
                If Me._items Is Nothing Then
                    Me._items = New System.Collections.Generic.Dictionary(Of String, Object)
                    Me._items.Add("StoreNumber", Me._storeNumber)
                    Me._items.Add("LatestTransaction", Me._latestTransaction)
                End If
                Return Me._items
            End Get
        End Property

        '''-----------------------------------------------------------------------------
        ''' <summary>
        '''	Returns an Empty LatestTransactionData Object.
        ''' </summary>
        '''-----------------------------------------------------------------------------
        Public Shared ReadOnly Property Empty() As LatestTransactionData
            Get
                If _empty Is Nothing Then
                    ' The instance is filled in a local variable first, so the shared field only
                    ' ever holds a fully populated object. Every caller gets that same object, and
                    ' changes made to it are visible to all.
                    Dim emptyInstance As New LatestTransactionData()
                    With emptyInstance
                        .StoreNumber = String.Empty
                        .LatestTransaction = MxConstants.DATETIME_NULL
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region " PropertyInformation "

        '''-----------------------------------------------------------------------------
        ''' <summary>
        ''' Returns a Property Information Collection for the LatestTransactionData object.
        ''' </summary>
        '''-----------------------------------------------------------------------------
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' Built fresh by reflection on each call. GetProperty returns Nothing for a name that
            ' matches no property, so these strings must follow any rename.
            Dim t As Type = GetType(LatestTransactionData)
            Dim props As New PropertyInfoCollection
            props.Add(t.GetProperty("StoreNumber"))
            props.Add(t.GetProperty("LatestTransaction"))

            Return props
        End Function
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Returns the same two properties as PropertyInformation.
            Return LatestTransactionData.PropertyInformation
        End Function

#End Region

#Region " Data Members "
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _storeNumber As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _latestTransaction As Date
        ''' <summary>
        ''' Empty static member variable.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As LatestTransactionData
        ''' <summary>
        ''' Cache behind Items; every setter call resets it to Nothing.
        ''' </summary>
        Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region

    End Class
End Namespace

' Models a vendor name, vendor ID and split value, built from explicit values, one data reader row
' or a dictionary. The fields are exposed as name/value pairs through a lazily built Items
' dictionary, and each setter clears it so the next read rebuilds it. VendorSplitList reads every
' row of a reader into VendorSplit objects and can wrap them again as a reader, using the property
' set from PropertyInformation.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports System.Reflection
Imports RENVATEC.Utilities

''' <summary>
'''<para>Represents a V_VendorSplit business object.</para>
''' </summary>
<Serializable()>
Public Class VendorSplit
    Inherits MxBusinessObject

#Region "Fields (5) "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _vendorName As String

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _vendorID As Long

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _split As Double

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As VendorSplit

    ''' <summary>
    ''' Cache for Items; Nothing means it must be rebuilt on the next read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region 'Fields

#Region "Properties (5) "

    Public Overridable Property VendorName As String
        Get
            Return _vendorName
        End Get
        Set(value As String)
            _vendorName = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property VendorID As Long
        Get
            Return _vendorID
        End Get
        Set(value As Long)
            _vendorID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property Split As Double
        Get
            Return _split
        End Get
        Set(value As Double)
            _split = value
            _items = Nothing
        End Set
    End Property

    <XmlIgnore()>
    Public Overrides ReadOnly Property Items As System.Collections.Generic.Dictionary(Of System.String, System.Object)
        Get
            ' Fields are boxed into the dictionary when it is built; later changes reach it only
            ' because every setter resets the cache to Nothing.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("VendorName", _vendorName)
                _items.Add("VendorID", _vendorID)
                _items.Add("Split", _split)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property [Empty] As VendorSplit
        Get
            ' Created once and shared, so every caller gets the same instance, and assigning to
            ' its properties changes what Empty returns everywhere.
            If _empty Is Nothing Then
                Dim emptyInstance As New VendorSplit
                emptyInstance.VendorName = String.Empty
                emptyInstance.VendorID = Long.MinValue
                emptyInstance.Split = Double.MinValue
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region 'Properties

#Region "Constructors (4) "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(vendorName As String, vendorID As Long, split As Double)
        MyBase.New()
        _vendorName = vendorName
        _vendorID = vendorID
        _split = split
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is currently on, so the caller must already have advanced it.
    ''' With the default closeAfterRead of True, the reader is closed after this single row, which
    ''' is why VendorSplitList passes False. VendorName is given Nothing as its fallback here but
    ''' String.Empty in the dictionary constructor.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
        MyBase.New()
        Me._vendorName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
        Me._vendorID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "VendorID", Long.MinValue)
        Me._split = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "Split", Double.MinValue)
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(dictionary As System.Collections.IDictionary)
        MyBase.New()
        Me._vendorName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
        Me._vendorID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "VendorID", Long.MinValue)
        Me._split = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "Split", Double.MinValue)
    End Sub

#End Region

#Region "Methods (2) "

    ''' <summary>
    ''' Lists the three public properties in a fixed order; ReaderPropertyInformation returns this
    ''' same set, and VendorSplitList.CreateReader hands it to the data reader wrapper.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim infoCol As New PropertyInfoCollection
        Dim t As Type = GetType(VendorSplit)
        infoCol.Add(t.GetProperty("VendorName"))
        infoCol.Add(t.GetProperty("VendorID"))
        infoCol.Add(t.GetProperty("Split"))
        Return infoCol

    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

        Return PropertyInformation()

    End Function

#End Region

End Class

''' <summary>
'''Represents a generic list of VendorSplit objects.
''' </summary>
<Serializable()> _
Public Class VendorSplitList
    Inherits List(Of VendorSplit)

#Region "Constructors (2) "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Advances through every remaining row and builds one VendorSplit per row without letting it
    ''' close the reader. The Finally block closes the reader, even when a row fails, unless
    ''' closeAfterRead is False or the reader is already closed.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
        MyBase.New()
        Try
            While (reader.Read())
                Me.Add(New VendorSplit(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "Methods (2) "

    ''' <summary>
    ''' Returns a new list holding the same item references typed as the base class; adding to or
    ''' removing from it leaves this list unchanged.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of VendorSplit)
        Return New MxBusinessObjectDataReader(Of VendorSplit)(Me, VendorSplit.ReaderPropertyInformation)
    End Function

#End Region

End Class

' Holds a module id and its name, and nests MXModuleType, which names module kinds from Global (0)
' to Attendance (8). The object can be filled from explicit values, from the current row of a
' reader, from a dictionary keyed by property name, or from another instance. Each setter clears
' the cached Items dictionary. Empty shares a single instance whose fields are marked unset.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities


#Region "MxModule"

<Serializable()> _
Public Class MxModule
    Inherits MxBusinessObject

#Region "Private Members"

    ''' <summary>
    ''' The backing fields are hidden from the debugger's variable view, so inspect them through the
    ''' properties.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mxModuleID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mxModuleName As String
    ''' <summary>
    ''' Filled on first use of Empty and shared by every caller afterwards.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MxModule
    ''' <summary>
    ''' Cached snapshot for Items, set back to Nothing by each setter.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Initializes a new instance of the MxModule class.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Initializes a new instance of the MxModule class.
    ''' </summary>
    Public Sub New(ByVal mxModuleID As Integer, _
        ByVal mxModuleName As String)

        ' Direct assignment; a new object has no cache to clear.
        _mxModuleID = mxModuleID
        _mxModuleName = mxModuleName

    End Sub
    ''' <summary>
    ''' Initializes a new instance of the MxModule class.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        ' Reads the reader's current row, so the caller positions it with Read first.
        _mxModuleID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "MxModuleID", Integer.MinValue)
        ' The string fallback here is Nothing, while the dictionary constructor passes
        ' String.Empty.
        _mxModuleName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "MxModuleName", CType(Nothing, String))

        ' Pass False when the caller keeps reading further rows from the same reader.
        If closeAfterRead Then
            reader.Close()
        End If

    End Sub
    ''' <summary>
    ''' Initializes a new instance of the MxModule class.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)

        ' The keys match the property names Items writes.
        _mxModuleID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "MxModuleID", Integer.MinValue)
        _mxModuleName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "MxModuleName", String.Empty)

    End Sub
    ''' <summary>
    ''' Initializes a new instance of the MxModule class.
    ''' </summary>
    Public Sub New(ByVal source As MxModule)

        ' Copies through the Overridable setters, so subclass overrides run during the copy.
        MxModuleID = source.MxModuleID
        MxModuleName = source.MxModuleName

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Each setter stores the value and then clears _items so Items is rebuilt on its next read.
    ''' </summary>
    Public Overridable Property MxModuleID() As Integer
        Get
            Return _mxModuleID
        End Get
        Set(ByVal value As Integer)
            _mxModuleID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property MxModuleName() As String
        Get
            Return _mxModuleName
        End Get
        Set(ByVal value As String)
            _mxModuleName = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Dictionary of all the properties of this business object
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get

            ' Built on the first read after a change and returned as the same instance until a
            ' setter clears it; editing the returned dictionary does not update the fields.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("MxModuleID", _mxModuleID)
                _items.Add("MxModuleName", _mxModuleName)
            End If

            Return _items

        End Get
    End Property

    ''' <summary>
    ''' Singleton property for an Empty instance of MxModule
    ''' </summary>
    Public Shared ReadOnly Property Empty() As MxModule
        Get
            ' Lazily created and shared, so a change to its properties is seen by all later
            ' callers.
            If _empty Is Nothing Then
                Dim emptyInstance As New MxModule
                With emptyInstance
                    ' Integer.MinValue and String.Empty mark unset values, whereas New() leaves
                    ' the id at 0 and the name at Nothing.
                    .MxModuleID = Integer.MinValue
                    .MxModuleName = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
    ''' <summary>
    ''' Reflection lookup by property name; GetProperty returns Nothing when a name no longer
    ''' matches.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim result As New RENVATEC.Utilities.PropertyInfoCollection()
        Dim this As Type = GetType(MxModule)

        result.Add(this.GetProperty("MxModuleID"))
        result.Add(this.GetProperty("MxModuleName"))

        Return result
    End Function
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

#Region "MxModuleEnumerations"

    ''' <summary>
    ''' Backed by Short with members 0 to 8. Because it starts at 0, Global is also the value of a
    ''' field that was never assigned.
    ''' </summary>
    Public Enum MXModuleType As Short

        ''' <summary>
        ''' The brackets are needed because Global is a reserved word in Visual Basic.
        ''' </summary>
        <EnumDescription("Global")> _
        [Global] = 0

        <EnumDescription("Sales")> _
        Sales = 1

        <EnumDescription("Trading Days")> _
        TradingDays = 2

        <EnumDescription("Purchase Order")> _
        PurchaseOrder = 3

        <EnumDescription("Transfer")> _
        Transfer = 4

        <EnumDescription("Stock Adjustment")> _
        StockAdjustment = 5

        <EnumDescription("Cashup")> _
        Cashup = 6

        <EnumDescription("Banking")> _
        Banking = 7

        <EnumDescription("Attendance")> _
        Attendance = 8

    End Enum

#End Region

End Class

#End Region

#Region "BackLog"
#Region "Business Logic"
#End Region

#End Region

' Holds one vendor-detail record of seven fields. It can be built from positional arguments, from
' the current row of a data reader, from a dictionary keyed by column name, or from another
' instance. Its fields are exposed as typed properties and also through a name-keyed Items
' dictionary, which is built lazily and cached. Every setter clears that cache, so the next read
' of Items reflects current values. Missing values fall back to MinValue sentinels, False, or
' Nothing/empty string, the same sentinels the shared Empty instance holds. VendorDetailList fills
' itself by stepping a reader and building one object per row.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Collections.ObjectModel

''' <summary>
''' This object maps to table [mmsData].[dbo].[VendorDetail] in the DB.
''' </summary>
<Serializable()> _
Public Class VendorDetail
    Inherits MxBusinessObject

#Region "Instance Variables"
    ''' <summary>
    ''' Backing field for the primary key. Every setter in this class also sets _items to Nothing,
    ''' so the cached Items dictionary is rebuilt with the new value on its next read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorDetailID As Int64
    ''' <summary>
    ''' Table [mmsData].[dbo].[VendorDetail] Column [VendorDetailID].  
    ''' This column has the attributes: Primary Key.
    ''' </summary>
    Public Property VendorDetailID() As Int64
        Get
            Return _vendorDetailID
        End Get
        Set(ByVal value As Int64)
            _vendorDetailID = value
            ' Dropping the cache here keeps Items in step with the fields. Without it, Items would
            ' keep returning the ID it held when it was first built.
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorID As Int64
    ''' <summary>
    ''' Table [mmsData].[dbo].[VendorDetail] Column [VendorID].  
    ''' </summary>
    Public Property VendorID() As Int64
        Get
            Return _vendorID
        End Get
        Set(ByVal value As Int64)
            _vendorID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _globalCustomerID As Int32
    ''' <summary>
    ''' Table [mmsData].[dbo].[VendorDetail] Column [GlobalCustomerID].  
    ''' </summary>
    Public Property GlobalCustomerID() As Int32
        Get
            Return _globalCustomerID
        End Get
        Set(ByVal value As Int32)
            _globalCustomerID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _globalDepartmentID As Int32
    ''' <summary>
    ''' Table [mmsData].[dbo].[VendorDetail] Column [GlobalDepartmentID].  
    ''' </summary>
    Public Property GlobalDepartmentID() As Int32
        Get
            Return _globalDepartmentID
        End Get
        Set(ByVal value As Int32)
            _globalDepartmentID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _active As Boolean
    ''' <summary>
    ''' Table [mmsData].[dbo].[VendorDetail] Column [Active].  
    ''' </summary>
    Public Property Active() As Boolean
        Get
            Return _active
        End Get
        Set(ByVal value As Boolean)
            _active = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Held as Int32, not Boolean. The reader and dictionary constructors fall back to
    ''' Int32.MinValue when no value is found.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _inUse As Int32
    ''' <summary>
    ''' Table [mmsData].[dbo].[VendorDetail] Column [InUse].  
    ''' </summary>
    Public Property InUse() As Int32
        Get
            Return _inUse
        End Get
        Set(ByVal value As Int32)
            _inUse = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' GLN can arrive as Nothing from the reader constructor but as String.Empty from the
    ''' dictionary constructor or Empty, so callers testing for a missing value must allow for both.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _gLN As String
    ''' <summary>
    ''' Table [mmsData].[dbo].[VendorDetail] Column [GLN].  
    ''' </summary>
    Public Property GLN() As String
        Get
            Return _gLN
        End Get
        Set(ByVal value As String)
            _gLN = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Default Constructor for <see cref ="VendorDetail" />
    ''' </summary>
    Public Sub New()
        ' Fields keep their type defaults here (0, False, Nothing), not the MinValue sentinels
        ' used by Empty and by the reader and dictionary fallbacks.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Overloaded Constructor for <see cref="VendorDetail" />
    ''' </summary>
    ''' <param name="vendorDetailID"></param>
    ''' <param name="vendorID"></param>
    ''' <param name="globalCustomerID"></param>
    ''' <param name="globalDepartmentID"></param>
    ''' <param name="active"></param>
    ''' <param name="inUse"></param>
    ''' <param name="gLN"></param>
    Public Sub New( _
        ByVal vendorDetailID As Int64, _
        ByVal vendorID As Int64, _
        ByVal globalCustomerID As Int32, _
        ByVal globalDepartmentID As Int32, _
        ByVal active As Boolean, _
        ByVal inUse As Int32, _
        ByVal gLN As String)
        ' Assigns the fields directly rather than through the properties. _items is still Nothing
        ' on a new object, so no cache reset is needed.
        MyBase.New()
        _vendorDetailID = vendorDetailID
        _vendorID = vendorID
        _globalCustomerID = globalCustomerID
        _globalDepartmentID = globalDepartmentID
        _active = active
        _inUse = inUse
        _gLN = gLN
    End Sub

    ''' <summary>
    ''' Data Reader based constructor for <see cref="VendorDetail" />
    ''' </summary>
    ''' <param name="reader"></param>
    ''' <param name="closeAfterRead"></param>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads only the reader's current row; this constructor never calls Read, so the caller
        ' must already have advanced the reader. The third argument is the fallback handed to the
        ' helper, and it matches the value Empty holds.
        _vendorDetailID = Global.RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "VendorDetailID", Int64.MinValue)
        _vendorID = Global.RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "VendorID", Int64.MinValue)
        _globalCustomerID = Global.RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "GlobalCustomerID", Int32.MinValue)
        _globalDepartmentID = Global.RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "GlobalDepartmentID", Int32.MinValue)
        _active = Global.RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Active", False)
        _inUse = Global.RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "InUse", Int32.MinValue)
        ' GLN is read with an explicit String type argument and a fallback of Nothing, whereas the
        ' dictionary constructor falls back to String.Empty.
        _gLN = Global.RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(Of String)(reader, "GLN", Nothing)


        ' closeAfterRead defaults to True, so a direct single-row call closes the reader.
        ' VendorDetailList passes False so the reader stays open for the next row.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Dictionary converter constructor for <see cref="VendorDetail" />
    ''' </summary>
    ''' <param name="dictionary"></param>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Keys are the same names Items uses, so an Items dictionary from another instance can be
        ' fed back through this constructor.
        _vendorDetailID = Global.RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorDetailID", Int64.MinValue)
        _vendorID = Global.RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorID", Int64.MinValue)
        _globalCustomerID = Global.RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "GlobalCustomerID", Int32.MinValue)
        _globalDepartmentID = Global.RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "GlobalDepartmentID", Int32.MinValue)
        _active = Global.RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Active", False)
        _inUse = Global.RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "InUse", Int32.MinValue)
        _gLN = Global.RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "GLN", String.Empty)


    End Sub

    ''' <summary>
    ''' Copy constructor for <see cref="VendorDetail" />
    ''' </summary>
    ''' <param name="source"></param>
    Public Sub New(ByVal source As VendorDetail)
        ' Goes through the public setters, so each assignment also clears _items. The copy builds
        ' its own Items dictionary on first access.
        Me.VendorDetailID = source.VendorDetailID
        Me.VendorID = source.VendorID
        Me.GlobalCustomerID = source.GlobalCustomerID
        Me.GlobalDepartmentID = source.GlobalDepartmentID
        Me.Active = source.Active
        Me.InUse = source.InUse
        Me.GLN = source.GLN

    End Sub
#End Region

#Region "Public Properties"
    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on first access and reused until a setter puts _items back to Nothing. For
            ' example, reading Items, then setting VendorID = 5, makes the next read rebuild the
            ' dictionary with VendorID 5. Callers receive the cached dictionary itself, so an
            ' entry they change stays until the next setter call.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("VendorDetailID", _vendorDetailID)
                _items.Add("VendorID", _vendorID)
                _items.Add("GlobalCustomerID", _globalCustomerID)
                _items.Add("GlobalDepartmentID", _globalDepartmentID)
                _items.Add("Active", _active)
                _items.Add("InUse", _inUse)
                _items.Add("GLN", _gLN)

            End If

            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As VendorDetail

    Public Shared ReadOnly Property Empty() As VendorDetail
        Get
            ' Created once on first access and kept in a shared field, so every caller gets the
            ' same object. Assigning to its properties changes it for all later callers.
            If _empty Is Nothing Then
                Dim emptyInstance As New VendorDetail
                With emptyInstance
                    ' These are the same sentinels used by the reader and dictionary fallbacks. A
                    ' record read with none of its columns present therefore holds Empty's values,
                    ' except GLN, which the reader path leaves Nothing.
                    .VendorDetailID = Int64.MinValue
                    .VendorID = Int64.MinValue
                    .GlobalCustomerID = Int32.MinValue
                    .GlobalDepartmentID = Int32.MinValue
                    .Active = False
                    .InUse = Int32.MinValue
                    .GLN = String.Empty

                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
#End Region

End Class

''' <summary>
''' A list of VendorDetail that can fill itself from a data reader and hand its items out as
''' base-type references.
''' </summary>
<Serializable()> _
Public Class VendorDetailList
    Inherits List(Of VendorDetail)


#Region "Constructors"

    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Overloaded constructor. Creates a collection from an <see cref="IDataReader" />.
    ''' </summary>
    ''' <param name="reader">An <see cref="IDataReader" /> that contains serialized Instances of this class.</param>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        ' Each Read advances one row, and the item constructor reads that row with closeAfterRead
        ' False. A three-row result adds three items, and the loop ends when Read returns False.
        While reader.Read()
            MyBase.Add(New VendorDetail(reader, False))
        End While

        ' Closes the reader once every row has been consumed, unless it is already closed.
        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Used to convert an instance of <see cref="VendorDetailList" /> to a List.
    ''' </summary>
    ''' <returns>List containing the converted instance.</returns>
    Public Function ToBusinessObjectList() As List(Of Brinofen.BusinessObjects.MxBusinessObject)
        ' Copies the references into a new list typed by the base class. The items themselves are
        ' shared, not cloned, so an edit through either list affects the same objects.
        Return New List(Of Brinofen.BusinessObjects.MxBusinessObject)(Me.ToArray())
    End Function
End Class

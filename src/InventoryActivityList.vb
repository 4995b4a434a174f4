''' <summary>
''' Represents list of activities on a location.
''' </summary>
''' <remarks>
''' This class actually is composed of collection of <see cref="InventoryActivity">Brinofen InventoryActivity</see> 
''' objects. Following types of inventory activities can be generated: 
''' <list>
''' <listheader>
''' <description>Following types of inventory activities can be generated:</description>
''' </listheader>
''' <item><term>#D Entry</term></item>
''' <item><term>Last Count (Both outlier and valid counts)</term></item>
''' <item><term>Adjustment</term></item>
''' <item><term>Transfer (from and to)</term></item>
''' <item><term>Waste</term></item>
''' <item><term>LEft Inventory</term></item>
''' </list>
''' </remarks>
''' <seealso cref="InventoryActivity"/>
<Serializable()> _
Public Class InventoryActivityList
    Inherits List(Of InventoryActivity)

#Region " Constructors "
    ''' <summary>
    ''' Initializes an instance of this class
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes an instance of this class
    ''' </summary>
    Public Sub New(ByVal collection As IEnumerable(Of InventoryActivity))
        ' The elements are copied into a new list, so later changes to the source's membership
        ' do not show here.
        MyBase.New(collection)
    End Sub
#End Region

#Region " Data Reader Constructor "
    ''' <summary>
    ''' Initializes an instance of List of <see cref="InventoryActivity">InventoryActivity</see> object from the supplied data reader
    ''' </summary>
    ''' <param name="reader">Data reader that holds the data to copy</param>        
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Initializes an instance of List of <see cref="InventoryActivity">InventoryActivity</see> object from the supplied data reader
    ''' </summary>
    ''' <param name="reader">Data reader that holds the data to copy</param>
    ''' <param name="closeAfterRead">Flag which indicates if reader to be closed after read all the objects</param>        
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each row becomes one InventoryActivity, and no rows gives an empty list. Items are
        ' built with False so that none of them closes the reader while rows remain.
        Try
            Do While reader.Read()
                Me.Add(New InventoryActivity(reader, False))
            Loop
        Finally
            ' When closeAfterRead is False, the reader stays open and the caller remains
            ' responsible for closing it.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Copies list of objects of this type to <see cref="Brinofen.Common.Domain.EntityBase">EntityBase</see>
    ''' objects.
    ''' </summary>        
    Public Function ToBaseList() As List(Of Common.Domain.EntityBase)
        ' This returns a separate list. Adding or removing on it leaves this list unchanged.
        Return New List(Of Common.Domain.EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Returns a typed data reader for this collection of objects. 
    ''' </summary>
    ''' <returns>A <see cref="RENVATEC.Utilities.MxBusinessObjectDataReader(Of InventoryActivity)">typed</see> 
    ''' <see cref="IDataReader">data reader</see> for this collection of objects.</returns>        
    ''' <seealso cref="PropertyInformation()"/>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of InventoryActivity)
        ' The columns are taken from InventoryActivity.ReaderPropertyInformation, so the
        ' reader exposes only the properties listed there.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of InventoryActivity)(Me, InventoryActivity.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Creates a copy of this list
    ''' </summary>
    ''' <returns>Newly created copy of this list</returns>
    ''' <remarks>
    ''' This method creates deep copy of the list by calling the clone method on each 
    ''' <see cref="InventoryActivity">InventoryActivity</see> object. The created list will contain
    ''' the cloned objects.
    ''' </remarks>
    Public Function Copy() As InventoryActivityList
        Dim newList As New InventoryActivityList
        For Each item As InventoryActivity In Me
            ' The copy constructor creates a new InventoryActivity for every element.
            newList.Add(New InventoryActivity(item))
        Next
        Return newList
    End Function

End Class

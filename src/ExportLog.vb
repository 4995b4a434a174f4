' Defines two record classes, ExportLog and FloatCount, and two list classes, FeeList and
' FloatCountList, that turn database rows into objects and hand their values back out by column
' name. Each record class fills its fields from the current row of an IDataReader, from a DataRow
' (FloatCount only) or from an IDictionary, using a fallback value for each column it can't read.
' Each record class also builds an Items dictionary of its values on first read and keeps it until
' a property setter sets it back to Nothing. The list classes call Read on a reader row by row,
' build one record per row with closeAfterRead False so the reader stays open, and close it once
' at the end. Each record class has a shared Empty instance, created on first use and then reused,
' whose fields hold the same fallback values.
Imports System.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports Brinofen.Common.Data
Imports System.Xml.Serialization

#Region " Class ExportLogBase "
''' <summary>
''' One export log record. Every setter compares the old and new value, clears the Items cache and
''' raises OnPropertyChanged only when the value really changes.
''' </summary>
<Serializable> _
Public Class ExportLog
	Inherits EntityBase


#Region " Declarations "
       ''' <summary>
       ''' DebuggerBrowsable Never hides the backing fields in debugger variable windows, so a
       ''' record shows only through its properties there.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _exportLogID As Integer
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _userID As Long
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _fullName As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _status As Byte
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _createdDate As DateTime
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _updatedDate As DateTime
#End Region

#Region " Constructors "
       Public Sub New()
       End Sub

	''' <summary>
	''' Assigns the fields directly rather than through the setters, so no OnPropertyChanged is
	''' raised and the Items cache is still Nothing afterwards.
	''' </summary>
	Public Sub New(ByVal exportLogID As Integer, ByVal userID As Long, ByVal fullName As String, ByVal status As Byte, ByVal createdDate As DateTime, ByVal updatedDate As DateTime)
           _exportLogID = exportLogID
           _userID = userID
           _fullName = fullName
           _status = status
           _createdDate = createdDate
           _updatedDate = updatedDate
	End Sub

       ' Populate from an open IDataReader
       ' - will close given data reader after populating all property values
       ' - useful to load single entities or insert into collections
	Public Sub New(ByVal reader As IDataReader)
		' Passes closeAfterRead True, so the caller's reader is closed after this one row. Don't
		' use this overload inside a Read loop over many rows; a list loader must pass False.
		Me.New(reader, True)
	End Sub

       ' Populate from an open IDataReader
       ' - will close given data reader after populating all property values when closeAfterRead = true
       ' - useful to load single entities or insert into collections
       Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
           ' Reads only the row the reader is on now and never calls Read, so the caller must
           ' already have advanced the reader. The third argument is the fallback for each column,
           ' for example Int32.MinValue for ExportLogID and Int64.MinValue for UserID.
           _exportLogID = DataHelper.TryGetValueFromReader(reader, "ExportLogID", Int32.MinValue)
           _userID = DataHelper.TryGetValueFromReader(reader, "UserID", Int64.MinValue)
           ' FullName falls back to Nothing here, but to String.Empty in the dictionary
           ' constructor and in Empty. A record loaded from a reader with no name therefore
           ' differs from Empty in this field.
           _fullName = DataHelper.TryGetValueFromReader(reader, "FullName", CType(Nothing, String))
           ' CType(Nothing, Byte) is 0, so a missing Status reads as 0, the same value Empty
           ' assigns.
           _status = DataHelper.TryGetValueFromReader(reader, "Status", CType(Nothing, Byte))
           _createdDate = DataHelper.TryGetValueFromReader(reader, "CreatedDate", MxConstants.DATETIME_NULL)
           _updatedDate = DataHelper.TryGetValueFromReader(reader, "UpdatedDate", MxConstants.DATETIME_NULL)
           ' Leaving the reader open when closeAfterRead is False lets a caller keep reading later
           ' rows from the same reader.
           If closeAfterRead Then
               reader.Close()
           End If
       End Sub

       ' Populate from an open IDictionary
       Public Sub New(ByVal dictionary As IDictionary)
           ' The dictionary keys are the same strings as the reader column names and the Items
           ' keys. A dictionary taken from Items can therefore be passed straight back here to
           ' rebuild an equal record.
           _exportLogID = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "ExportLogID", Int32.MinValue)
           _userID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "UserID", Int64.MinValue)
           ' Unlike the reader path, a missing FullName becomes String.Empty here, not Nothing.
           _fullName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FullName", String.Empty)
           _status = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "Status", CType(Nothing, Byte))
           _createdDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "CreatedDate", MxConstants.DATETIME_NULL)
           _updatedDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "UpdatedDate", MxConstants.DATETIME_NULL)
       End Sub
#End Region


#Region " Properties " 
       ''' <summary>
       ''' Holds the Items dictionary once built. It stays Nothing until Items is first read, and
       ''' each setter that changes a value sets it back to Nothing.
       ''' </summary>
       Private _items As Dictionary(Of String, Object)
       ' XmlSerialization of a Dictionary will fail unless the Dictionary only stores simple types.
       '   Simple types are: { Byte, Int16, Int32, Int64, Single, Double, Decimal, DateTime, String, Boolean }
       <XmlIgnore()> _
       Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
           Get
               ' Builds the dictionary only when the cache is empty. Example: read Items, then set
               ' Status from 0 to 3. The setter clears the cache, and the next Items read builds a
               ' new dictionary with Status 3.
               If ( _items Is Nothing ) Then
                   _items = New Dictionary(Of String, Object)
                   ' The values are boxed copies of the fields, taken when the dictionary is
                   ' built. A caller that keeps an earlier Items dictionary still sees the old
                   ' values after a setter runs, because the setter only drops this class's
                   ' reference to it.
                   _items.Add("ExportLogID", _exportLogID)
                   _items.Add("UserID", _userID)
                   _items.Add("FullName", _fullName)
                   _items.Add("Status", _status)
                   _items.Add("CreatedDate", _createdDate)
                   _items.Add("UpdatedDate", _updatedDate)
               End If
               Return _items
           End Get
       End Property

       ''' <summary>
       ''' Overridable, so a derived class can replace the getter and setter.
       ''' </summary>
       Public Overridable Property ExportLogID() As Integer
           Get
               Return ( _exportLogID )
           End Get
           Set(ByVal value As Integer)
               ' Object.Equals boxes both Integers and compares them by value. Setting ExportLogID
               ' to 42 when it is already 42 neither clears Items nor raises OnPropertyChanged.
               If Not Object.Equals(_exportLogID, value) Then
                   _exportLogID = value
                   ' The cache is cleared before OnPropertyChanged runs, so anything that
                   ' reads Items from inside that call gets the new value.
                   _items = Nothing
                   OnPropertyChanged("ExportLogID")
               End If
           End Set
       End Property

       Public Overridable Property UserID() As Long
           Get
               Return ( _userID )
           End Get
           Set(ByVal value As Long)
               If Not Object.Equals(_userID, value) Then
                   _userID = value
                   ' Follows the same order as ExportLogID: store the value, clear the cache, then
                   ' notify.
                   _items = Nothing
                   OnPropertyChanged("UserID")
               End If
           End Set
       End Property

       Public Overridable Property FullName() As String
           Get
               Return ( _fullName )
           End Get
           Set(ByVal value As String)
               ' For strings, Object.Equals compares contents. Nothing equals Nothing, but Nothing
               ' does not equal String.Empty, so setting "" over a name of Nothing counts as a
               ' change and raises FullName.
               If Not Object.Equals(_fullName, value) Then
                   _fullName = value
                   _items = Nothing
                   OnPropertyChanged("FullName")
               End If
           End Set
       End Property

       Public Overridable Property Status() As Byte
           Get
               Return ( _status )
           End Get
           Set(ByVal value As Byte)
               ' A Byte holds 0 to 255. Assigning a wider value to this property converts it first
               ' and throws an OverflowException if it is out of range.
               If Not Object.Equals(_status, value) Then
                   _status = value
                   _items = Nothing
                   OnPropertyChanged("Status")
               End If
           End Set
       End Property

       Public Overridable Property CreatedDate() As DateTime
           Get
               Return ( _createdDate )
           End Get
           Set(ByVal value As DateTime)
               ' DateTime equality compares ticks, so a new value differing only in milliseconds
               ' still counts as a change.
               If Not Object.Equals(_createdDate, value) Then
                   _createdDate = value
                   _items = Nothing
                   OnPropertyChanged("CreatedDate")
               End If
           End Set
       End Property

       Public Overridable Property UpdatedDate() As DateTime
           Get
               Return ( _updatedDate )
           End Get
           Set(ByVal value As DateTime)
               If Not Object.Equals(_updatedDate, value) Then
                   _updatedDate = value
                   _items = Nothing
                   OnPropertyChanged("UpdatedDate")
               End If
           End Set
       End Property
#End Region


#Region " Shared Members "

       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private Shared _empty As ExportLog
       ''' <summary>
       ''' Creates the instance the first time Empty is read and returns that same object ever
       ''' after. Because its properties are writable, a change made through any reference to Empty
       ''' is seen by every later reader of Empty.
       ''' </summary>
       Public Shared ReadOnly Property Empty() As ExportLog
           Get
               If _empty Is Nothing Then
                   Dim emptyInstance As New ExportLog() ' populate to defaults (non-DBNull)
				' The values go through the setters, so OnPropertyChanged runs for those that
				' differ from the field defaults. ExportLogID going from 0 to Int32.MinValue
				' raises, but Status = 0 raises nothing because the field is already 0.
				With emptyInstance
					.ExportLogID = Int32.MinValue
					.UserID = Int64.MinValue
					.FullName = String.Empty
					.Status = 0
					.CreatedDate = MxConstants.DATETIME_NULL
					.UpdatedDate = MxConstants.DATETIME_NULL
				End With
				_empty = emptyInstance
               End If
               Return _empty
           End Get
       End Property

       ' Returns the metadata for the properties of this class
       Public Shared Function PropertyInformation() As PropertyInfoCollection
           ' Returns a new collection on each call, with the properties in the same order as the
           ' Items keys. Type.GetProperty returns Nothing for a name it can't find, so renaming a
           ' property without changing its string here adds Nothing to the collection.
           Dim propertyInfoItems As New PropertyInfoCollection
		Dim thisType As Type = GetType(ExportLog)
           propertyInfoItems.Add(thisType.GetProperty("ExportLogID"))
           propertyInfoItems.Add(thisType.GetProperty("UserID"))
           propertyInfoItems.Add(thisType.GetProperty("FullName"))
           propertyInfoItems.Add(thisType.GetProperty("Status"))
           propertyInfoItems.Add(thisType.GetProperty("CreatedDate"))
           propertyInfoItems.Add(thisType.GetProperty("UpdatedDate"))
		Return ( propertyInfoItems )
	End Function

	''' <summary>
	''' Returns exactly the PropertyInformation set. FeeList.CreateReader calls a member of this
	''' same name on FeeEntity to choose the columns its reader exposes.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return ( PropertyInformation() )
	End Function
#End Region
	
End Class
#End Region


   ''' <summary>
   ''' A List of FeeEntity that can be filled from a reader, copied element by element, or exposed
   ''' again as a data reader.
   ''' </summary>
   <Serializable()> _
   Public Class FeeList
       Inherits List(Of FeeEntity)

       Public Sub New()
           MyBase.New()
       End Sub

       Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of FeeEntity))
           MyBase.New(collection)
       End Sub

       Public Sub New(ByVal reader As IDataReader)
           ' Defaults closeAfterRead to True, so the reader is closed once every row has been
           ' read.
           Me.New(reader, True)
       End Sub

       ''' <summary>
       ''' Each pass of the loop calls Read and builds one FeeEntity from the current row. With
       ''' three rows, three entities are added and the fourth Read returns False. If no rows are
       ''' returned, the list stays empty.
       ''' </summary>
       Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
           MyBase.New()
           Dim fee As FeeEntity
           Try
               While reader.Read
                   ' False keeps the row constructor from closing the reader, which would end the
                   ' loop after the first row.
                   fee = New FeeEntity(reader, False)
                   MyBase.Add(fee)
               End While
           Finally
               ' The Finally block also runs if a row constructor throws, so the reader is closed
               ' on that path too when closeAfterRead is True. The IsClosed test skips Close if
               ' the reader is already closed.
               If reader.IsClosed = False Then
                   If closeAfterRead = True Then
                       reader.Close()
                   End If
               End If
           End Try
       End Sub

       Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
           ' ToArray takes a snapshot, and the new list holds the same FeeEntity objects as this
           ' list, not new ones. Adding to or removing from either list doesn't change the other.
           Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
       End Function

       Public Function CreateReader() As MxBusinessObjectDataReader(Of FeeEntity)
           ' Wraps this list in a data reader whose columns are the properties given by
           ' FeeEntity.ReaderPropertyInformation, so the entities can be used wherever an
           ' IDataReader is expected.
           Return New MxBusinessObjectDataReader(Of FeeEntity)(Me, FeeEntity.ReaderPropertyInformation)
       End Function

       ''' <summary>
       ''' Passes each element to the FeeEntity(fee) constructor instead of adding the same
       ''' reference, unlike ToBaseList. The new FeeList holds the entities built by that
       ''' constructor in the original order.
       ''' </summary>
       Public Function Copy() As FeeList
           Dim newList As New FeeList
           Dim fee As FeeEntity
           For Each fee In Me
               newList.Add(New FeeEntity(fee))
           Next
           Return newList
       End Function
   End Class
   ''' <summary>
   ''' One float count record. Its setters, unlike those of ExportLog, assign without comparing and
   ''' raise no change notification. They only clear the Items cache.
   ''' </summary>
   <Serializable()> _
    Public Class FloatCount
       Inherits MxBusinessObject

#Region " Class Member Declarations "
       ''' <summary>
       ''' These fields have no DebuggerBrowsable attribute, so they show in the debugger alongside
       ''' the properties.
       ''' </summary>
       Private _floatCountID As Long
       Private _entityID As Long
       Private _floatDate As DateTime
       Private _timeStamp As DateTime
       Private _float As Double
       Private _total As Double
       Private _variance As Double
       Private _floatCountRefID As Long
       Private _topSafe As Double
       Private _topSafeCountRefID As Long
       Private _bottomSafe As Double
       Private _bottomSafeCountRefID As Long
       Private _skims As Double
       Private _finalDrop As Double
       Private _comments As String
       Private _pettyCash As Double
       Private _pettyCashAuthorisedBy As String
       Private _authorisedBy1 As String
       Private _authorisedBy2 As String
       Private _authorised As Boolean
       Private _bankingTypeID As Long
#End Region

#Region " Constructors "
       Public Sub New()


       End Sub

       Public Sub New(ByVal floatCountID As Long, ByVal entityID As Long, ByVal floatDate As DateTime, ByVal timeStamp As DateTime, ByVal [float] As Double, ByVal total As Double, ByVal variance As Double, ByVal floatCountRefID As Long, ByVal topSafe As Double, ByVal topSafeCountRefID As Long, ByVal bottomSafe As Double, ByVal bottomSafeCountRefID As Long, ByVal skims As Double, ByVal finalDrop As Double, ByVal comments As String, ByVal pettyCash As Double, ByVal pettyCashAuthorisedBy As String, ByVal authorisedBy1 As String, ByVal authorisedBy2 As String, ByVal authorised As Boolean, ByVal bankingTypeID As Long)

           ' Assigns the fields directly, so the Items cache stays Nothing until Items is first
           ' read.
           _floatCountID = floatCountID
           _entityID = entityID
           _floatDate = floatDate
           _timeStamp = timeStamp
           _float = [float]
           _total = total
           _variance = variance
           _floatCountRefID = floatCountRefID
           _topSafe = topSafe
           _topSafeCountRefID = topSafeCountRefID
           _bottomSafe = bottomSafe
           _bottomSafeCountRefID = bottomSafeCountRefID
           _skims = skims
           _finalDrop = finalDrop
           _comments = comments
           _pettyCash = pettyCash
           _pettyCashAuthorisedBy = pettyCashAuthorisedBy
           _authorisedBy1 = authorisedBy1
           _authorisedBy2 = authorisedBy2
           _authorised = authorised
           _bankingTypeID = bankingTypeID
       End Sub

       ' Populate from a DataRow
       Public Sub New(ByVal row As DataRow)
           ' Reads one DataRow column by column. The fallbacks are Int64.MinValue for the ID
           ' columns, Double.MinValue for the amounts, MxConstants.DATETIME_NULL for the dates,
           ' False for Authorised and Nothing for the strings.
           _floatCountID = MxDataUtility.TryGetValueFromRow(row, "FloatCountID", Int64.MinValue)
           _entityID = MxDataUtility.TryGetValueFromRow(row, "EntityID", Int64.MinValue)
           _floatDate = MxDataUtility.TryGetValueFromRow(row, "FloatDate", MxConstants.DATETIME_NULL)
           _timeStamp = MxDataUtility.TryGetValueFromRow(row, "TimeStamp", MxConstants.DATETIME_NULL)
           _float = MxDataUtility.TryGetValueFromRow(row, "Float", Double.MinValue)
           _total = MxDataUtility.TryGetValueFromRow(row, "Total", Double.MinValue)
           _variance = MxDataUtility.TryGetValueFromRow(row, "Variance", Double.MinValue)
           _floatCountRefID = MxDataUtility.TryGetValueFromRow(row, "FloatCountRefID", Int64.MinValue)
           _topSafe = MxDataUtility.TryGetValueFromRow(row, "TopSafe", Double.MinValue)
           _topSafeCountRefID = MxDataUtility.TryGetValueFromRow(row, "TopSafeCountRefID", Int64.MinValue)
           _bottomSafe = MxDataUtility.TryGetValueFromRow(row, "BottomSafe", Double.MinValue)
           _bottomSafeCountRefID = MxDataUtility.TryGetValueFromRow(row, "BottomSafeCountRefID", Int64.MinValue)
           _skims = MxDataUtility.TryGetValueFromRow(row, "Skims", Double.MinValue)
           _finalDrop = MxDataUtility.TryGetValueFromRow(row, "FinalDrop", Double.MinValue)
           ' The string fallback is Nothing in both the row and the reader paths, but String.Empty
           ' in the dictionary path and in Empty.
           _comments = MxDataUtility.TryGetValueFromRow(row, "Comments", CType(Nothing, String))
           _pettyCash = MxDataUtility.TryGetValueFromRow(row, "PettyCash", Double.MinValue)
           _pettyCashAuthorisedBy = MxDataUtility.TryGetValueFromRow(row, "PettyCashAuthorisedBy", CType(Nothing, String))
           _authorisedBy1 = MxDataUtility.TryGetValueFromRow(row, "AuthorisedBy1", CType(Nothing, String))
           _authorisedBy2 = MxDataUtility.TryGetValueFromRow(row, "AuthorisedBy2", CType(Nothing, String))
           _authorised = MxDataUtility.TryGetValueFromRow(row, "Authorised", False)
           _bankingTypeID = MxDataUtility.TryGetValueFromRow(row, "BankingTypeID", Int64.MinValue)
       End Sub

       ' Populate from an open IDataReader
       Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
           _floatCountID = MxDataUtility.TryGetValueFromReader(reader, "FloatCountID", Int64.MinValue)
           _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
           _floatDate = MxDataUtility.TryGetValueFromReader(reader, "FloatDate", MxConstants.DATETIME_NULL)
           _timeStamp = MxDataUtility.TryGetValueFromReader(reader, "TimeStamp", MxConstants.DATETIME_NULL)
           _float = MxDataUtility.TryGetValueFromReader(reader, "Float", Double.MinValue)
           _total = MxDataUtility.TryGetValueFromReader(reader, "Total", Double.MinValue)
           _variance = MxDataUtility.TryGetValueFromReader(reader, "Variance", Double.MinValue)
           _floatCountRefID = MxDataUtility.TryGetValueFromReader(reader, "FloatCountRefID", Int64.MinValue)
           _topSafe = MxDataUtility.TryGetValueFromReader(reader, "TopSafe", Double.MinValue)
           _topSafeCountRefID = MxDataUtility.TryGetValueFromReader(reader, "TopSafeCountRefID", Int64.MinValue)
           _bottomSafe = MxDataUtility.TryGetValueFromReader(reader, "BottomSafe", Double.MinValue)
           _bottomSafeCountRefID = MxDataUtility.TryGetValueFromReader(reader, "BottomSafeCountRefID", Int64.MinValue)
           _skims = MxDataUtility.TryGetValueFromReader(reader, "Skims", Double.MinValue)
           _finalDrop = MxDataUtility.TryGetValueFromReader(reader, "FinalDrop", Double.MinValue)
           _comments = MxDataUtility.TryGetValueFromReader(reader, "Comments", CType(Nothing, String))
           _pettyCash = MxDataUtility.TryGetValueFromReader(reader, "PettyCash", Double.MinValue)
           _pettyCashAuthorisedBy = MxDataUtility.TryGetValueFromReader(reader, "PettyCashAuthorisedBy", CType(Nothing, String))
           _authorisedBy1 = MxDataUtility.TryGetValueFromReader(reader, "AuthorisedBy1", CType(Nothing, String))
           _authorisedBy2 = MxDataUtility.TryGetValueFromReader(reader, "AuthorisedBy2", CType(Nothing, String))
           _authorised = MxDataUtility.TryGetValueFromReader(reader, "Authorised", False)
           _bankingTypeID = MxDataUtility.TryGetValueFromReader(reader, "BankingTypeID", Int64.MinValue)
           ' FloatCountList passes False here, so its Read loop can go on to the next row.
           If closeAfterRead Then reader.Close()
       End Sub

       ' Populate from an open IDictionary
       Public Sub New(ByVal dictionary As IDictionary)
           ' The keys match the column names used by the row and reader constructors and the Items
           ' keys, so a dictionary from Items round-trips through this constructor.
           _floatCountID = MxDataUtility.TryGetValueFromDictionary(dictionary, "FloatCountID", Int64.MinValue)
           _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
           _floatDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "FloatDate", MxConstants.DATETIME_NULL)
           _timeStamp = MxDataUtility.TryGetValueFromDictionary(dictionary, "TimeStamp", MxConstants.DATETIME_NULL)
           _float = MxDataUtility.TryGetValueFromDictionary(dictionary, "Float", Double.MinValue)
           _total = MxDataUtility.TryGetValueFromDictionary(dictionary, "Total", Double.MinValue)
           _variance = MxDataUtility.TryGetValueFromDictionary(dictionary, "Variance", Double.MinValue)
           _floatCountRefID = MxDataUtility.TryGetValueFromDictionary(dictionary, "FloatCountRefID", Int64.MinValue)
           _topSafe = MxDataUtility.TryGetValueFromDictionary(dictionary, "TopSafe", Double.MinValue)
           _topSafeCountRefID = MxDataUtility.TryGetValueFromDictionary(dictionary, "TopSafeCountRefID", Int64.MinValue)
           _bottomSafe = MxDataUtility.TryGetValueFromDictionary(dictionary, "BottomSafe", Double.MinValue)
           _bottomSafeCountRefID = MxDataUtility.TryGetValueFromDictionary(dictionary, "BottomSafeCountRefID", Int64.MinValue)
           _skims = MxDataUtility.TryGetValueFromDictionary(dictionary, "Skims", Double.MinValue)
           _finalDrop = MxDataUtility.TryGetValueFromDictionary(dictionary, "FinalDrop", Double.MinValue)
           ' A missing Comments becomes String.Empty here, which matches Empty but not records
           ' loaded from a row or reader, where it is Nothing.
           _comments = MxDataUtility.TryGetValueFromDictionary(dictionary, "Comments", String.Empty)
           _pettyCash = MxDataUtility.TryGetValueFromDictionary(dictionary, "PettyCash", Double.MinValue)
           _pettyCashAuthorisedBy = MxDataUtility.TryGetValueFromDictionary(dictionary, "PettyCashAuthorisedBy", String.Empty)
           _authorisedBy1 = MxDataUtility.TryGetValueFromDictionary(dictionary, "AuthorisedBy1", String.Empty)
           _authorisedBy2 = MxDataUtility.TryGetValueFromDictionary(dictionary, "AuthorisedBy2", String.Empty)
           _authorised = MxDataUtility.TryGetValueFromDictionary(dictionary, "Authorised", False)
           _bankingTypeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "BankingTypeID", Int64.MinValue)
       End Sub
#End Region

#Region " Public Properties "
       ''' <summary>
       ''' Cached name-to-value view of all 21 fields, built on first read and dropped by any
       ''' setter. It follows the same rules as ExportLog.Items, including that an earlier
       ''' dictionary a caller keeps does not see later changes.
       ''' </summary>
       Private _items As Dictionary(Of String, Object)
       ' XmlSerialization of a Dictionary will fail unless the Dictionary only stores simple types.
       '   Simple types are: { Byte, Int16, Int32, Int64, Single, Double, Decimal, DateTime, String, Boolean }
       <System.Xml.Serialization.XmlIgnore()> _
       Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
           Get
               ' Builds the dictionary only when the cache is empty, so several reads in a row
               ' with no setter in between return the same dictionary object.
               If (_items Is Nothing) Then
                   _items = New Dictionary(Of String, Object)
                   _items.Add("FloatCountID", _floatCountID)
                   _items.Add("EntityID", _entityID)
                   _items.Add("FloatDate", _floatDate)
                   _items.Add("TimeStamp", _timeStamp)
                   _items.Add("Float", _float)
                   _items.Add("Total", _total)
                   _items.Add("Variance", _variance)
                   _items.Add("FloatCountRefID", _floatCountRefID)
                   _items.Add("TopSafe", _topSafe)
                   _items.Add("TopSafeCountRefID", _topSafeCountRefID)
                   _items.Add("BottomSafe", _bottomSafe)
                   _items.Add("BottomSafeCountRefID", _bottomSafeCountRefID)
                   _items.Add("Skims", _skims)
                   _items.Add("FinalDrop", _finalDrop)
                   _items.Add("Comments", _comments)
                   _items.Add("PettyCash", _pettyCash)
                   _items.Add("PettyCashAuthorisedBy", _pettyCashAuthorisedBy)
                   _items.Add("AuthorisedBy1", _authorisedBy1)
                   _items.Add("AuthorisedBy2", _authorisedBy2)
                   _items.Add("Authorised", _authorised)
                   _items.Add("BankingTypeID", _bankingTypeID)
               End If
               Return _items
           End Get
       End Property

       Public Property FloatCountID() As Long
           Get
               Return (_floatCountID)
           End Get
           Set(ByVal Value As Long)
               ' Assigns and clears the cache every time, even when the value is unchanged, so the
               ' next Items read always builds a new dictionary.
               _floatCountID = Value
               _items = Nothing
           End Set
       End Property

       Public Property EntityID() As Long
           Get
               Return (_entityID)
           End Get
           Set(ByVal Value As Long)
               _entityID = Value
               _items = Nothing
           End Set
       End Property

       Public Property FloatDate() As DateTime
           Get
               Return (_floatDate)
           End Get
           Set(ByVal Value As DateTime)
               _floatDate = Value
               _items = Nothing
           End Set
       End Property

       Public Property TimeStamp() As DateTime
           Get
               Return (_timeStamp)
           End Get
           Set(ByVal Value As DateTime)
               _timeStamp = Value
               _items = Nothing
           End Set
       End Property

       Public Property [Float]() As Double
           Get
               Return (_float)
           End Get
           Set(ByVal Value As Double)
               ' Float is bracketed wherever it is declared or used, and callers reach it as
               ' .Float, as Empty does below.
               _float = Value
               _items = Nothing
           End Set
       End Property

       Public Property Total() As Double
           Get
               Return (_total)
           End Get
           Set(ByVal Value As Double)
               _total = Value
               _items = Nothing
           End Set
       End Property

       Public Property Variance() As Double
           Get
               Return (_variance)
           End Get
           Set(ByVal Value As Double)
               _variance = Value
               _items = Nothing
           End Set
       End Property

       Public Property FloatCountRefID() As Long
           Get
               Return (_floatCountRefID)
           End Get
           Set(ByVal Value As Long)
               _floatCountRefID = Value
               _items = Nothing
           End Set
       End Property

       Public Property TopSafe() As Double
           Get
               Return (_topSafe)
           End Get
           Set(ByVal Value As Double)
               _topSafe = Value
               _items = Nothing
           End Set
       End Property

       Public Property TopSafeCountRefID() As Long
           Get
               Return (_topSafeCountRefID)
           End Get
           Set(ByVal Value As Long)
               _topSafeCountRefID = Value
               _items = Nothing
           End Set
       End Property

       Public Property BottomSafe() As Double
           Get
               Return (_bottomSafe)
           End Get
           Set(ByVal Value As Double)
               _bottomSafe = Value
               _items = Nothing
           End Set
       End Property

       Public Property BottomSafeCountRefID() As Long
           Get
               Return (_bottomSafeCountRefID)
           End Get
           Set(ByVal Value As Long)
               _bottomSafeCountRefID = Value
               _items = Nothing
           End Set
       End Property

       Public Property Skims() As Double
           Get
               Return (_skims)
           End Get
           Set(ByVal Value As Double)
               _skims = Value
               _items = Nothing
           End Set
       End Property

       Public Property FinalDrop() As Double
           Get
               Return (_finalDrop)
           End Get
           Set(ByVal Value As Double)
               _finalDrop = Value
               _items = Nothing
           End Set
       End Property

       Public Property Comments() As String
           Get
               Return (_comments)
           End Get
           Set(ByVal Value As String)
               _comments = Value
               _items = Nothing
           End Set
       End Property

       Public Property PettyCash() As Double
           Get
               Return (_pettyCash)
           End Get
           Set(ByVal Value As Double)
               _pettyCash = Value
               _items = Nothing
           End Set
       End Property

       Public Property PettyCashAuthorisedBy() As String
           Get
               Return (_pettyCashAuthorisedBy)
           End Get
           Set(ByVal Value As String)
               _pettyCashAuthorisedBy = Value
               _items = Nothing
           End Set
       End Property

       Public Property AuthorisedBy1() As String
           Get
               Return (_authorisedBy1)
           End Get
           Set(ByVal Value As String)
               _authorisedBy1 = Value
               _items = Nothing
           End Set
       End Property

       Public Property AuthorisedBy2() As String
           Get
               Return (_authorisedBy2)
           End Get
           Set(ByVal Value As String)
               _authorisedBy2 = Value
               _items = Nothing
           End Set
       End Property

       Public Property Authorised() As Boolean
           Get
               Return (_authorised)
           End Get
           Set(ByVal Value As Boolean)
               ' Like the other FloatCount setters, this raises no notification, so code watching
               ' for property changes is not told when Authorised changes.
               _authorised = Value
               _items = Nothing
           End Set
       End Property

       Public Property BankingTypeID() As Long
           Get
               Return (_bankingTypeID)
           End Get
           Set(ByVal Value As Long)
               _bankingTypeID = Value
               _items = Nothing
           End Set
       End Property

#End Region

#Region " Public Shared Members "

       Private Shared _empty As FloatCount
       ''' <summary>
       ''' Created on first read and shared after that. Any change made to it through one reference
       ''' is seen by every later user of Empty.
       ''' </summary>
       Public Shared ReadOnly Property Empty() As FloatCount
           Get
               If _empty Is Nothing Then
                   Dim emptyInstance As New FloatCount ' populate to defaults (non-DBNull)
                   ' The With block goes through the setters, and each assignment clears the
                   ' cache, which is still Nothing on a new instance anyway.
                   With emptyInstance
                       .FloatCountID = Long.MinValue
                       .EntityID = Long.MinValue
                       .FloatDate = MxConstants.DATETIME_NULL
                       .TimeStamp = MxConstants.DATETIME_NULL
                       .Float = Double.MinValue
                       .Total = Double.MinValue
                       .Variance = Double.MinValue
                       .FloatCountRefID = Long.MinValue
                       .TopSafe = Double.MinValue
                       .TopSafeCountRefID = Long.MinValue
                       .BottomSafe = Double.MinValue
                       .BottomSafeCountRefID = Long.MinValue
                       .Skims = Double.MinValue
                       .FinalDrop = Double.MinValue
                       ' Strings are set to String.Empty here, while row- and reader-loaded
                       ' records fall back to Nothing, so comparing a loaded record's Comments
                       ' with Empty.Comments can show a difference when both are blank.
                       .Comments = String.Empty
                       .PettyCash = Double.MinValue
                       .PettyCashAuthorisedBy = String.Empty
                       .AuthorisedBy1 = String.Empty
                       .AuthorisedBy2 = String.Empty
                       .Authorised = False
                       .BankingTypeID = Long.MinValue
                   End With
                   _empty = emptyInstance
               End If
               Return _empty
           End Get
       End Property

#End Region

   End Class
#Region " Class FloatCountList "
   ''' <summary>
   ''' A List of FloatCount that can be filled from a reader or a DataTable and handed back as a
   ''' list of the base type.
   ''' </summary>
   <Serializable()> _
   Public Class FloatCountList
           Inherits List(Of FloatCount)

           Public Sub New()
               MyBase.New()
           End Sub

#Region " Constructors "
           ' Fill this list from an open IDataReader
           ' - reads all rows into this list
           ' - will close given data reader after filling after all property values
           Public Sub New(ByVal reader As IDataReader)
               ' Always closes the reader when it is done, since this constructor takes no
               ' closeAfterRead flag. Each row is built with False so the reader stays open while
               ' the loop runs.
               MyBase.New()
               While reader.Read
                   Me.Add(New FloatCount(reader, False))
               End While
               ' The IsClosed test skips Close if the reader is already closed by the time the
               ' loop ends.
               If (reader.IsClosed = False) Then
                   reader.Close()
               End If
           End Sub

           ''' <summary>
           ''' Builds one FloatCount per row, in the table's row order. An empty table gives an
           ''' empty list, and there is nothing to close.
           ''' </summary>
           Public Sub New(ByVal table As DataTable)
               MyBase.New()
               Dim row As DataRow
               For Each row In table.Rows
                   Me.Add(New FloatCount(row))
               Next
           End Sub

#End Region

#Region " Methods "
           ' Return MxBusinessObject List
           Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
               ' ToArray takes a snapshot into a new list that holds the same FloatCount objects,
               ' typed as MxBusinessObject. Changing that list's membership doesn't change this
               ' one.
               Return New List(Of MxBusinessObject)(Me.ToArray)
           End Function
#End Region

       End Class

#End Region

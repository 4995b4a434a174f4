' Holds one notification batch record (id, batching period, start date, notice type, subject,
' body, sent flag and sent date) and fills it from constructor arguments, the current row of an
' IDataReader, or an IDictionary keyed by property name. The Items dictionary is built lazily from
' the fields and cached, and every property setter clears that cache so the next read reflects the
' change. Empty hands out one shared instance whose values equal the defaults the reader and
' dictionary constructors use for missing values. PropertyInformation lists the properties that
' AutoNotificationBatchList.CreateReader passes to MxBusinessObjectDataReader.
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

''' <remarks>Created from XSLT template</remarks>
<Serializable()> Public Class AutoNotificationBatch
   Inherits MxBusinessObject

#Region "Fields"

   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _autoNotificationBatchID As Int64
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _batchingPeriod As Int16
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _batchStartDate As DateTime
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _isSent As Boolean
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sentDate As DateTime
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _noticeType As Integer
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _subject As String
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _messageBody As String

   ''' <summary>
   ''' Cache behind Items; Nothing means it must be rebuilt from the current field values on the
   ''' next read.
   ''' </summary>
   Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"

   Public Property AutoNotificationBatchID() As Int64
      Get
         Return Me._autoNotificationBatchID
      End Get
      Set(ByVal value As Int64)
         Me._autoNotificationBatchID = value
         ' Clearing the cache here is what keeps Items in step with the fields; a setter that
         ' skipped this would leave Items returning the old value.
         Me._items = Nothing
      End Set
   End Property

   Public Property BatchingPeriod() As Int16
      Get
         Return Me._batchingPeriod
      End Get
      Set(ByVal value As Int16)
         Me._batchingPeriod = value
         Me._items = Nothing
      End Set
   End Property

   Public Property BatchStartDate() As DateTime
      Get
         Return Me._batchStartDate
      End Get
      Set(ByVal value As DateTime)
         Me._batchStartDate = value
         Me._items = Nothing
      End Set
   End Property

   Public Property NoticeType() As Integer
      Get
         Return Me._noticeType
      End Get
      Set(ByVal value As Integer)
         Me._noticeType = value
         Me._items = Nothing
      End Set
   End Property

   Public Property Subject() As String
      Get
         Return Me._subject
      End Get
      Set(ByVal value As String)
         Me._subject = value
         Me._items = Nothing
      End Set
   End Property

   Public Property MessageBody() As String
      Get
         Return Me._messageBody
      End Get
      Set(ByVal value As String)
         Me._messageBody = value
         Me._items = Nothing
      End Set
   End Property

   Public Property IsSent() As Boolean
      Get
         Return Me._isSent
      End Get
      Set(ByVal value As Boolean)
         Me._isSent = value
         Me._items = Nothing
      End Set
   End Property

   Public Property SentDate() As DateTime
      Get
         Return Me._sentDate
      End Get
      Set(ByVal value As DateTime)
         Me._sentDate = value
         Me._items = Nothing
      End Set
   End Property

#End Region

#Region "Constructors"

   ''' <summary>
   ''' Creates a new instance of AutoNotificationBatch.
   ''' </summary>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New()
   End Sub

   ''' <summary>
   ''' Creates a new instance of AutoNotificationBatch.
   ''' </summary>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New( _
      ByVal autoNotificationBatchID As Int64, _
      ByVal batchingPeriod As Int16, _
      ByVal batchStartDate As DateTime, _
      ByVal noticeType As Integer, _
      ByVal subject As String, _
      ByVal messageBody As String, _
      ByVal isSent As Boolean, _
      ByVal sentDate As DateTime)
      MyBase.new()

      Me._autoNotificationBatchID = autoNotificationBatchID
      Me._batchingPeriod = batchingPeriod
      Me._batchStartDate = batchStartDate
      Me._noticeType = noticeType
      Me._subject = subject
      Me._messageBody = messageBody
      Me._isSent = isSent
      Me._sentDate = sentDate

   End Sub

   ''' <summary>
   ''' Creates a new instance of AutoNotificationBatch.
   ''' </summary>
   ''' <param name="reader">The IDataReader containing the values</param>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      ' Reads only the row the reader is already positioned on and never calls Read, so the caller
      ' must advance the reader first. The fallback values given here (MinValue for numbers,
      ' MxConstants.DATETIME_NULL for dates, an empty string for text, False for IsSent) are the
      ' same ones Empty assigns.
      Me._autoNotificationBatchID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "AutoNotificationBatchID", Int64.MinValue)
      Me._batchingPeriod = MxDataUtility.TryGetValueFromReader(Of Int16)(reader, "BatchingPeriod", Int16.MinValue)
      Me._batchStartDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "BatchStartDate", MxConstants.DATETIME_NULL)
      Me._noticeType = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "NoticeType", Integer.MinValue)
      Me._subject = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Subject", String.Empty)
      Me._messageBody = MxDataUtility.TryGetValueFromReader(Of String)(reader, "MessageBody", String.Empty)
      Me._isSent = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "IsSent", False)
      Me._sentDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "SentDate", MxConstants.DATETIME_NULL)

      ' The default of True closes the reader after one row. AutoNotificationBatchList passes
      ' False so its Read loop can go on to the next row.
      If closeAfterRead Then reader.Close()
   End Sub

   ''' <summary>
''' Creates a new instance of AutoNotificationBatch.
''' </summary>
''' <param name="dictionary">The IDictionary containing the values</param>
Public Sub New(ByVal dictionary As IDictionary)
MyBase.new()

' Uses the same keys and fallback values as the reader constructor. As a result, the two
' construction paths agree when the source has the same values.
Me._autoNotificationBatchID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "AutoNotificationBatchID", Int64.MinValue)
Me._batchingPeriod = MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "BatchingPeriod", Int16.MinValue)
Me._batchStartDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "BatchStartDate", MxConstants.DATETIME_NULL)
Me._noticeType = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "NoticeType", Integer.MinValue)
Me._subject = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Subject", String.Empty)
Me._messageBody = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "MessageBody", String.Empty)
Me._isSent = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsSent", False)
Me._sentDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "SentDate", MxConstants.DATETIME_NULL)
End Sub

   <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
      Get
         ' Built once and then reused until a setter clears it. Value-type fields are boxed into
         ' the dictionary, so a field written directly after the build is not reflected until a
         ' setter resets the cache.
         If (Me._items Is Nothing) Then
            Me._items = New Dictionary(Of String, Object)

            ' The keys match the property names and are added in the same order
            ' PropertyInformation uses. Dictionary.Add throws on a duplicate key, so each key may
            ' appear only once.
            Me._items.Add("AutoNotificationBatchID", Me._autoNotificationBatchID)
            Me._items.Add("BatchingPeriod", Me._batchingPeriod)
            Me._items.Add("BatchStartDate", Me._batchStartDate)
            Me._items.Add("NoticeType", Me._noticeType)
            Me._items.Add("Subject", Me._subject)
            Me._items.Add("MessageBody", Me._messageBody)
            Me._items.Add("IsSent", Me._isSent)
            Me._items.Add("SentDate", Me._sentDate)

         End If
         Return Me._items
      End Get
   End Property

   ''' <summary>
   ''' Backing field for Empty; it stays Nothing until Empty is first read.
   ''' </summary>
   <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As AutoNotificationBatch
   Public Shared ReadOnly Property Empty() As AutoNotificationBatch
Get
	' Creates the instance on first access and returns that same object on every later call. Any
	' change made through its setters is therefore seen by every caller of Empty.
	If (_empty Is Nothing) Then
		Dim emptyInstance As New AutoNotificationBatch

		With emptyInstance
			' These go through the setters rather than the fields, so each assignment also clears
			' the new instance's Items cache.
			.AutoNotificationBatchID = Int64.MinValue
			.BatchingPeriod = Int16.MinValue
			.BatchStartDate = MxConstants.DATETIME_NULL
			.NoticeType = Integer.MinValue
			.Subject = String.Empty
			.MessageBody = String.Empty
			.IsSent = False
			.SentDate = MxConstants.DATETIME_NULL
		End With
		_empty = emptyInstance

	End If
	Return _empty
End Get
End Property

#End Region

#Region "Methods"

   ''' <summary>
   ''' Gets a PropertyInfoCollection for this object.
   ''' </summary>
   ''' <returns>A PropertyInfoCollection containing the PropertyInfo for each property on this object</returns>
   ''' <remarks>Created from XSLT template</remarks>
   Public Shared Function PropertyInformation() As PropertyInfoCollection
      ' create the collection
      Dim info As New PropertyInfoCollection
      ' get the type
      Dim type As Type = GetType(AutoNotificationBatch)

      ' Type.GetProperty returns Nothing when no public property has the given name. A property
      ' renamed without updating these strings would therefore add Nothing to the collection. The
      ' order here follows the constructor order rather than the field declaration order, placing
      ' IsSent and SentDate after MessageBody.
      info.Add(type.GetProperty("AutoNotificationBatchID"))
      info.Add(type.GetProperty("BatchingPeriod"))
      info.Add(type.GetProperty("BatchStartDate"))
      info.Add(type.GetProperty("NoticeType"))
      info.Add(type.GetProperty("Subject"))
      info.Add(type.GetProperty("MessageBody"))
      info.Add(type.GetProperty("IsSent"))
      info.Add(type.GetProperty("SentDate"))

      Return info
   End Function

#End Region

End Class

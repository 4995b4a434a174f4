' Holds a promotion record with four values (ID, group, title and number) and a list type that
' loads, copies and re-exposes such records. A SimplePromotion can be built from explicit values,
' the current row of an IDataReader, an IDictionary or another instance. SimplePromotionList reads
' every row of a reader into its own SimplePromotion, each built without closing the reader, and
' closes the reader once at the end. Each setter clears the cached Items dictionary so it is
' rebuilt from the fields. Long.MinValue and Integer.MinValue mark an unset ID or number, which
' DisplayName and Empty rely on.
Option Explicit On
Option Strict On

Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports System.Diagnostics.CodeAnalysis
Imports Brinofen.Promotions

Imports RENVATEC.Utilities

Namespace PromotionsManager
#Region " SimplePromotion "
	<Serializable()> Public Class SimplePromotion
		Inherits EntityBase

#Region " Properties "

    ''' <summary>
    ''' Gets or sets the promotionID.
    ''' </summary>
		Public Overridable Property PromotionID() As Long
			Get
				Return _promotionID
			End Get
			Set(value As Long)
				' Only a real change clears the Items cache and raises PropertyChanged, so
				' assigning the current ID again does nothing.
				If Not _promotionID = value Then
					_promotionID = value
          _items = Nothing
          OnPropertyChanged("PromotionID")
				End If
			End Set
    End Property

    ''' <summary>
    ''' Gets or sets the promotionGroup.
    ''' </summary>
		Public Overridable Property PromotionGroup() As String
			Get
				Return _promotionGroup
			End Get
			Set(value As String)
				' AndAlso binds tighter than OrElse, so this is true for three cases: Nothing to a
				' string, a string to a different string (ordinal, case-sensitive Equals), or a
				' string to Nothing. The first clause short-circuits before Equals could be called
				' on a Nothing field.
				If (_promotionGroup Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _promotionGroup.Equals(value) OrElse value Is Nothing AndAlso _promotionGroup IsNot Nothing) Then
					_promotionGroup = value
          _items = Nothing
          OnPropertyChanged("PromotionGroup")
				End If
			End Set
    End Property

    ''' <summary>
    ''' Gets or sets the promotionTitle.
    ''' </summary>
		Public Overridable Property PromotionTitle() As String
			Get
				Return _promotionTitle
			End Get
			Set(value As String)
				' Uses the same three-case change test as PromotionGroup, so Nothing over Nothing
				' or an equal title leaves the cache and notifications untouched.
				If (_promotionTitle Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _promotionTitle.Equals(value) OrElse value Is Nothing AndAlso _promotionTitle IsNot Nothing) Then
					_promotionTitle = value
          _items = Nothing
          OnPropertyChanged("PromotionTitle")
				End If
			End Set
    End Property

    ''' <summary>
    ''' Gets or sets the promotionNumber.
    ''' </summary>
		Public Overridable Property PromotionNumber() As Integer
			Get
				Return _promotionNumber
			End Get
			Set(value As Integer)
				If Not _promotionNumber = value Then
					_promotionNumber = value
          _items = Nothing
          OnPropertyChanged("PromotionNumber")
				End If
			End Set
    End Property

    ''' <summary>
    ''' Returns a new instance containing the default values.
    ''' </summary>
		<SuppressMessage("Microsoft.Globalization", "CA1303")> _
		Public Shared ReadOnly Property [Empty]() As SimplePromotion
			Get
				' The instance is created on first access and cached in a shared field, so every
				' caller receives the same object and any change made to it is seen by all later
				' callers.
				If _empty Is Nothing Then
					Dim emptyInstance As New SimplePromotion()
					With emptyInstance
            ' Assigning through the properties applies the sentinels, and MinValue makes
            ' DisplayName return only the title.
            .PromotionID = Long.MinValue
            .PromotionGroup = String.Empty
            .PromotionTitle = String.Empty
            .PromotionNumber = Integer.MinValue
					End With
					_empty = emptyInstance
				End If 
				Return _empty
			End Get
    End Property

    ''' <summary>
    ''' Reflection builds the property list in a fixed order, and Shadows hides any shared member of
    ''' the same name on EntityBase.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
      Dim properties As New PropertyInfoCollection()
      Dim baseType As Type = GetType(SimplePromotion)
      properties.Add(baseType.GetProperty("PromotionID"))
      properties.Add(baseType.GetProperty("PromotionGroup"))
      properties.Add(baseType.GetProperty("PromotionTitle"))
      properties.Add(baseType.GetProperty("PromotionNumber"))
      Return properties
    End Function

    ''' <summary>
    ''' CreateReader passes this list to the business-object reader, so it defines which properties
    ''' are exposed.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
      Return SimplePromotion.PropertyInformation()
    End Function

    Public ReadOnly Property DisplayName() As String
      Get
        ' For example, number 5 with title "Spring" gives "5-Spring", while an unset number gives
        ' "Spring".
        If PromotionNumber = Integer.MinValue Then
          Return PromotionTitle
        Else
          Return String.Format("{0}-{1}", PromotionNumber, PromotionTitle)
        End If
      End Get
    End Property

#End Region

#Region " Fields "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _promotionID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _promotionGroup As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _promotionTitle As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _promotionNumber As Integer
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As SimplePromotion

#End Region

#Region " Constructors "

		Public Sub New()
			MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new instance populated with the values provided.
    ''' </summary>
    Public Sub New(ByVal promotionID As Long, ByVal promotionGroup As String, ByVal promotionTitle As String, ByVal promotionNumber As Integer)
      With Me
        ' The fields are written directly, so no PropertyChanged is raised.
        ._promotionID = promotionID
        ._promotionGroup = promotionGroup
        ._promotionTitle = promotionTitle
        ._promotionNumber = promotionNumber
      End With
    End Sub

    ''' <summary>
    ''' Creates a new instance populated with the values provided by the <see cref="SqlDataReader" />.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
      ' The reader is closed by default once the row has been read.
      Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Creates a new instance populated with the values provided by the <see cref="IDataReader" />.
    ''' </summary>
    ''' <param name="closeAfterRead">if true then the reader will be closed upon consumption</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      With Me
        ' The constructor never calls Read, so the caller must already have positioned the reader
        ' on a row. The string fallback here is Nothing, whereas the dictionary constructor uses
        ' String.Empty.
        ._promotionID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "PromotionID", Long.MinValue)
        ._promotionGroup = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PromotionGroup", Nothing)
        ._promotionTitle = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PromotionTitle", Nothing)
        ._promotionNumber = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PromotionNumber", Integer.MinValue)
      End With
      ' When the list is filling itself, it passes False here so the reader stays open between
      ' rows.
      If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Creates a new instance populated with the values provided by the <see cref="IDictionary" />.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
      With Me
        ' The fallback values match the sentinels used by Empty.
        ._promotionID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "PromotionID", Long.MinValue)
        ._promotionGroup = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PromotionGroup", String.Empty)
        ._promotionTitle = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PromotionTitle", String.Empty)
        ._promotionNumber = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PromotionNumber", Integer.MinValue)
      End With
    End Sub

    ''' <summary>
    ''' Copying goes through the setters, so each value that differs from the default raises
    ''' PropertyChanged. A Nothing source throws NullReferenceException.
    ''' </summary>
    Public Sub New(source As SimplePromotion)
      PromotionID = source.PromotionID
      PromotionGroup = source.PromotionGroup
      PromotionTitle = source.PromotionTitle
      PromotionNumber = source.PromotionNumber
    End Sub

#End Region

#Region " Methods "

		''' <summary>
		''' This field caches the Items snapshot of the four fields, and any setter that changes a
		''' value resets it to Nothing.
		''' </summary>
		Private _items As Dictionary(Of String, Object)

		<XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				' The dictionary is built on first read and reused until a setter clears it.
				If _items Is Nothing Then
					_items = New Dictionary(Of String, Object)()
          _items.Add("PromotionID", _promotionID)
          _items.Add("PromotionGroup", _promotionGroup)
          _items.Add("PromotionTitle", _promotionTitle)
          _items.Add("PromotionNumber", _promotionNumber)
        End If
        Return _items
      End Get
    End Property

#End Region

  End Class
#End Region

#Region " SimplePromotionList "
  <Serializable()> Public Class SimplePromotionList
    Inherits List(Of SimplePromotion)

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new instance populated with the values provided by the <see cref="SqlDataReader" />.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
      Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Creates a new instance populated with the values provided by the <see cref="IDataReader" />.
    ''' </summary>
    ''' <param name="closeAfterRead">if true then the reader will be closed upon consumption</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      ' The Finally block still runs if reading a row throws.
      Try
        While reader.Read()
          ' Passing False keeps the per-row constructor from closing the reader in the middle of
          ' the loop.
          Me.Add(New SimplePromotion(reader, False))
        End While
      Finally
        ' Checking IsClosed first avoids closing a reader that is already closed.
        If Not (reader.IsClosed) Then
          If closeAfterRead Then reader.Close()
        End If
      End Try
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
      ' ToArray copies the references into a new list, so the list is new but the SimplePromotion
      ' objects are the same ones.
      Return New List(Of EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of SimplePromotion)
      Return New MxBusinessObjectDataReader(Of SimplePromotion)(Me, SimplePromotion.ReaderPropertyInformation())
    End Function

    Public Function Copy() As SimplePromotionList
      Dim listcopy As New SimplePromotionList
      For Each Item As SimplePromotion In Me
        ' Each element is cloned through the copy constructor, so changes to the copy do not reach
        ' this list.
        listcopy.Add(New SimplePromotion(Item))
      Next
      Return listcopy
    End Function

  End Class
#End Region

End Namespace

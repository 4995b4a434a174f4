Imports Brinofen.Common.Data.DataHelper

''' <summary>
''' Unlike the EntityBase records, User derives from MxBusinessObject, and its setters raise no
''' property change notification.
''' </summary>
<Serializable()> _
Public Class User
	Inherits MxBusinessObject

#Region " Constuctors "

	''' <summary>
	''' Creates a new, empty <see cref="User"/> instance.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Creates a new <see cref="User"/> instance loaded with the specified property values.
	''' </summary>
	''' <param name="name">Value of Name used to create the User.</param>
	''' <param name="clerkName">Value of ClerkName used to create the User.</param>
	Public Sub New(ByVal name As String, ByVal clerkName As String)
		_name = name
		_clerkName = clerkName
	End Sub

	''' <summary>
	''' Creates a new <see cref="User"/> instance containing the data loaded from the specified <see cref="IDataReader"/>.
	''' </summary>
	''' <param name="reader">IDataReader containing the data to load for the User.</param>
	''' <param name="closeAfterRead">If True, the DataReader will be Closed after the read.</param>
	Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		' Reads the current row only. The optional closeAfterRead defaults to True, which
		' closes the reader after this one row, so UserList passes False. Missing values load
		' as Nothing here but as String.Empty from a Dictionary.
		_name = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Name", CType(Nothing, String))
		_clerkName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ClerkName", CType(Nothing, String))
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	''' <summary>
	''' Creates a new <see cref="User"/> instance with the specified Dictionary.  Added as collections are considered readonly, and loaded from Dictionary instances.
	''' </summary>
	''' <param name="dictionary">Dictionary containing the data to load for the User.</param>
	Public Sub New(ByVal dictionary As Collections.IDictionary)
		_name = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Name", String.Empty)
		_clerkName = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ClerkName", String.Empty)
	End Sub

#End Region

#Region " Properties "

	Private _name As String
	Private _clerkName As String

	Public Property Name() As String
		Get
			Return _name
		End Get
		Set(ByVal value As String)
			' There is no equality check, so every assignment, even of the same value, clears
			' the cached Items.
			_name = value
			_items = Nothing
		End Set
	End Property

	Public Property ClerkName() As String
		Get
			Return _clerkName
		End Get
		Set(ByVal value As String)
			_clerkName = value
			_items = Nothing
		End Set
	End Property
#End Region

#Region " Methods "

#End Region

#Region " Public Interface "

	''' <summary>
	''' Shared instance for all callers. Its setters are public, so changes to it are seen by
	''' every later use of Empty.
	''' </summary>
	Public Shared ReadOnly Property Empty() As User
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New User
				emptyInstance.Name = String.Empty
				emptyInstance.ClerkName = String.Empty
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property
	Private Shared _empty As User

	Private _items As System.Collections.Generic.Dictionary(Of String, Object)

	<Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			If _items Is Nothing Then
				_items = New Generic.Dictionary(Of String, Object)
				_items.Add("Name", _name)
				_items.Add("ClerkName", _clerkName)
			End If
			Return _items
		End Get
	End Property
#End Region

End Class

<Serializable()> _
 Public Class UserList
   Inherits List(Of User)

#Region " Constructors "
   Public Sub New()
     MyBase.New()
   End Sub
   ''' <summary>
   ''' Creates a new <see cref="UserList"/> instance containing the data loaded from the specified <see cref="IDataReader"/>.
   ''' </summary>
   ''' <param name="reader">IDataReader containing the data to load for the UserList.</param>
   Public Sub New(ByVal reader As IDataReader)
     While reader.Read
       Me.Add(New User(reader, False))
     End While
     ' There is no closeAfterRead option here. The reader is always closed once every row has
     ' been read.
     If Not reader.IsClosed Then reader.Close()
   End Sub
#End Region

#Region " Methods "
   Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
     ' Same User references, typed as MxBusinessObject.
     Return New List(Of MxBusinessObject)(Me.ToArray)
   End Function
#End Region

 End Class

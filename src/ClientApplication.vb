Imports RENVATEC.Utilities

''' <summary>
''' A client application, keyed by ApplicationId in ClientApplicationCollection. An absent ApplicationId is Nothing
''' from a row or a reader, as in ApplicationEntity.
''' </summary>
<Serializable()> Public Class ClientApplication
	Inherits MxBusinessObject

	Private _applicationId As String
	Public Property ApplicationId() As String
		Get
			Return _applicationId
		End Get
		Set(ByVal Value As String)
			_applicationId = Value
			_items = Nothing
		End Set
	End Property

	Public Sub New()
	End Sub

	Public Sub New(ByVal row As DataRow)
		_applicationId = MxDataUtility.TryGetValueFromRow(Of String)(row, "ApplicationId", Nothing)
	End Sub

	Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
		_applicationId = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ApplicationId", Nothing)
		If closeAfterRead Then
			reader.Close()
		End If
	End Sub

	Private _items As Dictionary(Of String, Object)
	<Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
		Get
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)()
				_items.Add("ApplicationId", _applicationId)
			End If
			Return _items
		End Get
	End Property

End Class

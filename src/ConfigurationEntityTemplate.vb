' Holds a record of three ID values, with a list type that fills itself from a data reader.
' ConfigurationEntityTemplate can be built from values, from the current row of a reader, or from
' a dictionary, with Integer.MinValue and Long.MinValue as fallbacks. Its setters store values
' unconditionally and clear the cached Items dictionary without any change notification. Items and
' PropertyInformation name the three properties in the same order, and the list's CreateReader
' hands that metadata to MxBusinessObjectDataReader.
Imports System
Imports System.Data
Imports System.Collections.Generic
Imports RENVATEC.Utilities

''' <summary>
'''Domain class for ConfigurationEntityTemplate
''' </summary>
<Serializable()> _
Public Class ConfigurationEntityTemplate
    Inherits MxBusinessObject

#Region " Fields "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _configurationEntityTemplateID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _configurationTemplateID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As ConfigurationEntityTemplate

#End Region

#Region " Properties "

    Public Overridable Property ConfigurationEntityTemplateID() As Integer
        Get
            Return _configurationEntityTemplateID
        End Get
        Set(ByVal value As Integer)
            ' Stores even an equal value and raises no notification; it only drops the Items cache
            ' so the next read rebuilds it.
            _configurationEntityTemplateID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ConfigurationTemplateID() As Integer
        Get
            Return _configurationTemplateID
        End Get
        Set(ByVal value As Integer)
            _configurationTemplateID = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Writes fields directly; _items is still Nothing, so Items reflects these values on first
    ''' read.
    ''' </summary>
    Public Sub New(ByVal configurationEntityTemplateID As Integer, ByVal entityID As Long, ByVal configurationTemplateID As Integer)
        _configurationEntityTemplateID = configurationEntityTemplateID
        _entityID = entityID
        _configurationTemplateID = configurationTemplateID
    End Sub

    ''' <summary>
    ''' Reads only the current row, so the caller must have called Read first. closeAfterRead
    ''' defaults to True, which suits a single-row read; the list passes False to keep reading.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader,Optional ByVal closeAfterRead As Boolean = True)
        _configurationEntityTemplateID = MxDataUtility.TryGetValueFromReader(reader,"ConfigurationEntityTemplateID",Integer.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(reader,"EntityID",Long.MinValue)
        _configurationTemplateID = MxDataUtility.TryGetValueFromReader(reader,"ConfigurationTemplateID",Integer.MinValue)

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same fallbacks as the reader constructor, taken from dictionary keys named after
    ''' the properties.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _configurationEntityTemplateID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ConfigurationEntityTemplateID", Integer.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _configurationTemplateID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ConfigurationTemplateID", Integer.MinValue)
    End Sub

#End Region

#Region " Overridden Properties "

    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built lazily from boxed field values, with keys and order matching
            ' PropertyInformation. Edits to the returned dictionary do not reach the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("ConfigurationEntityTemplateID", _configurationEntityTemplateID)
                _items.Add("EntityID", _entityID)
                _items.Add("ConfigurationTemplateID", _configurationTemplateID)

            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Factory "

	Public Shared ReadOnly Property Empty() As ConfigurationEntityTemplate
		Get
			' Created once and shared. All callers get the same mutable instance, with every ID at
			' its type's minimum value.
			If _empty Is Nothing Then
				Dim emptyInstance As New ConfigurationEntityTemplate()
						With emptyInstance
            .ConfigurationEntityTemplateID = Integer.MinValue
            .EntityID = Long.MinValue
            .ConfigurationTemplateID = Integer.MinValue
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property


#End Region

#Region "PropertyInformation"
	
	''' <summary>
	''' Builds a fresh collection on each call. GetProperty gives Nothing for an unknown name, so a
	''' renamed property must be renamed in its string here too.
	''' </summary>
	Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
	   Dim info As RENVATEC.Utilities.PropertyInfoCollection = New RENVATEC.Utilities.PropertyInfoCollection()
		   Dim t As System.Type = GetType(ConfigurationEntityTemplate)
       info.Add(t.GetProperty("ConfigurationEntityTemplateID"))
       info.Add(t.GetProperty("EntityID"))
       info.Add(t.GetProperty("ConfigurationTemplateID"))

       Return info
	End Function
	
	Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		Return PropertyInformation()
	End Function

#End Region
	
End Class
      
<Serializable()> Public Class ConfigurationEntityTemplateList
	Inherits List(Of ConfigurationEntityTemplate) 

	Public Sub New()
		MyBase.New
	End Sub

	''' <summary>
	''' Builds one entity per row without closing the reader inside the loop. The Finally block
	''' closes it when it is still open and closeAfterRead is True, even if a row fails.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader,Optional ByVal closeAfterRead As Boolean = True)
		   Try
			   Do While reader.Read()
				   Me.Add(New ConfigurationEntityTemplate(reader,False))
			   Loop
		   Finally
			   If reader.IsClosed = False Then
				   If closeAfterRead Then reader.Close()
			   End If
		   End Try
	End Sub

    ''' <summary>
    ''' Copies the current element references into a List(Of MxBusinessObject) for code typed
    ''' against the base class.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

	Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader( Of ConfigurationEntityTemplate)
		Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ConfigurationEntityTemplate)(Me,ConfigurationEntityTemplate.ReaderPropertyInformation)
	End Function
	
End Class

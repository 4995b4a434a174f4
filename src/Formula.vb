' Holds a named formula record tied to an entity ID, and a list type that loads such records from
' a data reader. Formula fills its five fields from constructor arguments, reader columns or
' dictionary keys, with Int32.MinValue, Nothing or String.Empty as fallbacks. Items builds its
' name-to-value dictionary when first read and each setter clears it. Unlike EntityAndStatus,
' these setters raise no change notification and clear the cache even when the value is unchanged.
Imports RENVATEC.Utilities, Brinofen.Common.Domain
Imports System.data
Imports System.Collections.Generic

<Serializable()> _
Public Class Formula
       Inherits MxBusinessObject

	Public Sub New()
	End Sub

       Public Sub New(ByVal formulaID As Int32, _
                      ByVal entityID As Int32, _
                      ByVal formulaName As String, _
                      ByVal formula As String, _
                      ByVal type As String)
           _formulaID = formulaID
           _entityID = entityID
           _formulaName = formulaName
           _formula = formula
           _type = type
       End Sub

       ''' <summary>
       ''' This contructor is expected to be used by Business Logic to Select the object from the DATABASE. 
       ''' </summary>  	  		
       Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
		' closeAfterRead defaults to True, so New Formula(reader) closes the reader after this
		' single row; FormulaList passes False so it can keep reading.
		_formulaID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "FormulaID", Int32.MinValue)
		_entityID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "EntityID", Int32.MinValue)
           ' Missing string columns become Nothing here but String.Empty in the dictionary
           ' constructor.
           _formulaName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FormulaName", Nothing)
           _formula = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Formula", Nothing)
           _type = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
           If (closeAfterRead) Then
               reader.Close()
           End If
       End Sub
       Public Sub New(ByVal dictionary As IDictionary)
		_formulaID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "FormulaID", Int32.MinValue)
		_entityID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "EntityID", Int32.MinValue)
           _formulaName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FormulaName", String.Empty)
           _formula = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Formula", String.Empty)
           _type = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Type", String.Empty)
       End Sub

       <System.Xml.Serialization.XmlIgnore()> _
       Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
           Get
               ' The cache is rebuilt only when it is Nothing; any setter forces that on the next
               ' read.
               If (_items Is Nothing) Then
                   _items = New Generic.Dictionary(Of String, Object)
                   _items.Add("FormulaID", _formulaID)
                   _items.Add("EntityID", _entityID)
                   _items.Add("FormulaName", _formulaName)
                   _items.Add("Formula", _formula)
                   _items.Add("Type", _type)
               End If
               Return _items
           End Get
       End Property

       Private _items As Collections.Generic.Dictionary(Of String, Object)

       'private member variables:
       Private _formulaID As Int32
       Private _entityID As Int32
       Private _formulaName As String
       Private _formula As String
       Private _type As String


       Public Property FormulaID() As Int32
           Get
               Return _formulaID
           End Get
           Set(ByVal value As Int32)
               ' There is no comparison with the old value, so even assigning the same number
               ' discards the cached Items dictionary, and no change event is raised.
               _formulaID = value
               _items = Nothing
           End Set
       End Property

       Public Property EntityID() As Int32
           Get
               Return _entityID
           End Get
           Set(ByVal value As Int32)
               _entityID = value
               _items = Nothing
           End Set
       End Property

       Public Property FormulaName() As String
           Get
               Return _formulaName
           End Get
           Set(ByVal value As String)
               _formulaName = value
               _items = Nothing
           End Set
       End Property

       ''' <summary>
       ''' Reads and writes the _formula field, which Items publishes under the key "Formula" and
       ''' which both loading constructors fill from "Formula".
       ''' </summary>
       Public Property kj() As String
           Get
               Return _formula
           End Get
           Set(ByVal value As String)
               _formula = value
               _items = Nothing
           End Set
       End Property

       Public Property Type() As String
           Get
               Return _type
           End Get
           Set(ByVal value As String)
               _type = value
               _items = Nothing
           End Set
       End Property

#Region " Empty "

   ''' <summary>
   ''' Returns one shared instance built on first access; changing its properties affects every
   ''' later caller of Empty.
   ''' </summary>
   Public Shared ReadOnly Property Empty() As [Formula]
     Get
       If (_empty Is Nothing) Then
           Dim emptyInstance As New [Formula]
           With emptyInstance
               'set starting empty values:
               .FormulaID = Int32.MinValue
               .EntityID = Int32.MinValue
               .FormulaName = String.Empty
               .kj = String.Empty
               .Type = String.Empty
           End With
           _empty = emptyInstance
       End If
       Return _empty
     End Get
   End Property
   ''' <summary>
   ''' Shared by every caller of Empty and stays Nothing until Empty is first read.
   ''' </summary>
   Private Shared _empty As [Formula]

#End Region

   End Class


   <Serializable()> _
Public Class FormulaList
       Inherits List(Of Formula)

       'default constructor:
       Public Sub New()
           MyBase.New()
       End Sub

       ''' <summary>
       ''' Reads every remaining row and then closes the reader whenever it is still open, with no
       ''' option to keep it open; if a Formula constructor throws, the close line is not reached.
       ''' </summary>
       Public Sub New(ByVal reader As IDataReader)
           While reader.Read
               Add(New Formula(reader, False))
           End While
           If Not reader.IsClosed Then reader.Close()
       End Sub

       ''' <summary>
       ''' ToArray plus array covariance produce a new MxBusinessObject list holding the same
       ''' Formula objects.
       ''' </summary>
       Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
           Return New List(Of MxBusinessObject)(ToArray)
       End Function
   End Class

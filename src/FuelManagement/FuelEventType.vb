Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Reflection
Imports System.ComponentModel
Imports System.Collections
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace FuelManagement
	''' <summary>
	''' Represents a FuelEventType in the FuelEventType table.
    ''' </summary>
    <Serializable()> Public Class FuelEventType
        Inherits EntityBase

#Region "Enumerators"

		''' <summary>
		''' Values are stored as a raw Byte in FuelEventEnum, so renumbering a member changes the
		''' meaning of every stored value. Undefined is 0, the Byte default, so an instance that was
		''' never set reads as Undefined.
		''' </summary>
		Public Enum FuelEventTypeEnum As Byte
			[Undefined] = 0
			[TankDip] = 1
			[PumpTest] = 2
			[Delivery] = 3
			[MeterReading] = 4
			[PriceChange] = 5
			[ManualMeterReading] = 6
			[PumpRollover] = 7
			[PumpSwapOut] = 8
		End Enum
        
#End Region

#Region "Fields"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fuelEventTypeID As Short?
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _category As String
        ''' <summary>
        ''' This is held as Byte rather than FuelEventTypeEnum. Cast it to the enum to compare it
        ''' with named kinds.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fuelEventEnum As Byte

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Creates a new FuelEventType object.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Creates a new FuelEventType object from the specified field values.
        ''' </summary>
        Public Sub New(ByVal fuelEventTypeID As Short?, ByVal description As String, ByVal category As String, ByVal fuelEventEnum As Byte)
            _fuelEventTypeID = fuelEventTypeID
            _description = description
            _category = category
            _fuelEventEnum = fuelEventEnum
        End Sub

        ''' <summary>
        ''' Creates a new FuelEventType object by reading the first record of an IDataReader.
        ''' </summary>
        ''' <param name="reader">IDataReader to populate object from (the object is closed after the first record has been read).</param>
        Public Sub New(ByVal reader As IDataReader)
            ' This overload always closes the reader. Callers reading more rows from the same
            ' reader must use the overload with closeAfterRead False.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Creates a new FuelEventType object by reading the first record of an IDataReader.
        ''' </summary>
        ''' <param name="reader">IDataReader to populate object from.</param>
        ''' <param name="closeAfterRead">Specifies whether the IDataReader should be closed after reading the first record.</param>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Populate fields from the IDataReader
            _fuelEventTypeID = MxDataUtility.TryGetValueFromReader(Of Short?)(reader, "FuelEventTypeID", Nothing)
            _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
            _category = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Category", Nothing)
            ' For a Byte, the Nothing default becomes 0, which matches
            ' FuelEventTypeEnum.Undefined.
            _fuelEventEnum = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "FuelEventEnum", Nothing)
            ' Close the IDataReader (if necessary)
            If closeAfterRead Then
                ' Closing ends the whole result set, not just this record.
                ' TransactionFuelSummaryList passes False for this reason.
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Creates a new FuelEventType object by reading the current line of a dictionary.
        ''' </summary>
        ''' <param name="dictionary">Dictionary object to populate object from.</param>
        Public Sub New(ByVal dictionary As IDictionary)
            _fuelEventTypeID = MxDataUtility.TryGetValueFromDictionary(Of Short?)(dictionary, "FuelEventTypeID", Nothing)
            _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", Nothing)
            _category = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Category", Nothing)
            _fuelEventEnum = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "FuelEventEnum", Nothing)
        End Sub

#End Region

#Region "Virtual Properties"

        ''' <summary>
        ''' Gets or sets the FuelEventTypeID value.
        ''' </summary>
        Public Overridable Property FuelEventTypeID() As Short?
            Get
                Return _fuelEventTypeID
            End Get
            Set(ByVal value As Short?)
                ' A lifted <> with a Nothing operand is not True, so changes to or from Nothing
                ' need their own tests before the comparison.
                If (_fuelEventTypeID Is Nothing AndAlso value IsNot Nothing) OrElse (value Is Nothing AndAlso _fuelEventTypeID IsNot Nothing) OrElse _fuelEventTypeID <> value Then
                    _fuelEventTypeID = value
                    _items = Nothing
                    OnPropertyChanged("FuelEventTypeID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Description value.
        ''' </summary>
        Public Overridable Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                ' The order of the tests keeps _description.Equals from being called while
                ' _description is Nothing. Equals is ordinal and case-sensitive, so "Diesel" to
                ' "diesel" counts as a change.
                If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                    _description = value
                    ' This clears the cached Items dictionary so its next read reflects the new
                    ' value.
                    _items = Nothing
                    OnPropertyChanged("Description")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Category value.
        ''' </summary>
        Public Overridable Property Category() As String
            Get
                Return _category
            End Get
            Set(ByVal value As String)
                If (_category Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _category.Equals(value)) OrElse (value Is Nothing AndAlso _category IsNot Nothing) Then
                    _category = value
                    _items = Nothing
                    OnPropertyChanged("Category")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the FuelEventEnum value.
        ''' </summary>
        Public Overridable Property FuelEventEnum() As Byte
            Get
                Return _fuelEventEnum
            End Get
            Set(ByVal value As Byte)
                If _fuelEventEnum <> value Then
                    _fuelEventEnum = value
                    _items = Nothing
                    OnPropertyChanged("FuelEventEnum")
                End If
            End Set
        End Property

#End Region
		
		''' <summary>
		''' This is a cache for Items, built on first read. Every setter that changes a field it
		''' holds must set it back to Nothing, or Items returns stale values.
		''' </summary>
		Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' Gets the property field values as a Dictionary.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
            	' The same dictionary instance is returned until a setter clears it. Changes a
            	' caller makes to it are not written back to the fields.
            	If _items Is Nothing Then
	                _items = New Dictionary(Of String, Object)
	                _items.Add("FuelEventTypeID", _fuelEventTypeID)
	                _items.Add("Description", _description)
	                _items.Add("Category", _category)
	                _items.Add("FuelEventEnum", _fuelEventEnum)
	            End If
                Return _items
            End Get
        End Property

		''' <summary>
		''' A single shared instance. Changing a property on Empty changes it for every caller.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As FuelEventType
		''' <summary>
        ''' Gets an empty instance of FuelEventType.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As FuelEventType
            Get
            	If _empty Is Nothing Then
            		_empty = New FuelEventType()
                    With _empty
                        ' Each assignment here equals the field's default, so none of these
                        ' setters raises PropertyChanged.
                        .FuelEventTypeID = Nothing
                        .Description = Nothing
                        .Category = Nothing
                        .FuelEventEnum = Nothing
                    End With
                End If
                Return _empty
            End Get
        End Property
        
        ''' <summary>
        ''' Gets a collection of PropertyInfo for each property of this object.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' A new collection is built by reflection on every call. The names must match property
            ' names exactly, since GetProperty returns Nothing for an unknown name.
            Dim tempPropertyList As New PropertyInfoCollection()
            Dim controlType As System.Type = GetType(FuelEventType)
            tempPropertyList.Add(controlType.GetProperty("FuelEventTypeID"))
            tempPropertyList.Add(controlType.GetProperty("Description"))
            tempPropertyList.Add(controlType.GetProperty("Category"))
            tempPropertyList.Add(controlType.GetProperty("FuelEventEnum"))
            Return tempPropertyList
        End Function

        ''' <summary>
        ''' Gets a collection of PropertyInfo for each field read by the ReaderConstructor.
        ''' </summary>
        ''' <remarks>
        ''' This method is implemented separately to <see cref="PropertyInformation"/> to keep both
        ''' lookup methods fast. If a property is added or removed add or remove from both methods as necessary.
        ''' </remarks>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Every property is loaded by the reader constructors, so both sets are currently
            ' identical. Keep them in step if a property is added that the reader does not load.
            Return PropertyInformation()
        End Function

    End Class
End Namespace

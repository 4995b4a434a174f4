Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System, System.Xml, System.Data, System.Data.SqlClient, System.Text, System.Web, System.Collections.Generic

<System.Serializable()> _
Public Class WasteByAccountInventoryGroup
    Inherits EntityBase

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _accountGroupDescription As String
	''' <summary>
	''' _sumOfWasteAmount has no initializer, so the parameterless constructor leaves it at 0D. The
	''' reader and dictionary constructors and Empty use Decimal.MinValue for a missing sum.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _sumOfWasteAmount As [Decimal]
	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private Shared _empty As WasteByAccountInventoryGroup

	Private _items As Dictionary(Of String, Object)

    Public Sub New()
        MyBase.New()
    End Sub

	Public Sub New(accountGroupDescription As String, sumOfWasteAmount As [Decimal])
		' Fields are set directly, so no PropertyChanged is raised, and _items stays Nothing until
		' Items is first read.
		_accountGroupDescription = accountGroupDescription
		_sumOfWasteAmount = sumOfWasteAmount
	End Sub

	Public Sub New(reader as IDataReader)
		' Closes the reader after reading this one row.
		Me.New(reader, True)
	End Sub

	Public Sub New(reader as IDataReader, closeAfterRead as Boolean)
		' From a reader, a missing description is Nothing; from a dictionary, it is String.Empty.
		' Decimal.MinValue marks a missing sum in both.
		_accountGroupDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "AccountGroupDescription", Nothing)
		' Only the reader's current row is read, so the caller must already have moved to it with
		' Read.
		_sumOfWasteAmount = DataHelper.TryGetValueFromReader(Of [Decimal])(reader, "SumOfWasteAmount", [Decimal].MinValue)


		If closeAfterRead then
			reader.Close()
		End If
	End Sub

	Public Sub New(dictionary as System.Collections.IDictionary)
		_accountGroupDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AccountGroupDescription", String.Empty)
		_sumOfWasteAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of [Decimal])(dictionary, "SumOfWasteAmount", [Decimal].MinValue)

	End Sub
    'Copy Constructor
	Public Sub New(source as WasteByAccountInventoryGroup)
		' The copy goes through the setters on a new object. Notifications fire only where the
		' source differs from the starting values Nothing and 0D. A source of Nothing throws
		' NullReferenceException on this line.
		Me.AccountGroupDescription = source.AccountGroupDescription
		Me.SumOfWasteAmount = source.SumOfWasteAmount

	End Sub

	
	<System.Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
		Get
			' Rebuilt after any setter clears it. Keys match the names in PropertyInformation.
			If _items Is Nothing Then
				_items = New Dictionary(Of String,Object)()
				_items.Add("AccountGroupDescription", _accountGroupDescription)
				_items.Add("SumOfWasteAmount", _sumOfWasteAmount)

			End If
			Return _items
		End Get
	End Property

	Public Overridable Property AccountGroupDescription() as String
		Get
			Return _accountGroupDescription
		End Get
		Set
			' Equals is reached only when the field is not Nothing, since the first clause catches
			' a Nothing field paired with a non-Nothing value.
			If (_accountGroupDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso (Not _accountGroupDescription.Equals(value))) OrElse (value Is Nothing AndAlso _accountGroupDescription IsNot Nothing)
				_accountGroupDescription = value
				_items = Nothing
				OnPropertyChanged("AccountGroupDescription")
			End If
		End Set
	End Property

	Public Overridable Property SumOfWasteAmount() as [Decimal]
		Get
			Return _sumOfWasteAmount
		End Get
		Set
			' Decimal.Equals compares numeric value and ignores scale. Setting 1.00D over 1.0D
			' keeps the stored 1.0D and raises no notification. The boxed-Nothing tests never hold
			' for a Decimal.
			If (CObj(_sumOfWasteAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso (Not _sumOfWasteAmount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_sumOfWasteAmount) IsNot Nothing)
				_sumOfWasteAmount = value
				_items = Nothing
				OnPropertyChanged("SumOfWasteAmount")
			End If
		End Set
	End Property

	''' <summary>
	''' One instance, created on first access and shared by all later callers. Its values match the
	''' dictionary constructor's defaults.
	''' </summary>
	Public shared ReadOnly Property Empty() as WasteByAccountInventoryGroup
		Get
			If _empty Is Nothing 
				' On the new instance, the description goes from Nothing to String.Empty and the
				' sum from 0D to Decimal.MinValue, so both setters raise PropertyChanged.
				Dim emptyInstance As New WasteByAccountInventoryGroup()
				With emptyInstance
					.AccountGroupDescription = String.Empty
					.SumOfWasteAmount = [Decimal].MinValue
				End With
				' Since the instance is shared, a change made to it through a setter is seen by
				' every later caller of Empty.
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

    'WasteByAccountInventoryGroup helper methods
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim returnValue As New PropertyInfoCollection
		Dim objectType as Type = GetType(WasteByAccountInventoryGroup)

		' GetProperty matches names exactly as given, so renaming a property means updating it
		' here and in the Items keys.
		returnValue.Add(objectType.GetProperty("AccountGroupDescription"))
		returnValue.Add(objectType.GetProperty("SumOfWasteAmount"))

		Return returnValue
	End Function

	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return PropertyInformation()
	End Function
End Class

<System.Serializable()> _
Public Class WasteByAccountInventoryGroupList
	Inherits List(Of WasteByAccountInventoryGroup)

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(reader as IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Rows are read with closeAfterRead False. The reader is closed afterwards only if it is still
	''' open and closing was requested.
	''' </summary>
	Public Sub New(reader as IDataReader, closeAfterRead as Boolean)
		Try
			While reader.Read()
				' Passing False keeps the reader open so the loop can move on to the next row.
				Me.Add(New WasteByAccountInventoryGroup(reader, False))
			End While
		Finally
			' The Finally block runs even when a row fails to load, so a requested close still
			' happens. The IsClosed check skips the close when the reader is already closed.
			If Not reader.IsClosed
				If closeAfterRead
					reader.Close()
				End If
			End If
		End Try
	End Sub

	Public Function ToBaseList() as List(Of EntityBase)
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

	Public Function CreateReader as MxBusinessObjectDataReader(Of WasteByAccountInventoryGroup)
		' The reader is built over this list, using the properties from ReaderPropertyInformation.
		Return New MxBusinessObjectDataReader(Of WasteByAccountInventoryGroup)(Me, WasteByAccountInventoryGroup.ReaderPropertyInformation())
	End Function

	''' <summary>
	''' Returns new objects built with the copy constructor, unlike ToBaseList, which reuses the
	''' same references.
	''' </summary>
	Public Function Copy() as WasteByAccountInventoryGroupList
		Dim returnValue as New WasteByAccountInventoryGroupList()

		' Each element is rebuilt through the copy constructor's setters, so later changes to the
		' source objects do not reach the new list.
		For each sourceGroup as WasteByAccountInventoryGroup in Me
			returnValue.Add(New WasteByAccountInventoryGroup(sourceGroup))
		Next

		Return returnValue
	End Function
End Class

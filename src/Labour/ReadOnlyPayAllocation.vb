Imports System.Collections.Generic
Imports RENVATEC.Utilities

Namespace Labour

	''' <summary>
	''' Snapshot of a PayAllocation. Every overridden setter throws, so the values are fixed once
	''' constructed.
	''' </summary>
	<Serializable()> _
	Public NotInheritable Class ReadOnlyPayAllocation
		Inherits PayAllocation

#Region " Constructor "
		''' <summary>
		''' Copies the thirteen values that the overrides below expose, reading each one through the
		''' source's own getter. A Nothing source fails on the first read. A property added to
		''' PayAllocation reaches the snapshot only if it is also assigned here and overridden
		''' below.
		''' </summary>
		Public Sub New(ByVal source As PayAllocation)
			' Assignments go through MyBase because this class's setters throw
			' InvalidOperationException. Writing Me.TradingDay here would fail.
			MyBase.TradingDay = source.TradingDay
			' The source may itself be a ReadOnlyPayAllocation. Its getters pass through to the
			' base, so a snapshot of a snapshot reads the same values.
			MyBase.EntityID = source.EntityID
			MyBase.EmployeeID = source.EmployeeID
			MyBase.JobID = source.JobID
			MyBase.LabourPayCategoryID = source.LabourPayCategoryID
			MyBase.IsScheduled = source.IsScheduled
			MyBase.StartTime = source.StartTime
			MyBase.Hours = source.Hours
			MyBase.PenaltyRate = source.PenaltyRate
			MyBase.AbsenceReasonID = source.AbsenceReasonID
			MyBase.ActualCost = source.ActualCost
			MyBase.PayRate = source.PayRate
			MyBase.ShiftId = source.ShiftId
		End Sub
#End Region

#Region " Properties "

		''' <summary>
		''' Each override keeps the base getter. Code that holds the object as a PayAllocation reads
		''' the same values and still reaches the throwing setter through virtual dispatch.
		''' </summary>
		Public Overrides Property TradingDay As Date
			Get
				Return MyBase.TradingDay
			End Get
			Set
				' Reads pass through to the base value. Any write, even of the same value, throws.
				Throw New InvalidOperationException("Object is readonly.")
			End Set
		End Property


		Public Overrides Property EntityID As Long
			Get
				Return MyBase.EntityID
			End Get
			Set
				Throw New InvalidOperationException("Object is readonly.")
			End Set
		End Property

		Public Overrides Property EmployeeID As Long
			Get
				Return MyBase.EmployeeID
			End Get
			Set
				Throw New InvalidOperationException("Object is readonly.")
			End Set
		End Property


		Public Overrides Property JobID As Integer
			Get
				Return MyBase.JobID
			End Get
			Set
				Throw New InvalidOperationException("Object is readonly.")
			End Set
		End Property

		Public Overrides Property LabourPayCategoryID As LabourPayCategory
			Get
				Return MyBase.LabourPayCategoryID
			End Get
			Set
				Throw New InvalidOperationException("Object is readonly.")
			End Set
		End Property


		Public Overrides Property IsScheduled As Boolean
			Get
				Return MyBase.IsScheduled
			End Get
			Set
				Throw New InvalidOperationException("Object is readonly.")
			End Set
		End Property

		Public Overrides Property StartTime As Date
			Get
				Return MyBase.StartTime
			End Get
			Set
				Throw New InvalidOperationException("Object is readonly.")
			End Set
		End Property

		''' <summary>
		''' Hours stays a Double and the rates and cost stay Decimal, the same types the base
		''' declares, so no value is converted when it is copied.
		''' </summary>
		Public Overrides Property Hours As Double
			Get
				Return MyBase.Hours
			End Get
			Set
				Throw New InvalidOperationException("Object is readonly.")
			End Set
		End Property

		Public Overrides Property PenaltyRate As Decimal
			Get
				Return MyBase.PenaltyRate
			End Get
			Set
				Throw New InvalidOperationException("Object is readonly.")
			End Set
		End Property

		''' <summary>
		''' A source with no absence reason copies Nothing, and this getter returns that empty
		''' Nullable unchanged.
		''' </summary>
		Public Overrides Property AbsenceReasonID As System.Nullable(Of Integer)
			Get
				Return MyBase.AbsenceReasonID
			End Get
			Set
				Throw New InvalidOperationException("Object is readonly.")
			End Set
		End Property

		Public Overrides Property ActualCost As Decimal
			Get
				Return MyBase.ActualCost
			End Get
			Set
				Throw New InvalidOperationException("Object is readonly.")
			End Set
		End Property

		Public Overrides Property PayRate As Decimal
			Get
				Return MyBase.PayRate
			End Get
			Set
				Throw New InvalidOperationException("Object is readonly.")
			End Set
		End Property

		''' <summary>
		''' ShiftId behaves the same way, so an allocation with no shift stays Nothing in the
		''' snapshot.
		''' </summary>
		Public Overrides Property ShiftId As System.Nullable(Of Long)
			Get
				Return MyBase.ShiftId
			End Get
			Set
				Throw New InvalidOperationException("Object is readonly.")
			End Set
		End Property

#End Region


	End Class

    ''' <summary>
    ''' Holds snapshots in a list that this class cannot change. ReadOnlyCollection gives no public
    ''' Add or Remove, so only code holding the original list can change what it contains.
    ''' </summary>
    Public NotInheritable Class ReadOnlyPayAllocationCollection
        Inherits System.Collections.ObjectModel.ReadOnlyCollection(Of ReadOnlyPayAllocation)

#Region " Constructor "

        ''' <summary>
        ''' ReadOnlyCollection wraps the given list without copying it, so later changes to that
        ''' list show through this collection.
        ''' </summary>
        Public Sub New(ByVal collection As IList(Of ReadOnlyPayAllocation))
            ' ReadOnlyCollection rejects a Nothing list with ArgumentNullException, so every
            ' instance has a backing list, though that list may be empty.
            MyBase.New(collection)
        End Sub
#End Region

        ''' <summary>
        ''' Each call builds a new reader over Items, the live wrapped list, so the reader sees what
        ''' that list holds at the moment of the call.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of ReadOnlyPayAllocation)
            ' Columns come from PayAllocation's property set and are read from the wrapped items.
            Return New MxBusinessObjectDataReader(Of ReadOnlyPayAllocation)(Items, PayAllocation.PropertyInformation())
        End Function


    End Class

End Namespace

Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Labour
    ''' <summary>
    ''' An employee's leave from StartDate to EndDate. Hours, when set, are the hours to pay;
    ''' otherwise the whole span is paid (BaseLabourAnalyser.PrepareLeave).
    ''' </summary>
    Public Class EmployeeAbsence
        Inherits LabourTimeSpan

        ''' <summary>
        ''' These are plain auto-properties. PayRange and AbsenceRange read StartDate and EndDate
        ''' afresh on each access, so a change to either date shows at once.
        ''' </summary>
        Public Property EmployeeAbsenceID As Integer
        Public Property EmployeeID As Long
        Public Property EntityID As Long
        Public Property AbsenceReasonID As Integer
        Public Property EmployeeName As String
        Public Property StartDate As Date
        Public Property EndDate As Date
        Public Property Hours As Double
        Public Property PayRate As Decimal
        Public Property Cost As Decimal
        Public Property DateAdded As Date
        Public Property DateModified As Date

        Public Sub New()
        End Sub

        Public Sub New(ByVal employeeAbsenceID As Integer, ByVal employeeID As Long, ByVal entityID As Long, ByVal absenceReasonID As Integer, ByVal employeeName As String,
                       ByVal startDate As Date, ByVal endDate As Date, ByVal hours As Double, ByVal payRate As Decimal, ByVal cost As Decimal, ByVal dateAdded As Date, ByVal dateModified As Date)
            ' Me. is needed because VB names are case-insensitive. Without it, each parameter
            ' would be assigned to itself and the property would be left unset.
            Me.EmployeeAbsenceID = employeeAbsenceID
            Me.EmployeeID = employeeID
            Me.EntityID = entityID
            Me.AbsenceReasonID = absenceReasonID
            Me.EmployeeName = employeeName
            Me.StartDate = startDate
            Me.EndDate = endDate
            Me.Hours = hours
            Me.PayRate = payRate
            Me.Cost = cost
            Me.DateAdded = dateAdded
            Me.DateModified = dateModified
        End Sub

        ''' <summary>
        ''' Reads the current row only; pass closeAfterRead False while more rows follow.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Each column falls back to a sentinel: Integer.MinValue or Long.MinValue for IDs,
            ' Nothing for the name, MxConstants.DATETIME_NULL for dates, and zero for Hours,
            ' PayRate and Cost. A row without an Hours value therefore reads as Hours 0, which
            ' makes UseHours False, so the whole span is paid.
            Me.New(DataHelper.TryGetValueFromReader(Of Integer)(reader, "EmployeeAbsenceID", Integer.MinValue),
                   DataHelper.TryGetValueFromReader(Of Long)(reader, "EmployeeID", Long.MinValue),
                   DataHelper.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue),
                   DataHelper.TryGetValueFromReader(Of Integer)(reader, "AbsenceReasonID", Integer.MinValue),
                   DataHelper.TryGetValueFromReader(Of String)(reader, "EmployeeName", Nothing),
                   DataHelper.TryGetValueFromReader(Of Date)(reader, "StartDate", MxConstants.DATETIME_NULL),
                   DataHelper.TryGetValueFromReader(Of Date)(reader, "EndDate", MxConstants.DATETIME_NULL),
                   DataHelper.TryGetValueFromReader(Of Double)(reader, "Hours", 0.0),
                   DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PayRate", 0D),
                   DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Cost", 0D),
                   DataHelper.TryGetValueFromReader(Of Date)(reader, "DateAdded", MxConstants.DATETIME_NULL),
                   DataHelper.TryGetValueFromReader(Of Date)(reader, "DateModified", MxConstants.DATETIME_NULL))
            ' The reader is closed only after every column has been read. Unlike ItemGroup, this
            ' constructor gives closeAfterRead no default, so each caller must choose.
            If closeAfterRead Then reader.Close()
        End Sub

        Public Sub New(ByVal source As EmployeeAbsence)
            Me.New(source.EmployeeAbsenceID, source.EmployeeID, source.EntityID, source.AbsenceReasonID, source.EmployeeName, source.StartDate, source.EndDate,
                   source.Hours, source.PayRate, source.Cost, source.DateAdded, source.DateModified)
            ' NetPayHours and HoursAllocated are not set by the twelve-argument constructor, so
            ' the copy sets them here. Without these two lines a copied absence would lose both
            ' values.
            NetPayHours = source.NetPayHours
            HoursAllocated = source.HoursAllocated
        End Sub

        ''' <summary>
        ''' True when the absence is paid by its Hours rather than by its span.
        ''' </summary>
        Public ReadOnly Property UseHours As Boolean
            Get
                ' Only a strictly positive Hours counts. For example, Hours 7.5 gives True, while
                ' 0 or a negative value gives False, and the absence is then paid over its full
                ' span.
                Return Hours > 0
            End Get
        End Property

        Public ReadOnly Property AbsenceRange As DateRange
            Get
                ' A new DateRange is built on each read from the current StartDate and EndDate.
                Return New DateRange(StartDate, EndDate)
            End Get
        End Property

        ''' <summary>
        ''' The absence is paid over its own span. Setting it moves StartDate and EndDate.
        ''' </summary>
        Public Overrides Property PayRange As DateRange
            Get
                ' PayRange and AbsenceRange always describe the same span, since the getter
                ' delegates to AbsenceRange.
                Return AbsenceRange
            End Get
            Set(ByVal value As DateRange)
                ' The setter writes only Start and End back into the two date properties. Later
                ' reads of PayRange or AbsenceRange rebuild the range from those new dates.
                StartDate = value.Start
                EndDate = value.End
            End Set
        End Property

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Dim info As New PropertyInfoCollection()
            ' The twelve names follow the constructor's argument order and must match the property
            ' names exactly. A name with no matching property makes GetProperty return Nothing,
            ' and that Nothing is added to the collection as it is.
            For Each name As String In New String() {"EmployeeAbsenceID", "EmployeeID", "EntityID", "AbsenceReasonID", "EmployeeName", "StartDate", "EndDate",
                                                     "Hours", "PayRate", "Cost", "DateAdded", "DateModified"}
                info.Add(GetType(EmployeeAbsence).GetProperty(name))
            Next
            Return info
        End Function

    End Class
End Namespace

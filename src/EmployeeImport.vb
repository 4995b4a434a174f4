' Holds one employee row from an import and decides whether it may be imported. A record is built
' from a data reader, a dictionary, the XML serializer's full-argument constructor, or as a copy
' of another record. When the source lacks a value, Long.MinValue, Decimal.MinValue,
' Double.MinValue and DATE_NULL mark the gap, and Validate reads Long.MinValue as an unresolved
' id. The first read of IsValid runs the private Validate once. It checks required and resolved
' fields, removes repeats from the security group lists in place, checks the Ipos security string,
' and then passes a still-valid record to the optional external validator. Errors and warnings
' both collect in ValidationErrors, but only errors clear the valid flag.
#Region " Imports "

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data.DataHelper
Imports System.Text
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Brinofen.XsltExports.BusinessObjects
Imports RENVATEC.Utilities

#End Region

<Serializable()>
Partial Public Class EmployeeImport
    Inherits EntityBase
    Implements IImportable

#Region " Fields "
    ''' <summary>
    ''' Result of the Validate run; it means nothing until _hasBeenValidated is True, because it
    ''' defaults to False before that.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Validate only appends to this list, so all messages from the single validation run stay here
    ''' together.
    ''' </summary>
    Private _validationErrors As New MxEventList
    ''' <summary>
    ''' Optional extra validator. When it is set, the built-in missing employee number check is
    ''' skipped. It is called only after every built-in check has passed.
    ''' </summary>
    Private _validator As IValidator
    ''' <summary>
    ''' Makes IsValid run Validate at most once per record. It is set at the very end of Validate,
    ''' so a run that throws part way leaves it False.
    ''' </summary>
    Private _hasBeenValidated As Boolean = False
    ''' <summary>
    ''' Position of the row in the import; every validation message quotes it as "Import Record #n".
    ''' </summary>
    Private _recordNumber As Integer
    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Starts True and only the setter can change it; Validate does not consult it.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    ''' <summary>
    ''' Parallel to _multiEntityIDList: the store number at index i is the text whose resolved
    ''' entity id sits at index i of the id list, and Long.MinValue there marks an unknown store.
    ''' Validate loops over the id list's count, so both lists must stay the same length.
    ''' </summary>
    Private _multiStoreNumberList As New List(Of String)
    Private _multiEntityIDList As New List(Of Long)
    ''' <summary>
    ''' Additional jobs for the employee. Validate compares each one against the primary job and
    ''' against earlier entries with the same JobID.
    ''' </summary>
    Private _multiJobList As New EmployeeJobList
    ''' <summary>
    ''' Unlike the other list fields, this one is not created here and stays Nothing until it is
    ''' assigned.
    ''' </summary>
    Private _userEntityList As EntityUserList
    ''' <summary>
    ''' Security groups to add. Validate sorts this list in place and drops repeated names, so
    ''' anyone holding the same list reference sees the new order.
    ''' </summary>
    Private _securityGroupList As New List(Of String)
    ''' <summary>
    ''' Gets the same sort and de-duplication as the add list, applied on its own; a name may still
    ''' appear in both lists.
    ''' </summary>
    Private _securityGroupToRemoveList As New List(Of String)

#Region " IImportExtensions "
    ''' <summary>
    ''' Each read returns a new empty dictionary and the setter keeps nothing, so this record never
    ''' supplies any translations.
    ''' </summary>
    <XmlIgnore()> _
    Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            Return New Dictionary(Of String, String)
        End Get
        Set(ByVal value As Dictionary(Of String, String))
        End Set
    End Property
#End Region

#End Region

#Region " Properties "

    ''' <summary>
    ''' Hands out the live list, not a copy. Entries the caller adds are what Validate later pairs,
    ''' by index, with MultiEntityIDList.
    ''' </summary>
    Public Property MultiStoreNumberList() As List(Of String)
        Get
            Return Me._multiStoreNumberList
        End Get
        Set(ByVal value As List(Of String))
            Me._multiStoreNumberList = value
        End Set
    End Property
    ''' <summary>
    ''' Validate's multi-store loop reads this list's Count, so it must not be Nothing when a record
    ''' with an operation other than D is validated.
    ''' </summary>
    Public Property MultiEntityIDList() As List(Of Long)
        Get
            Return Me._multiEntityIDList
        End Get
        Set(ByVal value As List(Of Long))
            Me._multiEntityIDList = value
        End Set
    End Property
    ''' <summary>
    ''' Validate iterates this list for any operation other than D, so it must not be Nothing then.
    ''' </summary>
    Public Property MultiJobList() As EmployeeJobList
        Get
            Return Me._multiJobList
        End Get
        Set(ByVal value As EmployeeJobList)
            Me._multiJobList = value
        End Set
    End Property
    ''' <summary>
    ''' Validate does not read this list; it only carries the values for whoever uses the record.
    ''' </summary>
    Public Property UserEntityList() As EntityUserList
        Get
            Return Me._userEntityList
        End Get
        Set(ByVal value As EntityUserList)
            Me._userEntityList = value
        End Set
    End Property

    ''' <summary>
    ''' Validate checks for Nothing before removing repeats, so assigning Nothing is tolerated here,
    ''' unlike the multi-store and multi-job lists.
    ''' </summary>
    Public Property SecurityGroupList As List(Of String)
        Get
            Return _securityGroupList
        End Get
        Set(value As List(Of String))
            _securityGroupList = value
        End Set
    End Property

    ''' <summary>
    ''' Also checked for Nothing before Validate sorts it.
    ''' </summary>
    Public Property SecurityGroupToRemoveList As List(Of String)
        Get
            Return _securityGroupToRemoveList
        End Get
        Set(value As List(Of String))
            _securityGroupToRemoveList = value
        End Set
    End Property

#End Region

#Region " Methods "

#Region " IImportable "

    ''' <summary>
    ''' Set this before IsValid is first read. The messages built in Validate and ValidateIposFields
    ''' copy the number when they are created, so changing it later does not update them.
    ''' </summary>
    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
        Get
            Return _recordNumber
        End Get
        Set(ByVal value As Integer)
            _recordNumber = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the store's resolved entity id, which Validate treats as unknown when it equals
    ''' Long.MinValue.
    ''' </summary>
    Public Function GetEntityID() As Long? Implements IImportable.GetEntityID
        Return Me.EntityID
    End Function

    ''' <summary>
    ''' Builds a one-line label, for example "Employee No: 1001 | Store No: 12 | First Name: A |
    ''' Last Name: B". A Nothing field shows as empty text, because String.Format renders null
    ''' arguments as empty strings.
    ''' </summary>
    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            Dim record As New StringBuilder

            record.Append(String.Format("Employee No: {0} | ", EmployeeNumber))
            record.Append(String.Format("Store No: {0} | ", StoreNumber))
            record.Append(String.Format("First Name: {0} | ", FirstName))
            record.Append(String.Format("Last Name: {0}", LastName))
            Return record.ToString
        End Get
    End Property
    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property
    ''' <summary>
    ''' Assign this before the first read of IsValid. The result is cached, so a validator set
    ''' afterwards is not called for this record.
    ''' </summary>
    Public Property ExternalValidator() As IValidator Implements IImportable.ExternalValidator
        Get
            Return _validator
        End Get
        Set(ByVal value As IValidator)
            _validator = value
        End Set
    End Property
    ''' <summary>
    ''' The first read runs Validate, and later reads return the cached flag. Edits made to the
    ''' record after that first read are not checked again.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
        Get
            'validate on demand so the caller does not need to worry about calling it explicitly
            If Not _hasBeenValidated Then
                Validate()
            End If

            Return Me._isValid
        End Get
    End Property
    ''' <summary>
    ''' Holds Add events for failures and Warning events for advisory notes. Only Validate fills it,
    ''' so it stays empty until IsValid has been read.
    ''' </summary>
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
        Get
            Return Me._validationErrors
        End Get
    End Property
    ''' <summary>
    ''' Starts True; Validate does not look at it, so a False value matters only to callers that
    ''' read it.
    ''' </summary>
    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return Me._fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            Me._fieldCountCorrect = value
        End Set
    End Property
    ''' <summary>
    ''' Runs every check and records each failure instead of stopping at the first, so one pass
    ''' reports all of the row's problems. An error sets _isValid to False and adds an Add event,
    ''' while a warning adds a Warning event and leaves the flag alone. Delete records (Operation D)
    ''' get only the employee number, status and store checks. The external validator runs last,
    ''' only if nothing failed, and its result replaces the flag.
    ''' </summary>
    Private Sub Validate()
        '- Assume everything is okay 
        Me._isValid = True

        '- 1.) First Check that the passed in object contains valid values for EmployeeNumber, PrimaryJob, 
        '     Employee Type, Multi-Store and Multi-Job fields.
        If String.IsNullOrEmpty(EmployeeNumber) AndAlso Not UseSystemEmployeeIdAsEmployeeNumber AndAlso Me._validator Is Nothing Then
            ' Reached only when the number is empty, the record is not set to use the system
            ' employee id, and no external validator is attached. With a validator attached, a
            ' missing number is left to that validator.
            Me._isValid = False
            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                    String.Format("Import Record #{0}: Missing Employee Number", Me.RecordNumber)))
        End If
        ' Status must be present and must equal the description of an EmployeeStatus member; the
        ' loop compares the text with each description and stops at the first match.
        If String.IsNullOrEmpty(Status) Then
            Me._isValid = False
            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                    String.Format("Import Record #{0}: Missing Employee Status", Me.RecordNumber)))
        Else
            Dim _foundStatus As Boolean = False
            For Each val As Employee.EmployeeStatus In [Enum].GetValues(GetType(Employee.EmployeeStatus))
                If Me.Status = EnumUtils(Of Employee.EmployeeStatus).GetDescription(val) Then
                    _foundStatus = True : Exit For
                End If
            Next
            If Not _foundStatus Then
                Me._isValid = False
                Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                    String.Format("Import Record #{0}: Unrecognised Employee Status", Me.RecordNumber)))
            End If
        End If
        ' An empty store number gets only this message, because the next check needs a non-empty
        ' number; the two messages never fire together.
        If String.IsNullOrEmpty(StoreNumber) Then
            Me._isValid = False
            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                    String.Format("Import Record #{0}: Missing Store Number", Me.RecordNumber)))
        End If
        ' A store number that was given but not resolved leaves EntityID at Long.MinValue. That is
        ' also the fallback the reader and dictionary constructors use when EntityID is absent.
        If Not String.IsNullOrEmpty(StoreNumber) AndAlso Me.EntityID = Long.MinValue Then
            Me._isValid = False
            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                String.Format("Import Record #{0}: Unrecognised Store Number {1}", Me.RecordNumber, Me.StoreNumber)))
        End If

        '-
        '-  this could operate on just the primaryJob and the Employee Type fields
        '-  but checking everything here makes this method a bit more user friendly.
        '-
        Select Case Me.Operation
            ' Delete records skip the remaining field checks, the security group clean-up and the
            ' Ipos check, and go straight to the external validator.
            Case "D" 'nothing more to check
            ' Any other operation, including an empty or Nothing one, gets the full set of checks.
            Case Else
                ' Title is matched against the EmployeeTitle descriptions in the same way that
                ' status is matched above.
                If String.IsNullOrEmpty(Title) Then
                    Me._isValid = False
                    Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                        String.Format("Import Record #{0}: Missing Title", Me.RecordNumber)))
                Else
                    Dim _foundTitle As Boolean = False
                    For Each val As Employee.EmployeeTitle In [Enum].GetValues(GetType(Employee.EmployeeTitle))
                        If Me.Title = EnumUtils(Of Employee.EmployeeTitle).GetDescription(val) Then
                            _foundTitle = True : Exit For
                        End If
                    Next
                    If Not _foundTitle Then
                        Me._isValid = False
                        Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                            String.Format("Import Record #{0}: Unrecognised Employee Title", Me.RecordNumber)))
                    End If
                End If
                If String.IsNullOrEmpty(FirstName) Then
                    Me._isValid = False
                    Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                            String.Format("Import Record #{0}: Missing First Name", Me.RecordNumber)))
                End If
                If String.IsNullOrEmpty(LastName) Then
                    Me._isValid = False
                    Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                        String.Format("Import Record #{0}: Missing Last Name", Me.RecordNumber)))
                End If

                ' Only the id is checked here: PersonID left at Long.MinValue means the person was
                ' not resolved.
                If Me.PersonID = Long.MinValue Then
                    Me._isValid = False
                    Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                        String.Format("Import Record #{0}: The Employee record is missing PersonId", Me.RecordNumber)))
                End If

                ' EmployeeType must be present and must equal the description of an EmploymentType
                ' member.
                If String.IsNullOrEmpty(EmployeeType) Then
                    Me._isValid = False
                    Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                        String.Format("Import Record #{0}: Missing Employee Type", Me.RecordNumber)))
                Else
                    Dim _foundType As Boolean = False
                    For Each val As Employee.EmploymentType In [Enum].GetValues(GetType(Employee.EmploymentType))
                        If Me.EmployeeType = EnumUtils(Of Employee.EmploymentType).GetDescription(val) Then
                            _foundType = True : Exit For
                        End If
                    Next
                    If Not _foundType Then
                        Me._isValid = False
                        Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                            String.Format("Import Record #{0}: Unrecognised Employee Type", Me.RecordNumber)))
                    End If
                End If

                ' Primary job is optional. Only a job that is named but not resolved to an id
                ' fails, so an empty PrimaryJob passes even when PrimaryJobID is Long.MinValue.
                If Not String.IsNullOrEmpty(PrimaryJob) AndAlso Me.PrimaryJobID = Long.MinValue Then
                    Me._isValid = False
                    Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                            String.Format("Import Record #{0}: Unrecognised Primary Job {1}", Me.RecordNumber, Me.PrimaryJob)))
                End If

                ' Country is optional too; only a country name whose CountryID came back empty
                ' fails.
                If Not String.IsNullOrEmpty(Country) AndAlso String.IsNullOrEmpty(CountryID) Then
                    Me._isValid = False
                    Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                            String.Format("Import Record #{0}: Unrecognised Country {1}", Me.RecordNumber, Me.Country)))
                End If

                ' Uses the id list's count to index both lists. With ids [5, 7] and store numbers
                ' ["S1", "S2"], index 1 pairs "S2" with 7. A shorter store number list makes the
                ' indexing throw.
                For i As Integer = 0 To Me.MultiEntityIDList.Count - 1
                    Dim multiStoreNumber As String = Me.MultiStoreNumberList(i)
                    Dim entityId As Long = Me.MultiEntityIDList(i)
                    If String.IsNullOrEmpty(multiStoreNumber) Then
                        Me._isValid = False
                        Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                                String.Format("Import Record #{0}: Multi-Store: Missing Store Number", Me.RecordNumber)))
                    Else
                        ' Warns at every occurrence except the last. For ids [5, 7, 5],
                        ' LastIndexOf(5) is 2, so index 0 warns and index 2 does not, giving one
                        ' warning per extra copy. Duplicates do not clear the valid flag.
                        If Me.MultiEntityIDList.LastIndexOf(entityId) <> i Then
                            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, _
                                String.Format("Import Record #{0}: Multi-Store: Duplicate Store Number {1}", Me.RecordNumber, multiStoreNumber)))
                        End If
                    End If
                    ' Unresolved stores all hold Long.MinValue, so two of them also trigger the
                    ' duplicate warning above as well as this error.
                    If Not String.IsNullOrEmpty(multiStoreNumber) AndAlso entityId = Long.MinValue Then
                        Me._isValid = False
                        Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                            String.Format("Import Record #{0}: Multi-Store: Unrecognised Store Number {1}", Me.RecordNumber, multiStoreNumber)))
                    End If
                Next

                ' Parallel lists: jobIdsChecked(k) is the JobID of jobsChecked(k), which is the
                ' first non-primary occurrence of that job. Later repeats of the job are compared
                ' against it.
                Dim jobIdsChecked As New List(Of Long)
                Dim jobsChecked As New List(Of EmployeeJob)

                ' Trace for jobs [A at 10, B at 12, A at 10, A at 11] with no primary job. A and B
                ' are recorded, and the second A warns as a same-rate duplicate. The third A fails
                ' with "10 <> 11", because it is compared with the first A, not the second.
                For Each ej As EmployeeJob In Me.MultiJobList
                    If Not String.IsNullOrEmpty(ej.Job) Then
                        ' A named job that did not resolve keeps JobID at Long.MinValue. It is
                        ' reported here and is not added to the checked lists.
                        If ej.JobID = Long.MinValue Then
                            Me._isValid = False
                            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                                String.Format("Import Record #{0}: Multi-Job: Unrecognised Job {1}", Me.RecordNumber, ej.Job)))
                        Else
                            ' A repeat of the primary job is compared with PrimaryPayRate, not
                            ' with the checked lists. The primary job is never added to those
                            ' lists, so each of its repeats is compared with the primary rate.
                            If Me.PrimaryJobID <> Long.MinValue AndAlso ej.JobID = Me.PrimaryJobID Then
                                'check pay rate
                                If Not ej.PayRate = Me.PrimaryPayRate Then
                                    ' When the source had no PrimaryPayRate, the reader and
                                    ' dictionary constructors leave Decimal.MinValue there, so any
                                    ' job rate that was stated differs from it and fails.
                                    Me._isValid = False
                                    Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                                        String.Format("Import Record #{0}: Multi-Job: Primary Job ({1}) with different Pay Rate: Primary -> {2}, Subsequent -> {3}", _
                                            Me.RecordNumber, Me.PrimaryJob, Me.PrimaryPayRate, ej.PayRate)))
                                Else
                                    Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, _
                                        String.Format("Import Record #{0}: Multi-Job: Duplicate Primary Job ({1}) with same Pay Rate", _
                                            Me.RecordNumber, Me.PrimaryJob)))
                                End If
                            ElseIf jobIdsChecked.Contains(ej.JobID) Then
                                'this jobId has already been checked (and was present in the jobIdsChecked list)
                                Dim checkedJob As EmployeeJob = jobsChecked(jobIdsChecked.IndexOf(ej.JobID))

                                'check the pay rate
                                If Not checkedJob.PayRate = ej.PayRate Then
                                    Me._isValid = False
                                    Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                                        String.Format("Import Record #{0}: Multi-Job: Duplicate Job ({1}) with different Pay Rate: {2} <> {3}", _
                                            Me.RecordNumber, ej.Job, checkedJob.PayRate, ej.PayRate)))
                                Else
                                    Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, _
                                        String.Format("Import Record #{0}: Multi-Job: Duplicate Job {1} with same Pay Rate", Me.RecordNumber, ej.Job)))
                                End If
                            Else

                                'store the jobId of this job so that we can check against it later
                                jobIdsChecked.Add(ej.JobID)

                                'keep an actual reference to the job so we can check all properties
                                jobsChecked.Add(ej)
                            End If
                        End If
                    Else
                        ' The message's {1} is the empty job name itself, so nothing follows
                        ' "Missing Job".
                        Me._isValid = False
                        Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                            String.Format("Import Record #{0}: Multi-Job: Missing Job {1}", Me.RecordNumber, ej.Job)))
                    End If
                Next

                'Remove duplicate security groups from list
                If Me.SecurityGroupList IsNot Nothing Then
                    ' Sorting puts equal names next to each other, so one pass that compares
                    ' neighbours finds every repeat.
                    Me.SecurityGroupList.Sort()
                    ' Runs backwards so that RemoveAt does not shift entries still to be visited.
                    ' Example: ["B", "A", "B"] sorts to ["A", "B", "B"]; index 2 equals index 1
                    ' and is removed, index 1 differs from index 0, leaving ["A", "B"]. A list of
                    ' 0 or 1 items skips the loop.
                    For idx = Me.SecurityGroupList.Count - 1 To 1 Step -1
                        If Me.SecurityGroupList(idx) = Me.SecurityGroupList(idx - 1) Then
                            Me.SecurityGroupList.RemoveAt(idx)
                            ' After the removal, idx - 1 still holds the copy that was kept, so
                            ' the warning names the group that remains.
                            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, _
                                String.Format("Import Record #{0}: Removed the duplicate Security Groups: {1}", Me.RecordNumber, SecurityGroupList(idx - 1))))
                        End If
                    Next
                End If


                'Remove duplicate security groups from the remove list
                If Me.SecurityGroupToRemoveList IsNot Nothing Then
                    ' Same backward neighbour pass on the remove list. Its warnings use the same
                    ' wording as the add list's, so the message does not say which list it came
                    ' from.
                    Me.SecurityGroupToRemoveList.Sort()
                    For idx = Me.SecurityGroupToRemoveList.Count - 1 To 1 Step -1
                        If Me.SecurityGroupToRemoveList(idx) = Me.SecurityGroupToRemoveList(idx - 1) Then
                            Me.SecurityGroupToRemoveList.RemoveAt(idx)
                            Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Warning, _
                                String.Format("Import Record #{0}: Removed the duplicate Security Groups: {1}", Me.RecordNumber, SecurityGroupToRemoveList(idx - 1))))
                        End If
                    Next
                End If

                ' Runs last among the built-in checks, so its failures also prevent the external
                ' validator from being called.
                Me.ValidateIposFields()
        End Select

        '- then call the external validator
        If Me._isValid AndAlso Not Me._validator Is Nothing Then

            ' The validator's return value overwrites the flag. This class adds no message on its
            ' behalf, so any explanation must come from the validator.
            Me._isValid = Me._validator.Validate(Me)

        End If

        ' Set only after all checks, so IsValid caches the final result, including the external
        ' validator's.
        Me._hasBeenValidated = True

    End Sub

    ''' <summary>
    ''' Checks the optional Ipos security string. Empty or Nothing passes; otherwise it must be
    ''' exactly 8 characters, each "Y" or "N". It adds at most one message. Example: "YYNNYYNN"
    ''' passes, "YYNNYYN" fails on length, and "YYNNYYNX" fails on the X.
    ''' </summary>
    Private Sub ValidateIposFields()
        If Not String.IsNullOrEmpty(IposPosSecurity) Then

            If IposPosSecurity.Length <> 8 Then
                Me._isValid = False
                Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                        String.Format("Import Record #{0}: Invalid Security Setting {1}. Must have 8 characters.", Me.RecordNumber, Me.IposPosSecurity)))
                ' Returning here stops the character loop from adding a second message for the
                ' same value.
                Return
            End If

            ' Each character is compared with the two Char literals; the first character that is
            ' neither one fails the string.
            For Each ch In IposPosSecurity
                If ch <> "Y"c AndAlso ch <> "N"c Then
                    Me._isValid = False
                    Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Add, _
                            String.Format("Import Record #{0}: Invalid Security Setting {1}. Must only contain Y or N.", Me.RecordNumber, Me.IposPosSecurity)))
                    ' Ends after the first bad character, so the value is reported once.
                    Return
                End If
            Next
        End If
    End Sub

#End Region

#End Region

#Region " Constructors "
    ''' <summary>
    ''' The list fields declared in this class start empty, and UserEntityList is Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Used by the XMl Serializer only.
    ''' Do not call this constructor unless you intend to assign EVERY propery value or you know exactly what you are doing.
    ''' </summary>
    ''' <remarks> Used by the XMl Serializer</remarks>
    Public Sub New(ByVal employeeNumber As String, _
        ByVal storeNumber As String, _
        ByVal title As String, _
        ByVal firstName As String, _
        ByVal middleName As String, _
        ByVal lastName As String, _
        ByVal dateOfBirth As Date, _
        ByVal dateHired As Date, _
        ByVal address1 As String, _
        ByVal address2 As String, _
        ByVal city As String, _
        ByVal state As String, _
        ByVal postcode As String, _
        ByVal country As String, _
        ByVal primaryJob As String, _
        ByVal primaryPayRate As Decimal, _
        ByVal employeeType As String, _
        ByVal status As String, _
        ByVal posID As String, _
        ByVal entityID As Long, _
        ByVal entityTypeID As Long, _
        ByVal employeeID As Long, _
        ByVal userID As Long, _
        ByVal userEntityID As Long, _
        ByVal userName As String, _
        ByVal primaryJobID As Long, _
        ByVal countryID As String, _
        ByVal telephone As String, _
        ByVal mobile As String, _
        ByVal userEmail As String, _
        ByVal posPswd As String, _
        ByVal iposPosSecurity As String, _
        ByVal iposAdministrator As Boolean, _
        ByVal iposEagleDriver As Boolean, _
        ByVal operation As String, _
        ByVal isSalaried As Boolean, _
        ByVal baseHours As Double, _
        ByVal socialSecurityNumber As String, _
        ByVal pOSClockId As String, _
        ByVal useSystemEmployeeIdAsEmployeeNumber As Boolean, _
        ByVal gender As String, _
        ByVal emergencyContact As String, _
        ByVal emergencyRelationship As String, _
        ByVal emergencyPhone As String, _
        ByVal emergencyMobile As String, _
        ByVal primarySchedulePayScaleType As String, _
        ByVal primarySchedulePayScaleTypeID As Long, _
        ByVal password As String, _
        ByVal globalPayRate As Nullable(Of Decimal), _
        ByVal annualSalary As Nullable(Of Decimal), _
        ByVal allowBlankPassword As Boolean, _
        ByVal removeUnassignedEntities As Boolean, _
        ByVal employeeIsOperator As Boolean, _
        ByVal isDFLStoreEmployee As Boolean, _
        ByVal personID As Long, _
        ByVal operatorId As Long)
        ' Assigns the backing fields directly, so the property setters are bypassed; the list
        ' fields keep their declared defaults.
        MyBase.New()
        Me._employeeNumber = employeeNumber
        Me._storeNumber = storeNumber
        Me._title = title
        Me._firstName = firstName
        Me._middleName = middleName
        Me._lastName = lastName
        Me._dateOfBirth = dateOfBirth
        Me._dateHired = dateHired
        Me._address1 = address1
        Me._address2 = address2
        Me._city = city
        Me._state = state
        Me._postcode = postcode
        Me._country = country
        Me._primaryJob = primaryJob
        Me._primaryPayRate = primaryPayRate
        Me._employeeType = employeeType
        Me._status = status
        Me._posID = posID
        Me._entityID = entityID
        Me._entityTypeID = entityTypeID
        Me._employeeID = employeeID
        Me._userID = userID
        Me._userEntityID = userEntityID
        Me._userName = userName
        Me._primaryJobID = primaryJobID
        Me._countryID = countryID
        Me._telephone = telephone
        Me._mobile = mobile
        Me._userEmail = userEmail
        Me._posPswd = posPswd
        Me._iposPosSecurity = iposPosSecurity
        Me._iposAdministrator = iposAdministrator
        Me._iposEagleDriver = iposEagleDriver
        Me._operation = operation
        Me._isSalaried = isSalaried
        Me._baseHours = baseHours
        Me._socialSecurityNumber = socialSecurityNumber
        Me._pOSClockId = pOSClockId
        Me._useSystemEmployeeIdAsEmployeeNumber = useSystemEmployeeIdAsEmployeeNumber
        Me._gender = gender
        Me._emergencyContact = emergencyContact
        Me._emergencyRelationship = emergencyRelationship
        Me._emergencyPhone = emergencyPhone
        Me._emergencyMobile = emergencyMobile
        Me._primarySchedulePayScaleType = primarySchedulePayScaleType
        Me._primarySchedulePayScaleTypeID = primarySchedulePayScaleTypeID
        Me._password = password
        Me._globalPayRate = globalPayRate
        Me._annualSalary = annualSalary
        Me._allowBlankPassword = allowBlankPassword
        Me._removeUnassignedEntities = removeUnassignedEntities
        Me._employeeIsOperator = employeeIsOperator
        Me._isDFLStoreEmployee = isDFLStoreEmployee
        Me._personID = personID
        Me._operatorId = operatorId
    End Sub
    ''' <summary>
    ''' Closes the reader once the fields have been read.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Each read passes a fallback value: Nothing for text, False for flags, Long.MinValue for ids,
    ''' Decimal.MinValue and Double.MinValue for amounts, DATE_NULL for dates, and Nothing for the
    ''' nullable pay rate and salary. Validate relies on the Long.MinValue fallback to spot
    ''' unresolved store, person and job ids.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Me._employeeNumber = TryGetValueFromReader(Of String)(reader, "EmployeeNumber", Nothing)
        Me._storeNumber = TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        Me._title = TryGetValueFromReader(Of String)(reader, "Title", Nothing)
        Me._firstName = TryGetValueFromReader(Of String)(reader, "FirstName", Nothing)
        Me._middleName = TryGetValueFromReader(Of String)(reader, "MiddleName", Nothing)
        Me._lastName = TryGetValueFromReader(Of String)(reader, "LastName", Nothing)
        Me._dateOfBirth = TryGetValueFromReader(Of Date)(reader, "DateOfBirth", MxConstants.DATE_NULL)
        Me._dateHired = TryGetValueFromReader(Of Date)(reader, "DateHired", MxConstants.DATE_NULL)
        Me._address1 = TryGetValueFromReader(Of String)(reader, "Address1", Nothing)
        Me._address2 = TryGetValueFromReader(Of String)(reader, "Address2", Nothing)
        Me._city = TryGetValueFromReader(Of String)(reader, "City", Nothing)
        Me._state = TryGetValueFromReader(Of String)(reader, "State", Nothing)
        Me._postcode = TryGetValueFromReader(Of String)(reader, "Postcode", Nothing)
        Me._country = TryGetValueFromReader(Of String)(reader, "Country", Nothing)
        Me._primaryJob = TryGetValueFromReader(Of String)(reader, "PrimaryJob", Nothing)
        Me._primaryPayRate = TryGetValueFromReader(Of Decimal)(reader, "PrimaryPayRate", Decimal.MinValue)
        Me._employeeType = TryGetValueFromReader(Of String)(reader, "EmployeeType", Nothing)
        Me._status = TryGetValueFromReader(Of String)(reader, "Status", Nothing)
        Me._posID = TryGetValueFromReader(Of String)(reader, "PosID", Nothing)
        Me._entityID = TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        Me._entityTypeID = TryGetValueFromReader(Of Long)(reader, "EntityTypeID", Long.MinValue)
        Me._employeeID = TryGetValueFromReader(Of Long)(reader, "EmployeeID", Long.MinValue)
        Me._userID = TryGetValueFromReader(Of Long)(reader, "UserID", Long.MinValue)
        Me._userEntityID = TryGetValueFromReader(Of Long)(reader, "UserEntityID", Long.MinValue)
        Me._userName = TryGetValueFromReader(Of String)(reader, "UserName", Nothing)
        Me._primaryJobID = TryGetValueFromReader(Of Long)(reader, "PrimaryJobID", Long.MinValue)
        Me._countryID = TryGetValueFromReader(Of String)(reader, "CountryID", Nothing)
        Me._telephone = TryGetValueFromReader(Of String)(reader, "Telephone", Nothing)
        Me._mobile = TryGetValueFromReader(Of String)(reader, "Mobile", Nothing)
        Me._userEmail = TryGetValueFromReader(Of String)(reader, "UserEmail", Nothing)
        Me._posPswd = TryGetValueFromReader(Of String)(reader, "PosPswd", Nothing)
        Me._iposPosSecurity = TryGetValueFromReader(Of String)(reader, "IposPosSecurity", Nothing)
        Me._iposAdministrator = TryGetValueFromReader(Of Boolean)(reader, "IposAdministrator", False)
        Me._iposEagleDriver = TryGetValueFromReader(Of Boolean)(reader, "IposEagleDriver", False)
        Me._operation = TryGetValueFromReader(Of String)(reader, "Operation", Nothing)
        Me._isSalaried = TryGetValueFromReader(Of Boolean)(reader, "IsSalaried", False)
        Me._baseHours = TryGetValueFromReader(Of Double)(reader, "BaseHours", Double.MinValue)
        Me._socialSecurityNumber = TryGetValueFromReader(Of String)(reader, "SocialSecurityNumber", Nothing)
        Me._pOSClockId = TryGetValueFromReader(Of String)(reader, "POSClockId", Nothing)
        Me._useSystemEmployeeIdAsEmployeeNumber = TryGetValueFromReader(Of Boolean)(reader, "UseSystemEmployeeIdAsEmployeeNumber", False)
        Me._gender = TryGetValueFromReader(Of String)(reader, "Gender", Nothing)
        Me._emergencyContact = TryGetValueFromReader(Of String)(reader, "EmergencyContact", Nothing)
        Me._emergencyRelationship = TryGetValueFromReader(Of String)(reader, "EmergencyRelationship", Nothing)
        Me._emergencyPhone = TryGetValueFromReader(Of String)(reader, "EmergencyPhone", Nothing)
        Me._emergencyMobile = TryGetValueFromReader(Of String)(reader, "EmergencyMobile", Nothing)
        Me._primarySchedulePayScaleType = TryGetValueFromReader(Of String)(reader, "PrimarySchedulePayScaleType", Nothing)
        Me._primarySchedulePayScaleTypeID = TryGetValueFromReader(Of Long)(reader, "PrimarySchedulePayScaleTypeID", Long.MinValue)
        Me._password = TryGetValueFromReader(Of String)(reader, "Password", Nothing)
        Me._globalPayRate = TryGetValueFromReader(Of Nullable(Of Decimal))(reader, "GlobalPayRate", Nothing)
        Me._annualSalary = TryGetValueFromReader(Of Nullable(Of Decimal))(reader, "AnnualSalary", Nothing)
        Me._allowBlankPassword = TryGetValueFromReader(Of Boolean)(reader, "AllowBlankPassword", False)
        Me._removeUnassignedEntities = TryGetValueFromReader(Of Boolean)(reader, "RemoveUnassignedEntities", False)
        Me._employeeIsOperator = TryGetValueFromReader(Of Boolean)(reader, "EmployeeIsOperator", False)
        Me._isDFLStoreEmployee = TryGetValueFromReader(Of Boolean)(reader, "IsDFLStoreEmployee", False)
        Me._personID = TryGetValueFromReader(Of Long)(reader, "PersonID", Long.MinValue)
        Me._operatorId = TryGetValueFromReader(Of Long)(reader, "OperatorId", Long.MinValue)
        ' Passing False leaves the reader open for the caller.
        If closeAfterRead Then reader.Close()
    End Sub
    ''' <summary>
    ''' Uses the same keys and numeric fallbacks as the reader constructor, but text fields fall
    ''' back to String.Empty instead of Nothing. Validate treats both the same through
    ''' String.IsNullOrEmpty, and RecordIdentifier shows both as empty.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        Me._employeeNumber = TryGetValueFromDictionary(Of String)(dictionary, "EmployeeNumber", String.Empty)
        Me._storeNumber = TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        Me._title = TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
        Me._firstName = TryGetValueFromDictionary(Of String)(dictionary, "FirstName", String.Empty)
        Me._middleName = TryGetValueFromDictionary(Of String)(dictionary, "MiddleName", String.Empty)
        Me._lastName = TryGetValueFromDictionary(Of String)(dictionary, "LastName", String.Empty)
        Me._dateOfBirth = TryGetValueFromDictionary(Of Date)(dictionary, "DateOfBirth", MxConstants.DATE_NULL)
        Me._dateHired = TryGetValueFromDictionary(Of Date)(dictionary, "DateHired", MxConstants.DATE_NULL)
        Me._address1 = TryGetValueFromDictionary(Of String)(dictionary, "Address1", String.Empty)
        Me._address2 = TryGetValueFromDictionary(Of String)(dictionary, "Address2", String.Empty)
        Me._city = TryGetValueFromDictionary(Of String)(dictionary, "City", String.Empty)
        Me._state = TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
        Me._postcode = TryGetValueFromDictionary(Of String)(dictionary, "Postcode", String.Empty)
        Me._country = TryGetValueFromDictionary(Of String)(dictionary, "Country", String.Empty)
        Me._primaryJob = TryGetValueFromDictionary(Of String)(dictionary, "PrimaryJob", String.Empty)
        Me._primaryPayRate = TryGetValueFromDictionary(Of Decimal)(dictionary, "PrimaryPayRate", Decimal.MinValue)
        Me._employeeType = TryGetValueFromDictionary(Of String)(dictionary, "EmployeeType", String.Empty)
        Me._status = TryGetValueFromDictionary(Of String)(dictionary, "Status", String.Empty)
        Me._posID = TryGetValueFromDictionary(Of String)(dictionary, "PosID", String.Empty)
        Me._entityID = TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        Me._entityTypeID = TryGetValueFromDictionary(Of Long)(dictionary, "EntityTypeID", Long.MinValue)
        Me._employeeID = TryGetValueFromDictionary(Of Long)(dictionary, "EmployeeID", Long.MinValue)
        Me._userID = TryGetValueFromDictionary(Of Long)(dictionary, "UserID", Long.MinValue)
        Me._userEntityID = TryGetValueFromDictionary(Of Long)(dictionary, "UserEntityID", Long.MinValue)
        Me._userName = TryGetValueFromDictionary(Of String)(dictionary, "UserName", String.Empty)
        Me._primaryJobID = TryGetValueFromDictionary(Of Long)(dictionary, "PrimaryJobID", Long.MinValue)
        Me._countryID = TryGetValueFromDictionary(Of String)(dictionary, "CountryID", String.Empty)
        Me._telephone = TryGetValueFromDictionary(Of String)(dictionary, "Telephone", String.Empty)
        Me._mobile = TryGetValueFromDictionary(Of String)(dictionary, "Mobile", String.Empty)
        Me._userEmail = TryGetValueFromDictionary(Of String)(dictionary, "UserEmail", String.Empty)
        Me._posPswd = TryGetValueFromDictionary(Of String)(dictionary, "PosPswd", String.Empty)
        Me._iposPosSecurity = TryGetValueFromDictionary(Of String)(dictionary, "IposPosSecurity", String.Empty)
        Me._iposAdministrator = TryGetValueFromDictionary(Of Boolean)(dictionary, "IposAdministrator", False)
        Me._iposEagleDriver = TryGetValueFromDictionary(Of Boolean)(dictionary, "IposEagleDriver", False)
        Me._operation = TryGetValueFromDictionary(Of String)(dictionary, "Operation", String.Empty)
        Me._isSalaried = TryGetValueFromDictionary(Of Boolean)(dictionary, "IsSalaried", False)
        Me._baseHours = TryGetValueFromDictionary(Of Double)(dictionary, "BaseHours", Double.MinValue)
        Me._socialSecurityNumber = TryGetValueFromDictionary(Of String)(dictionary, "SocialSecurityNumber", String.Empty)
        Me._pOSClockId = TryGetValueFromDictionary(Of String)(dictionary, "POSClockId", String.Empty)
        Me._useSystemEmployeeIdAsEmployeeNumber = TryGetValueFromDictionary(Of Boolean)(dictionary, "UseSystemEmployeeIdAsEmployeeNumber", False)
        Me._gender = TryGetValueFromDictionary(Of String)(dictionary, "Gender", String.Empty)
        Me._emergencyContact = TryGetValueFromDictionary(Of String)(dictionary, "EmergencyContact", String.Empty)
        Me._emergencyRelationship = TryGetValueFromDictionary(Of String)(dictionary, "EmergencyRelationship", String.Empty)
        Me._emergencyPhone = TryGetValueFromDictionary(Of String)(dictionary, "EmergencyPhone", String.Empty)
        Me._emergencyMobile = TryGetValueFromDictionary(Of String)(dictionary, "EmergencyMobile", String.Empty)
        Me._primarySchedulePayScaleType = TryGetValueFromDictionary(Of String)(dictionary, "PrimarySchedulePayScaleType", String.Empty)
        Me._primarySchedulePayScaleTypeID = TryGetValueFromDictionary(Of Long)(dictionary, "PrimarySchedulePayScaleTypeID", Long.MinValue)
        Me._password = TryGetValueFromDictionary(Of String)(dictionary, "Password", String.Empty)
        Me._globalPayRate = TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "GlobalPayRate", Nothing)
        Me._annualSalary = TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "AnnualSalary", Nothing)
        Me._allowBlankPassword = TryGetValueFromDictionary(Of Boolean)(dictionary, "AllowBlankPassword", False)
        Me._removeUnassignedEntities = TryGetValueFromDictionary(Of Boolean)(dictionary, "RemoveUnassignedEntities", False)
        Me._employeeIsOperator = TryGetValueFromDictionary(Of Boolean)(dictionary, "EmployeeIsOperator", False)
        Me._isDFLStoreEmployee = TryGetValueFromDictionary(Of Boolean)(dictionary, "IsDFLStoreEmployee", False)
        Me._personID = TryGetValueFromDictionary(Of Long)(dictionary, "PersonID", Long.MinValue)
        Me._operatorId = TryGetValueFromDictionary(Of Long)(dictionary, "OperatorId", Long.MinValue)
    End Sub
    ''' <summary>
    ''' Copies the scalar values through their properties. The multi-store, multi-job and security
    ''' group lists, UserEntityList, RecordNumber, the external validator and the validation state
    ''' are not copied, so the copy starts unvalidated with its own empty lists.
    ''' </summary>
    Public Sub New(ByVal source As EmployeeImport)
        MyBase.New()
        Me.EmployeeNumber = source.EmployeeNumber
        Me.StoreNumber = source.StoreNumber
        Me.Title = source.Title
        Me.FirstName = source.FirstName
        Me.MiddleName = source.MiddleName
        Me.LastName = source.LastName
        Me.DateOfBirth = source.DateOfBirth
        Me.DateHired = source.DateHired
        Me.Address1 = source.Address1
        Me.Address2 = source.Address2
        Me.City = source.City
        Me.State = source.State
        Me.Postcode = source.Postcode
        Me.Country = source.Country
        Me.PrimaryJob = source.PrimaryJob
        Me.PrimaryPayRate = source.PrimaryPayRate
        Me.EmployeeType = source.EmployeeType
        Me.Status = source.Status
        Me.PosID = source.PosID
        Me.EntityID = source.EntityID
        Me.EntityTypeID = source.EntityTypeID
        Me.EmployeeID = source.EmployeeID
        Me.UserID = source.UserID
        Me.UserEntityID = source.UserEntityID
        Me.UserName = source.UserName
        Me.PrimaryJobID = source.PrimaryJobID
        Me.CountryID = source.CountryID
        Me.Telephone = source.Telephone
        Me.Mobile = source.Mobile
        Me.UserEmail = source.UserEmail
        Me.PosPswd = source.PosPswd
        Me.IposPosSecurity = source.IposPosSecurity
        Me.IposAdministrator = source.IposAdministrator
        Me.IposEagleDriver = source.IposEagleDriver
        Me.Operation = source.Operation
        Me.IsSalaried = source.IsSalaried
        Me.BaseHours = source.BaseHours
        Me.SocialSecurityNumber = source.SocialSecurityNumber
        Me.POSClockId = source.POSClockId
        Me.UseSystemEmployeeIdAsEmployeeNumber = source.UseSystemEmployeeIdAsEmployeeNumber
        Me.Gender = source.Gender
        Me.EmergencyContact = source.EmergencyContact
        Me.EmergencyRelationship = source.EmergencyRelationship
        Me.EmergencyPhone = source.EmergencyPhone
        Me.EmergencyMobile = source.EmergencyMobile
        Me.PrimarySchedulePayScaleType = source.PrimarySchedulePayScaleType
        Me.PrimarySchedulePayScaleTypeID = source.PrimarySchedulePayScaleTypeID
        Me.Password = source.Password
        Me.GlobalPayRate = source.GlobalPayRate
        Me.AnnualSalary = source.AnnualSalary
        Me.AllowBlankPassword = source.AllowBlankPassword
        Me.RemoveUnassignedEntities = source.RemoveUnassignedEntities
        Me.EmployeeIsOperator = source.EmployeeIsOperator
        Me.IsDFLStoreEmployee = source.IsDFLStoreEmployee
        Me.PersonID = source.PersonID
        Me.OperatorId = source.OperatorId
    End Sub
#End Region

End Class

' Holds the full configuration of one export task as 54 typed values. Each value is exposed
' through a change-detecting property that clears a cached name-to-value dictionary and raises a
' change notification. An instance can be filled from a data reader row, a dictionary, another
' instance, or one positional argument per value. The parameterless constructor leaves each field
' at its initial value. Items rebuilds its dictionary lazily after any change, and Empty hands out
' one shared instance holding the sentinel values that the reader path also uses as defaults.
' Reflection metadata for the same 54 properties comes from PropertyInformation, and two
' non-persisted members (SendOutputTo, Destinations) sit outside that whole scheme.
Imports System
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.XsltExports.BusinessObjects
Imports Brinofen.BusinessObjects.Enums

''' <summary>
''' Marked Serializable, so binary serialization carries every instance field, including the cached
''' _items dictionary, _destinations and _SendOutputTo. The shared _empty field is not part of any
''' instance and is never serialized with it.
''' </summary>
<Serializable()> _
Public Class XSLTExportTask
    Inherits ValidatableEntityBase

#Region "Private Variables"
    ''' <summary>
    ''' Each of these private fields backs exactly one public property of the same name. The reader,
    ''' dictionary and positional constructors write these fields directly, so they raise no change
    ''' notification and do not touch the Items cache. Only the property setters do that.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taskNameId As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taskName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _taskDescription As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _exportDestination As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _exportMissingDays As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _concatenation As Boolean
    ''' <summary>
    ''' Int64 identifiers like this one use Int64.MinValue as their "no value" sentinel in the
    ''' reader, dictionary and Empty paths. A parameterless-constructed instance holds 0 instead, so
    ''' code that tests for an unset ID has to know how the instance was made.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _concatenationXSLTManagerID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _concatenationFileName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compression As Boolean
    ''' <summary>
    ''' File-name fields such as this one start as Nothing. After the reader constructor they stay
    ''' Nothing when the column gives no value, while the dictionary constructor and Empty produce
    ''' String.Empty, so callers should treat both as "not set".
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compressionFileName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _confirmationSuccess As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _confirmationSuccessFileName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _confirmationError As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _confirmationErrorFileName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _createEmptyFiles As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _archiveAfterSent As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _autoStart As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _exportAllPendingDays As Boolean
    ''' <summary>
    ''' The two Date fields hold Date's default value after the parameterless constructor. The
    ''' reader, dictionary and Empty paths all use MxConstants.DATETIME_NULL instead, so compare
    ''' against the sentinel that matches how the instance was created.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _exportStartDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _exportEndDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _useManagerFrequency As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _concatenateAll As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _concatenateAllXSLTManagerID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _concatenateAllFileName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compressAll As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compressAllFileName As String
    ''' <summary>
    ''' The explicit False initializers here and on the next line match the Boolean default, so they
    ''' change nothing about the initial state.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _exportCurrentDay As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _overwriteExistingFiles As Boolean = False
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _periodEndDateInFilename As Boolean
    ''' <summary>
    ''' The four queue message settings mix widths: type and retry count are Int16, while retry
    ''' interval and delay are Int32. Each uses the MinValue of its own width as the sentinel
    ''' (Short.MinValue vs Int32.MinValue), so a check for "unset" must use the matching constant.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _queueMessageType As Int16
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _queueMessageRetry As Int16
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _queueMessageRetryInterval As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _queueMessageDelay As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _runFromExportQueue As Boolean
    ''' <summary>
    ''' Stored as Int16, the same width as the Short underlying type of the nested
    ''' QueueExportDateRangeType enum, so a value can be cast between the two without loss.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _exportDateRangeType As Int16
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _exportEntityID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _accSystemID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityOwnershipID As Int16
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _validateExportRule As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _exportRuleName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _overwriteQueueMessage As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _exportNonTradingDay As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _integerKey As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _longKey As Int64
    ''' <summary>
    ''' This is the only String field with a non-Nothing initializer. Because of it, Empty's
    ''' assignment of String.Empty to StringKey finds no difference and raises no notification, and
    ''' the reader path also passes String.Empty as its default for this column alone.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _stringKey As String = String.Empty
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _dontRunBeforeStoreClose As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _availableInMxConnect As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _combineEntity As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _combineStoreCustomFileName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _runOnQueueNumber As Int32
    ''' <summary>
    ''' The only nullable field. Nothing here means no value and is distinct from 0. Every
    ''' construction path leaves it Nothing unless a value is supplied, rather than using an
    ''' Int32.MinValue sentinel.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _runningOnQueueNumber As Nullable(Of Int32)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _queueMessagePriority As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _performValidationBeforeQueueMessageCreated As Boolean

#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Typical value-type property: the getter returns the field, and the setter acts only when the
    ''' new value differs. Nearly every persisted property below follows the same three-step setter:
    ''' assign, discard the Items cache, then notify with the property's own name as a string
    ''' literal. That literal must be kept in step with the property name if it is renamed.
    ''' </summary>
    Public Overridable Property TaskNameId As Int32
        Get
            Return _taskNameId
        End Get
        Set(value As Int32)
            ' Int32.Equals compares by value. Assigning the value already held therefore skips the
            ' assignment, the cache reset and the notification entirely, so repeated identical
            ' writes produce no events.
            If (Not _taskNameId.Equals(value)) Then
                _taskNameId = value
                ' Clearing the cache is what makes the next Items read rebuild from current
                ' fields. Without this line Items would keep returning the value captured before
                ' the change.
                _items = Nothing
                OnPropertyChanged("TaskNameId")
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaskName starts as Nothing after the parameterless and reader constructors but as
    ''' String.Empty after the dictionary constructor and in Empty. The setter below treats Nothing
    ''' and String.Empty as different values.
    ''' </summary>
    Public Overridable Property TaskName As String
        Get
            Return _taskName
        End Get
        Set(value As String)
            ' The three OrElse clauses form a null-aware inequality test. Traces: old Nothing, new
            ' "A" passes the first clause. Old "A", new "B" passes the second. Old "A", new
            ' Nothing passes the third. Old and new both Nothing, or both "A", fail all three and
            ' nothing happens. The first clause must stay first, because it short-circuits before
            ' the second clause calls Equals on a Nothing field.
            If (_taskName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _taskName.Equals(value)) OrElse (value Is Nothing AndAlso _taskName IsNot Nothing) Then
                _taskName = value
                _items = Nothing
                OnPropertyChanged("TaskName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same change-detecting pattern as TaskName. The comparison uses String.Equals(String), which
    ''' is ordinal and case-sensitive, so changing "report" to "Report" counts as a change and
    ''' raises a notification.
    ''' </summary>
    Public Overridable Property TaskDescription As String
        Get
            Return _taskDescription
        End Get
        Set(value As String)
            ' Equivalent to TaskName's null-aware test. If the clauses are reordered or
            ' simplified, the Equals call can run on a Nothing field and throw
            ' NullReferenceException.
            If (_taskDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _taskDescription.Equals(value)) OrElse (value Is Nothing AndAlso _taskDescription IsNot Nothing) Then
                _taskDescription = value
                _items = Nothing
                OnPropertyChanged("TaskDescription")
            End If
        End Set
    End Property

    ''' <summary>
    ''' String setting with the same null-aware change test. Assigning String.Empty over Nothing is
    ''' treated as a change, so it notifies and clears the Items cache even though both look blank.
    ''' </summary>
    Public Overridable Property ExportDestination As String
        Get
            Return _exportDestination
        End Get
        Set(value As String)
            If (_exportDestination Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _exportDestination.Equals(value)) OrElse (value Is Nothing AndAlso _exportDestination IsNot Nothing) Then
                _exportDestination = value
                _items = Nothing
                OnPropertyChanged("ExportDestination")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean properties compare with Boolean.Equals. Only a real flip from True to False or back
    ''' runs the setter body.
    ''' </summary>
    Public Overridable Property ExportMissingDays As Boolean
        Get
            Return _exportMissingDays
        End Get
        Set(value As Boolean)
            If (Not _exportMissingDays.Equals(value)) Then
                _exportMissingDays = value
                _items = Nothing
                OnPropertyChanged("ExportMissingDays")
            End If
        End Set
    End Property

    Public Overridable Property Concatenation As Boolean
        Get
            Return _concatenation
        End Get
        Set(value As Boolean)
            If (Not _concatenation.Equals(value)) Then
                _concatenation = value
                _items = Nothing
                OnPropertyChanged("Concatenation")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The reader and dictionary paths default this ID to Int64.MinValue, the same value Empty
    ''' assigns. An instance read from a row without a value therefore matches Empty on this
    ''' property.
    ''' </summary>
    Public Overridable Property ConcatenationXSLTManagerID As Int64
        Get
            Return _concatenationXSLTManagerID
        End Get
        Set(value As Int64)
            If (Not _concatenationXSLTManagerID.Equals(value)) Then
                _concatenationXSLTManagerID = value
                _items = Nothing
                OnPropertyChanged("ConcatenationXSLTManagerID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Null-aware string change test as in TaskName. The reader path leaves this Nothing when it
    ''' has no value, and the dictionary path gives String.Empty.
    ''' </summary>
    Public Overridable Property ConcatenationFileName As String
        Get
            Return _concatenationFileName
        End Get
        Set(value As String)
            If (_concatenationFileName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _concatenationFileName.Equals(value)) OrElse (value Is Nothing AndAlso _concatenationFileName IsNot Nothing) Then
                _concatenationFileName = value
                _items = Nothing
                OnPropertyChanged("ConcatenationFileName")
            End If
        End Set
    End Property

    Public Overridable Property Compression As Boolean
        Get
            Return _compression
        End Get
        Set(value As Boolean)
            If (Not _compression.Equals(value)) Then
                _compression = value
                _items = Nothing
                OnPropertyChanged("Compression")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The same three-clause test guards this file-name setter. An unchanged value, including
    ''' Nothing replacing Nothing, neither notifies nor clears the cache.
    ''' </summary>
    Public Overridable Property CompressionFileName As String
        Get
            Return _compressionFileName
        End Get
        Set(value As String)
            If (_compressionFileName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _compressionFileName.Equals(value)) OrElse (value Is Nothing AndAlso _compressionFileName IsNot Nothing) Then
                _compressionFileName = value
                _items = Nothing
                OnPropertyChanged("CompressionFileName")
            End If
        End Set
    End Property

    Public Overridable Property ConfirmationSuccess As Boolean
        Get
            Return _confirmationSuccess
        End Get
        Set(value As Boolean)
            If (Not _confirmationSuccess.Equals(value)) Then
                _confirmationSuccess = value
                _items = Nothing
                OnPropertyChanged("ConfirmationSuccess")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Null-aware change test as in TaskName. The value changes only when old and new differ by the
    ''' ordinal comparison or by one of them being Nothing.
    ''' </summary>
    Public Overridable Property ConfirmationSuccessFileName As String
        Get
            Return _confirmationSuccessFileName
        End Get
        Set(value As String)
            If (_confirmationSuccessFileName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _confirmationSuccessFileName.Equals(value)) OrElse (value Is Nothing AndAlso _confirmationSuccessFileName IsNot Nothing) Then
                _confirmationSuccessFileName = value
                _items = Nothing
                OnPropertyChanged("ConfirmationSuccessFileName")
            End If
        End Set
    End Property

    Public Overridable Property ConfirmationError As Boolean
        Get
            Return _confirmationError
        End Get
        Set(value As Boolean)
            If (Not _confirmationError.Equals(value)) Then
                _confirmationError = value
                _items = Nothing
                OnPropertyChanged("ConfirmationError")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same guard. Writing an identical string leaves the Items cache intact, so a later Items read
    ''' returns the same dictionary object.
    ''' </summary>
    Public Overridable Property ConfirmationErrorFileName As String
        Get
            Return _confirmationErrorFileName
        End Get
        Set(value As String)
            If (_confirmationErrorFileName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _confirmationErrorFileName.Equals(value)) OrElse (value Is Nothing AndAlso _confirmationErrorFileName IsNot Nothing) Then
                _confirmationErrorFileName = value
                _items = Nothing
                OnPropertyChanged("ConfirmationErrorFileName")
            End If
        End Set
    End Property

    Public Overridable Property CreateEmptyFiles As Boolean
        Get
            Return _createEmptyFiles
        End Get
        Set(value As Boolean)
            If (Not _createEmptyFiles.Equals(value)) Then
                _createEmptyFiles = value
                _items = Nothing
                OnPropertyChanged("CreateEmptyFiles")
            End If
        End Set
    End Property

    Public Overridable Property ArchiveAfterSent As Boolean
        Get
            Return _archiveAfterSent
        End Get
        Set(value As Boolean)
            If (Not _archiveAfterSent.Equals(value)) Then
                _archiveAfterSent = value
                _items = Nothing
                OnPropertyChanged("ArchiveAfterSent")
            End If
        End Set
    End Property

    Public Overridable Property AutoStart As Boolean
        Get
            Return _autoStart
        End Get
        Set(value As Boolean)
            If (Not _autoStart.Equals(value)) Then
                _autoStart = value
                _items = Nothing
                OnPropertyChanged("AutoStart")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean change-detecting property. Like every persisted setter here, it invalidates Items
    ''' only on an actual change.
    ''' </summary>
    Public Overridable Property ExportAllPendingDays As Boolean
        Get
            Return _exportAllPendingDays
        End Get
        Set(value As Boolean)
            If (Not _exportAllPendingDays.Equals(value)) Then
                _exportAllPendingDays = value
                _items = Nothing
                OnPropertyChanged("ExportAllPendingDays")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime.Equals compares only the tick count and ignores Kind. Replacing a value with one
    ''' holding the same ticks but a different Kind is therefore not seen as a change and raises no
    ''' notification.
    ''' </summary>
    Public Overridable Property ExportStartDate As Date
        Get
            Return _exportStartDate
        End Get
        Set(value As Date)
            ' Same tick-only comparison as the property above: a Kind-only difference does not
            ' pass this test.
            If (Not _exportStartDate.Equals(value)) Then
                _exportStartDate = value
                _items = Nothing
                OnPropertyChanged("ExportStartDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' End of the stored date pair. Nothing in this class checks that it is on or after
    ''' ExportStartDate, so any ordering rule must be enforced elsewhere.
    ''' </summary>
    Public Overridable Property ExportEndDate As Date
        Get
            Return _exportEndDate
        End Get
        Set(value As Date)
            If (Not _exportEndDate.Equals(value)) Then
                _exportEndDate = value
                _items = Nothing
                OnPropertyChanged("ExportEndDate")
            End If
        End Set
    End Property

    Public Overridable Property UseManagerFrequency As Boolean
        Get
            Return _useManagerFrequency
        End Get
        Set(value As Boolean)
            If (Not _useManagerFrequency.Equals(value)) Then
                _useManagerFrequency = value
                _items = Nothing
                OnPropertyChanged("UseManagerFrequency")
            End If
        End Set
    End Property

    Public Overridable Property ConcatenateAll As Boolean
        Get
            Return _concatenateAll
        End Get
        Set(value As Boolean)
            If (Not _concatenateAll.Equals(value)) Then
                _concatenateAll = value
                _items = Nothing
                OnPropertyChanged("ConcatenateAll")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int64 ID with the MinValue sentinel in the reader, dictionary and Empty paths, and 0 after
    ''' the parameterless constructor.
    ''' </summary>
    Public Overridable Property ConcatenateAllXSLTManagerID As Int64
        Get
            Return _concatenateAllXSLTManagerID
        End Get
        Set(value As Int64)
            If (Not _concatenateAllXSLTManagerID.Equals(value)) Then
                _concatenateAllXSLTManagerID = value
                _items = Nothing
                OnPropertyChanged("ConcatenateAllXSLTManagerID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Null-aware string change test as in TaskName.
    ''' </summary>
    Public Overridable Property ConcatenateAllFileName As String
        Get
            Return _concatenateAllFileName
        End Get
        Set(value As String)
            If (_concatenateAllFileName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _concatenateAllFileName.Equals(value)) OrElse (value Is Nothing AndAlso _concatenateAllFileName IsNot Nothing) Then
                _concatenateAllFileName = value
                _items = Nothing
                OnPropertyChanged("ConcatenateAllFileName")
            End If
        End Set
    End Property

    Public Overridable Property CompressAll As Boolean
        Get
            Return _compressAll
        End Get
        Set(value As Boolean)
            If (Not _compressAll.Equals(value)) Then
                _compressAll = value
                _items = Nothing
                OnPropertyChanged("CompressAll")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Null-aware string change test as in TaskName. Setting Nothing over String.Empty counts as a
    ''' change.
    ''' </summary>
    Public Overridable Property CompressAllFileName As String
        Get
            Return _compressAllFileName
        End Get
        Set(value As String)
            If (_compressAllFileName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _compressAllFileName.Equals(value)) OrElse (value Is Nothing AndAlso _compressAllFileName IsNot Nothing) Then
                _compressAllFileName = value
                _items = Nothing
                OnPropertyChanged("CompressAllFileName")
            End If
        End Set
    End Property

    Public Overridable Property ExportCurrentDay As Boolean
        Get
            Return _exportCurrentDay
        End Get
        Set(value As Boolean)
            If (Not _exportCurrentDay.Equals(value)) Then
                _exportCurrentDay = value
                _items = Nothing
                OnPropertyChanged("ExportCurrentDay")
            End If
        End Set
    End Property

    Public Overridable Property OverwriteExistingFiles As Boolean
        Get
            Return _overwriteExistingFiles
        End Get
        Set(value As Boolean)
            If (Not _overwriteExistingFiles.Equals(value)) Then
                _overwriteExistingFiles = value
                _items = Nothing
                OnPropertyChanged("OverwriteExistingFiles")
            End If
        End Set
    End Property

    Public Overridable Property PeriodEndDateInFilename As Boolean
        Get
            Return _periodEndDateInFilename
        End Get
        Set(value As Boolean)
            If (Not _periodEndDateInFilename.Equals(value)) Then
                _periodEndDateInFilename = value
                _items = Nothing
                OnPropertyChanged("PeriodEndDateInFilename")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int16 property. A change is detected with Int16.Equals, and Short.MinValue is the sentinel
    ''' used by the reader, dictionary and Empty paths.
    ''' </summary>
    Public Overridable Property QueueMessageType As Int16
        Get
            Return _queueMessageType
        End Get
        Set(value As Int16)
            If (Not _queueMessageType.Equals(value)) Then
                _queueMessageType = value
                _items = Nothing
                OnPropertyChanged("QueueMessageType")
            End If
        End Set
    End Property

    Public Overridable Property QueueMessageRetry As Int16
        Get
            Return _queueMessageRetry
        End Get
        Set(value As Int16)
            If (Not _queueMessageRetry.Equals(value)) Then
                _queueMessageRetry = value
                _items = Nothing
                OnPropertyChanged("QueueMessageRetry")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int32 property whose sentinel is Int32.MinValue, not Short.MinValue like the neighbouring
    ''' Int16 queue fields.
    ''' </summary>
    Public Overridable Property QueueMessageRetryInterval As Int32
        Get
            Return _queueMessageRetryInterval
        End Get
        Set(value As Int32)
            If (Not _queueMessageRetryInterval.Equals(value)) Then
                _queueMessageRetryInterval = value
                _items = Nothing
                OnPropertyChanged("QueueMessageRetryInterval")
            End If
        End Set
    End Property

    Public Overridable Property QueueMessageDelay As Int32
        Get
            Return _queueMessageDelay
        End Get
        Set(value As Int32)
            If (Not _queueMessageDelay.Equals(value)) Then
                _queueMessageDelay = value
                _items = Nothing
                OnPropertyChanged("QueueMessageDelay")
            End If
        End Set
    End Property

    Public Overridable Property RunFromExportQueue As Boolean
        Get
            Return _runFromExportQueue
        End Get
        Set(value As Boolean)
            If (Not _runFromExportQueue.Equals(value)) Then
                _runFromExportQueue = value
                _items = Nothing
                OnPropertyChanged("RunFromExportQueue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds an Int16 rather than the nested enum type, so any Short can be stored, including
    ''' values outside the enum's 0 to 6 range and the Short.MinValue sentinel. The setter performs
    ''' no range check.
    ''' </summary>
    Public Overridable Property ExportDateRangeType As Int16
        Get
            Return _exportDateRangeType
        End Get
        Set(value As Int16)
            If (Not _exportDateRangeType.Equals(value)) Then
                _exportDateRangeType = value
                _items = Nothing
                OnPropertyChanged("ExportDateRangeType")
            End If
        End Set
    End Property

    Public Overridable Property ExportEntityID As Int64
        Get
            Return _exportEntityID
        End Get
        Set(value As Int64)
            If (Not _exportEntityID.Equals(value)) Then
                _exportEntityID = value
                _items = Nothing
                OnPropertyChanged("ExportEntityID")
            End If
        End Set
    End Property

    Public Overridable Property AccSystemID As Int64
        Get
            Return _accSystemID
        End Get
        Set(value As Int64)
            If (Not _accSystemID.Equals(value)) Then
                _accSystemID = value
                _items = Nothing
                OnPropertyChanged("AccSystemID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int16 ID with the Short.MinValue sentinel in the reader, dictionary and Empty paths.
    ''' </summary>
    Public Overridable Property EntityOwnershipID As Int16
        Get
            Return _entityOwnershipID
        End Get
        Set(value As Int16)
            If (Not _entityOwnershipID.Equals(value)) Then
                _entityOwnershipID = value
                _items = Nothing
                OnPropertyChanged("EntityOwnershipID")
            End If
        End Set
    End Property

    Public Overridable Property ValidateExportRule As Boolean
        Get
            Return _validateExportRule
        End Get
        Set(value As Boolean)
            If (Not _validateExportRule.Equals(value)) Then
                _validateExportRule = value
                _items = Nothing
                OnPropertyChanged("ValidateExportRule")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Null-aware string change test as in TaskName.
    ''' </summary>
    Public Overridable Property ExportRuleName As String
        Get
            Return _exportRuleName
        End Get
        Set(value As String)
            If (_exportRuleName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _exportRuleName.Equals(value)) OrElse (value Is Nothing AndAlso _exportRuleName IsNot Nothing) Then
                _exportRuleName = value
                _items = Nothing
                OnPropertyChanged("ExportRuleName")
            End If
        End Set
    End Property

    Public Overridable Property OverwriteQueueMessage As Boolean
        Get
            Return _overwriteQueueMessage
        End Get
        Set(value As Boolean)
            If (Not _overwriteQueueMessage.Equals(value)) Then
                _overwriteQueueMessage = value
                _items = Nothing
                OnPropertyChanged("OverwriteQueueMessage")
            End If
        End Set
    End Property

    Public Overridable Property ExportNonTradingDay As Boolean
        Get
            Return _exportNonTradingDay
        End Get
        Set(value As Boolean)
            If (Not _exportNonTradingDay.Equals(value)) Then
                _exportNonTradingDay = value
                _items = Nothing
                OnPropertyChanged("ExportNonTradingDay")
            End If
        End Set
    End Property

    Public Overridable Property IntegerKey As Int32
        Get
            Return _integerKey
        End Get
        Set(value As Int32)
            If (Not _integerKey.Equals(value)) Then
                _integerKey = value
                _items = Nothing
                OnPropertyChanged("IntegerKey")
            End If
        End Set
    End Property

    Public Overridable Property LongKey As Int64
        Get
            Return _longKey
        End Get
        Set(value As Int64)
            If (Not _longKey.Equals(value)) Then
                _longKey = value
                _items = Nothing
                OnPropertyChanged("LongKey")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because _stringKey starts as String.Empty, the first write of String.Empty does nothing. The
    ''' first write of Nothing passes the third clause and notifies.
    ''' </summary>
    Public Overridable Property StringKey As String
        Get
            Return _stringKey
        End Get
        Set(value As String)
            ' The three-clause test also protects this setter from calling Equals on a Nothing
            ' field, which can occur after the positional constructor stores a Nothing stringKey.
            If (_stringKey Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _stringKey.Equals(value)) OrElse (value Is Nothing AndAlso _stringKey IsNot Nothing) Then
                _stringKey = value
                _items = Nothing
                OnPropertyChanged("StringKey")
            End If
        End Set
    End Property

    Public Overridable Property DontRunBeforeStoreClose As Boolean
        Get
            Return _dontRunBeforeStoreClose
        End Get
        Set(value As Boolean)
            If (Not _dontRunBeforeStoreClose.Equals(value)) Then
                _dontRunBeforeStoreClose = value
                _items = Nothing
                OnPropertyChanged("DontRunBeforeStoreClose")
            End If
        End Set
    End Property

    Public Overridable Property AvailableInMxConnect As Boolean
        Get
            Return _availableInMxConnect
        End Get
        Set(value As Boolean)
            If (Not _availableInMxConnect.Equals(value)) Then
                _availableInMxConnect = value
                _items = Nothing
                OnPropertyChanged("AvailableInMxConnect")
            End If
        End Set
    End Property

    Public Overridable Property CombineEntity As Boolean
        Get
            Return _combineEntity
        End Get
        Set(value As Boolean)
            If (Not _combineEntity.Equals(value)) Then
                _combineEntity = value
                _items = Nothing
                OnPropertyChanged("CombineEntity")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Null-aware string change test as in TaskName.
    ''' </summary>
    Public Overridable Property CombineStoreCustomFileName As String
        Get
            Return _combineStoreCustomFileName
        End Get
        Set(value As String)
            If (_combineStoreCustomFileName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _combineStoreCustomFileName.Equals(value)) OrElse (value Is Nothing AndAlso _combineStoreCustomFileName IsNot Nothing) Then
                _combineStoreCustomFileName = value
                _items = Nothing
                OnPropertyChanged("CombineStoreCustomFileName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Non-nullable queue number: 0 after the parameterless constructor and Int32.MinValue as the
    ''' reader, dictionary and Empty sentinel. Contrast RunningOnQueueNumber below, which uses
    ''' Nothing for "no value".
    ''' </summary>
    Public Overridable Property RunOnQueueNumber As Int32
        Get
            Return _runOnQueueNumber
        End Get
        Set(value As Int32)
            If (Not _runOnQueueNumber.Equals(value)) Then
                _runOnQueueNumber = value
                _items = Nothing
                OnPropertyChanged("RunOnQueueNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nullable property. The setter relies on Nullable(Of Int32).Equals, which treats two empty
    ''' values as equal.
    ''' </summary>
    Public Overridable Property RunningOnQueueNumber As Nullable(Of Int32)
        Get
            Return _runningOnQueueNumber
        End Get
        Set(value As Nullable(Of Int32))
            ' Nullable(Of Int32).Equals: Nothing vs Nothing gives equal, so no event. Nothing vs 0
            ' gives not equal, so the setter notifies. 3 vs 3 gives equal. Clearing a value by
            ' assigning Nothing is therefore detected as a change.
            If (Not _runningOnQueueNumber.Equals(value)) Then
                _runningOnQueueNumber = value
                _items = Nothing
                OnPropertyChanged("RunningOnQueueNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int32 property using the Int32.MinValue sentinel in the reader, dictionary and Empty paths.
    ''' </summary>
    Public Overridable Property QueueMessagePriority As Int32
        Get
            Return _queueMessagePriority
        End Get
        Set(value As Int32)
            If (Not _queueMessagePriority.Equals(value)) Then
                _queueMessagePriority = value
                _items = Nothing
                OnPropertyChanged("QueueMessagePriority")
            End If
        End Set
    End Property

    Public Overridable Property VendorID As Int64
        Get
            Return _vendorID
        End Get
        Set(value As Int64)
            If (Not _vendorID.Equals(value)) Then
                _vendorID = value
                _items = Nothing
                OnPropertyChanged("VendorID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last persisted property. Any new persisted property needs the same edits this one received:
    ''' field, property, positional constructor parameter, reader and dictionary reads, copy
    ''' constructor line, Items entry, Empty value and PropertyInformation entry.
    ''' </summary>
    Public Overridable Property PerformValidationBeforeQueueMessageCreated As Boolean
        Get
            Return _performValidationBeforeQueueMessageCreated
        End Get
        Set(value As Boolean)
            If (Not _performValidationBeforeQueueMessageCreated.Equals(value)) Then
                _performValidationBeforeQueueMessageCreated = value
                _items = Nothing
                OnPropertyChanged("PerformValidationBeforeQueueMessageCreated")
            End If
        End Set
    End Property

    ''' <summary>
    ''' With no explicit values, members number from 0 in declaration order: CurrentDay 0,
    ''' PreviousDay 1, DefaultByEvent 2, XSLTExport 3, Daily 4, Weekly 5, Monthly 6. Inserting or
    ''' reordering members changes the numbers of every later member, which matters wherever these
    ''' numbers are stored as Int16.
    ''' </summary>
    Public Enum QueueExportDateRangeType As Short
        <EnumDescription("CurrentDay")> CurrentDay
        <EnumDescription("PreviousDay")> PreviousDay
        <EnumDescription("Default By Event")> DefaultByEvent
        <EnumDescription("Use XSLT Export Setting")> XSLTExport
        <EnumDescription("Daily")> Daily
        <EnumDescription("Weekly")> Weekly
        <EnumDescription("Monthly")> Monthly
    End Enum
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Leaves every field at its initializer or type default: 0, False, Nothing, Date's default,
    ''' String.Empty for StringKey, and no value for RunningOnQueueNumber. These are not the
    ''' MinValue and DATETIME_NULL sentinels that Empty uses.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Takes one positional argument per persisted field, in field order. Many adjacent parameters
    ''' share a type (Boolean, String, Int64), so swapping two of them still compiles and silently
    ''' stores values in the wrong fields.
    ''' </summary>
    Public Sub New(ByVal taskNameId As Int32 _
        , ByVal taskName As String _
        , ByVal taskDescription As String _
        , ByVal exportDestination As String _
        , ByVal exportMissingDays As Boolean _
        , ByVal concatenation As Boolean _
        , ByVal concatenationXSLTManagerID As Int64 _
        , ByVal concatenationFileName As String _
        , ByVal compression As Boolean _
        , ByVal compressionFileName As String _
        , ByVal confirmationSuccess As Boolean _
        , ByVal confirmationSuccessFileName As String _
        , ByVal confirmationError As Boolean _
        , ByVal confirmationErrorFileName As String _
        , ByVal createEmptyFiles As Boolean _
        , ByVal archiveAfterSent As Boolean _
        , ByVal autoStart As Boolean _
        , ByVal exportAllPendingDays As Boolean _
        , ByVal exportStartDate As Date _
        , ByVal exportEndDate As Date _
        , ByVal useManagerFrequency As Boolean _
        , ByVal concatenateAll As Boolean _
        , ByVal concatenateAllXSLTManagerID As Int64 _
        , ByVal concatenateAllFileName As String _
        , ByVal compressAll As Boolean _
        , ByVal compressAllFileName As String _
        , ByVal exportCurrentDay As Boolean _
        , ByVal overwriteExistingFiles As Boolean _
        , ByVal periodEndDateInFilename As Boolean _
        , ByVal queueMessageType As Int16 _
        , ByVal queueMessageRetry As Int16 _
        , ByVal queueMessageRetryInterval As Int32 _
        , ByVal queueMessageDelay As Int32 _
        , ByVal runFromExportQueue As Boolean _
        , ByVal exportDateRangeType As Int16 _
        , ByVal exportEntityID As Int64 _
        , ByVal accSystemID As Int64 _
        , ByVal entityOwnershipID As Int16 _
        , ByVal validateExportRule As Boolean _
        , ByVal exportRuleName As String _
        , ByVal overwriteQueueMessage As Boolean _
        , ByVal exportNonTradingDay As Boolean _
        , ByVal integerKey As Int32 _
        , ByVal longKey As Int64 _
        , ByVal stringKey As String _
        , ByVal dontRunBeforeStoreClose As Boolean _
        , ByVal availableInMxConnect As Boolean _
        , ByVal combineEntity As Boolean _
        , ByVal combineStoreCustomFileName As String _
        , ByVal runOnQueueNumber As Int32 _
        , ByVal runningOnQueueNumber As Nullable(Of Int32) _
        , ByVal queueMessagePriority As Int32 _
        , ByVal vendorID As Int64 _
        , ByVal performValidationBeforeQueueMessageCreated As Boolean _
        )
        ' Runs the parameterless constructor first, so the _stringKey initializer executes before
        ' the assignments below overwrite it.
        Me.New()
        ' Fields are written directly rather than through the properties. No change notifications
        ' fire and _items stays Nothing, so the first Items read reflects exactly these arguments.
        Me._taskNameId = taskNameId
        Me._taskName = taskName
        Me._taskDescription = taskDescription
        Me._exportDestination = exportDestination
        Me._exportMissingDays = exportMissingDays
        Me._concatenation = concatenation
        Me._concatenationXSLTManagerID = concatenationXSLTManagerID
        Me._concatenationFileName = concatenationFileName
        Me._compression = compression
        Me._compressionFileName = compressionFileName
        Me._confirmationSuccess = confirmationSuccess
        Me._confirmationSuccessFileName = confirmationSuccessFileName
        Me._confirmationError = confirmationError
        Me._confirmationErrorFileName = confirmationErrorFileName
        Me._createEmptyFiles = createEmptyFiles
        Me._archiveAfterSent = archiveAfterSent
        Me._autoStart = autoStart
        Me._exportAllPendingDays = exportAllPendingDays
        Me._exportStartDate = exportStartDate
        Me._exportEndDate = exportEndDate
        Me._useManagerFrequency = useManagerFrequency
        Me._concatenateAll = concatenateAll
        Me._concatenateAllXSLTManagerID = concatenateAllXSLTManagerID
        Me._concatenateAllFileName = concatenateAllFileName
        Me._compressAll = compressAll
        Me._compressAllFileName = compressAllFileName
        Me._exportCurrentDay = exportCurrentDay
        Me._overwriteExistingFiles = overwriteExistingFiles
        Me._periodEndDateInFilename = periodEndDateInFilename
        Me._queueMessageType = queueMessageType
        Me._queueMessageRetry = queueMessageRetry
        Me._queueMessageRetryInterval = queueMessageRetryInterval
        Me._queueMessageDelay = queueMessageDelay
        Me._runFromExportQueue = runFromExportQueue
        Me._exportDateRangeType = exportDateRangeType
        Me._exportEntityID = exportEntityID
        Me._accSystemID = accSystemID
        Me._entityOwnershipID = entityOwnershipID
        Me._validateExportRule = validateExportRule
        Me._exportRuleName = exportRuleName
        Me._overwriteQueueMessage = overwriteQueueMessage
        Me._exportNonTradingDay = exportNonTradingDay
        Me._integerKey = integerKey
        Me._longKey = longKey
        ' A Nothing argument overwrites the String.Empty initializer, so after this constructor
        ' StringKey can be Nothing.
        Me._stringKey = stringKey
        Me._dontRunBeforeStoreClose = dontRunBeforeStoreClose
        Me._availableInMxConnect = availableInMxConnect
        Me._combineEntity = combineEntity
        Me._combineStoreCustomFileName = combineStoreCustomFileName
        Me._runOnQueueNumber = runOnQueueNumber
        ' The nullable value is copied as given. Nothing stays Nothing rather than becoming a
        ' sentinel.
        Me._runningOnQueueNumber = runningOnQueueNumber
        Me._queueMessagePriority = queueMessagePriority
        Me._vendorID = vendorID
        ' The SendOutputTo and Destinations members are not set by this constructor and keep their
        ' defaults.
        Me._performValidationBeforeQueueMessageCreated = performValidationBeforeQueueMessageCreated
    End Sub

    ''' <summary>
    ''' Creates a new XSLTExportTask entity from the specified data reader. Using this
    ''' construtor automatically closes the reader after reading a single record from
    ''' using the reader.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Delegates with closeAfterRead True, so the reader is closed after one row. Use the
        ' two-argument overload to read several rows from the same reader.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Creates a new XSLTExportTask entity from the specified data reader. If the 
    ''' reader should be closed based on preference.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' No Read call is made here: the reader must already be positioned on the row to load.
        ' Each column is looked up by name, and the third argument is the default passed for that
        ' column.
        Me._taskNameId = DataHelper.TryGetValueFromReader(reader, "TaskNameId", Int32.MinValue)
        ' The explicit Of String is needed because a bare Nothing default gives type inference
        ' nothing to infer the type parameter from. String columns here default to Nothing, unlike
        ' the dictionary constructor, which uses String.Empty.
        Me._taskName = DataHelper.TryGetValueFromReader(Of String)(reader, "TaskName", Nothing)
        Me._taskDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "TaskDescription", Nothing)
        Me._exportDestination = DataHelper.TryGetValueFromReader(Of String)(reader, "ExportDestination", Nothing)
        ' Boolean columns default to False, the same value as Boolean's own default and Empty's
        ' setting.
        Me._exportMissingDays = DataHelper.TryGetValueFromReader(reader, "ExportMissingDays", False)
        Me._concatenation = DataHelper.TryGetValueFromReader(reader, "Concatenation", False)
        ' Int64 columns default to Int64.MinValue, matching the value Empty assigns.
        Me._concatenationXSLTManagerID = DataHelper.TryGetValueFromReader(reader, "ConcatenationXSLTManagerID", Int64.MinValue)
        Me._concatenationFileName = DataHelper.TryGetValueFromReader(Of String)(reader, "ConcatenationFileName", Nothing)
        Me._compression = DataHelper.TryGetValueFromReader(reader, "Compression", False)
        Me._compressionFileName = DataHelper.TryGetValueFromReader(Of String)(reader, "CompressionFileName", Nothing)
        Me._confirmationSuccess = DataHelper.TryGetValueFromReader(reader, "ConfirmationSuccess", False)
        Me._confirmationSuccessFileName = DataHelper.TryGetValueFromReader(Of String)(reader, "ConfirmationSuccessFileName", Nothing)
        Me._confirmationError = DataHelper.TryGetValueFromReader(reader, "ConfirmationError", False)
        Me._confirmationErrorFileName = DataHelper.TryGetValueFromReader(Of String)(reader, "ConfirmationErrorFileName", Nothing)
        Me._createEmptyFiles = DataHelper.TryGetValueFromReader(reader, "CreateEmptyFiles", False)
        Me._archiveAfterSent = DataHelper.TryGetValueFromReader(reader, "ArchiveAfterSent", False)
        Me._autoStart = DataHelper.TryGetValueFromReader(reader, "AutoStart", False)
        Me._exportAllPendingDays = DataHelper.TryGetValueFromReader(reader, "ExportAllPendingDays", False)
        ' Both date columns default to MxConstants.DATETIME_NULL, the value Empty also uses, not
        ' Date's default.
        Me._exportStartDate = DataHelper.TryGetValueFromReader(reader, "ExportStartDate", MxConstants.DATETIME_NULL)
        Me._exportEndDate = DataHelper.TryGetValueFromReader(reader, "ExportEndDate", MxConstants.DATETIME_NULL)
        Me._useManagerFrequency = DataHelper.TryGetValueFromReader(reader, "UseManagerFrequency", False)
        Me._concatenateAll = DataHelper.TryGetValueFromReader(reader, "ConcatenateAll", False)
        Me._concatenateAllXSLTManagerID = DataHelper.TryGetValueFromReader(reader, "ConcatenateAllXSLTManagerID", Int64.MinValue)
        Me._concatenateAllFileName = DataHelper.TryGetValueFromReader(Of String)(reader, "ConcatenateAllFileName", Nothing)
        Me._compressAll = DataHelper.TryGetValueFromReader(reader, "CompressAll", False)
        Me._compressAllFileName = DataHelper.TryGetValueFromReader(Of String)(reader, "CompressAllFileName", Nothing)
        Me._exportCurrentDay = DataHelper.TryGetValueFromReader(reader, "ExportCurrentDay", False)
        Me._overwriteExistingFiles = DataHelper.TryGetValueFromReader(reader, "OverwriteExistingFiles", False)
        Me._periodEndDateInFilename = DataHelper.TryGetValueFromReader(reader, "PeriodEndDateInFilename", False)
        ' Short.MinValue is the default for Int16 columns. The value's type must match the field's
        ' Int16, which is why the wider Int32.MinValue is not used here.
        Me._queueMessageType = DataHelper.TryGetValueFromReader(reader, "QueueMessageType", Short.MinValue)
        Me._queueMessageRetry = DataHelper.TryGetValueFromReader(reader, "QueueMessageRetry", Short.MinValue)
        Me._queueMessageRetryInterval = DataHelper.TryGetValueFromReader(reader, "QueueMessageRetryInterval", Int32.MinValue)
        Me._queueMessageDelay = DataHelper.TryGetValueFromReader(reader, "QueueMessageDelay", Int32.MinValue)
        Me._runFromExportQueue = DataHelper.TryGetValueFromReader(reader, "RunFromExportQueue", False)
        Me._exportDateRangeType = DataHelper.TryGetValueFromReader(reader, "ExportDateRangeType", Short.MinValue)
        Me._exportEntityID = DataHelper.TryGetValueFromReader(reader, "ExportEntityID", Int64.MinValue)
        Me._accSystemID = DataHelper.TryGetValueFromReader(reader, "AccSystemID", Int64.MinValue)
        Me._entityOwnershipID = DataHelper.TryGetValueFromReader(reader, "EntityOwnershipID", Short.MinValue)
        Me._validateExportRule = DataHelper.TryGetValueFromReader(reader, "ValidateExportRule", False)
        Me._exportRuleName = DataHelper.TryGetValueFromReader(Of String)(reader, "ExportRuleName", Nothing)
        Me._overwriteQueueMessage = DataHelper.TryGetValueFromReader(reader, "OverwriteQueueMessage", False)
        Me._exportNonTradingDay = DataHelper.TryGetValueFromReader(reader, "ExportNonTradingDay", False)
        Me._integerKey = DataHelper.TryGetValueFromReader(reader, "IntegerKey", Int32.MinValue)
        Me._longKey = DataHelper.TryGetValueFromReader(reader, "LongKey", Int64.MinValue)
        ' This is the only string column with a String.Empty default, consistent with the field's
        ' initializer. The typed default lets the generic type be inferred without an Of clause.
        Me._stringKey = DataHelper.TryGetValueFromReader(reader, "StringKey", String.Empty)
        Me._dontRunBeforeStoreClose = DataHelper.TryGetValueFromReader(reader, "DontRunBeforeStoreClose", False)
        Me._availableInMxConnect = DataHelper.TryGetValueFromReader(reader, "AvailableInMxConnect", False)
        Me._combineEntity = DataHelper.TryGetValueFromReader(reader, "CombineEntity", False)
        Me._combineStoreCustomFileName = DataHelper.TryGetValueFromReader(Of String)(reader, "CombineStoreCustomFileName", Nothing)
        Me._runOnQueueNumber = DataHelper.TryGetValueFromReader(reader, "RunOnQueueNumber", Int32.MinValue)
        ' Explicit Of Nullable(Of Int32) makes the Nothing default a no-value nullable. Without
        ' the type argument, Nothing alone could not fix the generic type.
        Me._runningOnQueueNumber = DataHelper.TryGetValueFromReader(Of Nullable(Of Int32))(reader, "RunningOnQueueNumber", Nothing)
        Me._queueMessagePriority = DataHelper.TryGetValueFromReader(reader, "QueueMessagePriority", Int32.MinValue)
        Me._vendorID = DataHelper.TryGetValueFromReader(reader, "VendorID", Int64.MinValue)
        Me._performValidationBeforeQueueMessageCreated = DataHelper.TryGetValueFromReader(reader, "PerformValidationBeforeQueueMessageCreated", False)

        ' Closing happens only after all 54 reads have run and only when the caller asked for it.
        ' With False the caller keeps ownership of the reader and must close it.
        If (closeAfterRead) Then
            ' After this the reader cannot be used for further rows, which is why the one-argument
            ' overload suits single-record loads only.
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Creates a new XSLTExportTask entity from the specified dictionary. 
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Looks up the same key names that Items produces, so an Items dictionary from another
        ' instance can be passed here to rebuild its persisted values. Fields are written
        ' directly, without notifications.
        Me._taskNameId = DataHelper.TryGetValueFromDictionary(dictionary, "TaskNameId", Int32.MinValue)
        ' String keys default to String.Empty here rather than Nothing as in the reader
        ' constructor. An instance built from a dictionary missing this key reads as blank, not
        ' Nothing.
        Me._taskName = DataHelper.TryGetValueFromDictionary(dictionary, "TaskName", String.Empty)
        Me._taskDescription = DataHelper.TryGetValueFromDictionary(dictionary, "TaskDescription", String.Empty)
        Me._exportDestination = DataHelper.TryGetValueFromDictionary(dictionary, "ExportDestination", String.Empty)
        Me._exportMissingDays = DataHelper.TryGetValueFromDictionary(dictionary, "ExportMissingDays", False)
        Me._concatenation = DataHelper.TryGetValueFromDictionary(dictionary, "Concatenation", False)
        Me._concatenationXSLTManagerID = DataHelper.TryGetValueFromDictionary(dictionary, "ConcatenationXSLTManagerID", Int64.MinValue)
        Me._concatenationFileName = DataHelper.TryGetValueFromDictionary(dictionary, "ConcatenationFileName", String.Empty)
        Me._compression = DataHelper.TryGetValueFromDictionary(dictionary, "Compression", False)
        Me._compressionFileName = DataHelper.TryGetValueFromDictionary(dictionary, "CompressionFileName", String.Empty)
        Me._confirmationSuccess = DataHelper.TryGetValueFromDictionary(dictionary, "ConfirmationSuccess", False)
        Me._confirmationSuccessFileName = DataHelper.TryGetValueFromDictionary(dictionary, "ConfirmationSuccessFileName", String.Empty)
        Me._confirmationError = DataHelper.TryGetValueFromDictionary(dictionary, "ConfirmationError", False)
        Me._confirmationErrorFileName = DataHelper.TryGetValueFromDictionary(dictionary, "ConfirmationErrorFileName", String.Empty)
        Me._createEmptyFiles = DataHelper.TryGetValueFromDictionary(dictionary, "CreateEmptyFiles", False)
        Me._archiveAfterSent = DataHelper.TryGetValueFromDictionary(dictionary, "ArchiveAfterSent", False)
        Me._autoStart = DataHelper.TryGetValueFromDictionary(dictionary, "AutoStart", False)
        Me._exportAllPendingDays = DataHelper.TryGetValueFromDictionary(dictionary, "ExportAllPendingDays", False)
        ' Date keys default to MxConstants.DATETIME_NULL, matching the reader path and Empty.
        Me._exportStartDate = DataHelper.TryGetValueFromDictionary(dictionary, "ExportStartDate", MxConstants.DATETIME_NULL)
        Me._exportEndDate = DataHelper.TryGetValueFromDictionary(dictionary, "ExportEndDate", MxConstants.DATETIME_NULL)
        Me._useManagerFrequency = DataHelper.TryGetValueFromDictionary(dictionary, "UseManagerFrequency", False)
        Me._concatenateAll = DataHelper.TryGetValueFromDictionary(dictionary, "ConcatenateAll", False)
        Me._concatenateAllXSLTManagerID = DataHelper.TryGetValueFromDictionary(dictionary, "ConcatenateAllXSLTManagerID", Int64.MinValue)
        Me._concatenateAllFileName = DataHelper.TryGetValueFromDictionary(dictionary, "ConcatenateAllFileName", String.Empty)
        Me._compressAll = DataHelper.TryGetValueFromDictionary(dictionary, "CompressAll", False)
        Me._compressAllFileName = DataHelper.TryGetValueFromDictionary(dictionary, "CompressAllFileName", String.Empty)
        Me._exportCurrentDay = DataHelper.TryGetValueFromDictionary(dictionary, "ExportCurrentDay", False)
        Me._overwriteExistingFiles = DataHelper.TryGetValueFromDictionary(dictionary, "OverwriteExistingFiles", False)
        Me._periodEndDateInFilename = DataHelper.TryGetValueFromDictionary(dictionary, "PeriodEndDateInFilename", False)
        ' Int16 keys default to Short.MinValue, keeping the field's Int16 type.
        Me._queueMessageType = DataHelper.TryGetValueFromDictionary(dictionary, "QueueMessageType", Short.MinValue)
        Me._queueMessageRetry = DataHelper.TryGetValueFromDictionary(dictionary, "QueueMessageRetry", Short.MinValue)
        Me._queueMessageRetryInterval = DataHelper.TryGetValueFromDictionary(dictionary, "QueueMessageRetryInterval", Int32.MinValue)
        Me._queueMessageDelay = DataHelper.TryGetValueFromDictionary(dictionary, "QueueMessageDelay", Int32.MinValue)
        Me._runFromExportQueue = DataHelper.TryGetValueFromDictionary(dictionary, "RunFromExportQueue", False)
        Me._exportDateRangeType = DataHelper.TryGetValueFromDictionary(dictionary, "ExportDateRangeType", Short.MinValue)
        Me._exportEntityID = DataHelper.TryGetValueFromDictionary(dictionary, "ExportEntityID", Int64.MinValue)
        Me._accSystemID = DataHelper.TryGetValueFromDictionary(dictionary, "AccSystemID", Int64.MinValue)
        Me._entityOwnershipID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityOwnershipID", Short.MinValue)
        Me._validateExportRule = DataHelper.TryGetValueFromDictionary(dictionary, "ValidateExportRule", False)
        Me._exportRuleName = DataHelper.TryGetValueFromDictionary(dictionary, "ExportRuleName", String.Empty)
        Me._overwriteQueueMessage = DataHelper.TryGetValueFromDictionary(dictionary, "OverwriteQueueMessage", False)
        Me._exportNonTradingDay = DataHelper.TryGetValueFromDictionary(dictionary, "ExportNonTradingDay", False)
        Me._integerKey = DataHelper.TryGetValueFromDictionary(dictionary, "IntegerKey", Int32.MinValue)
        Me._longKey = DataHelper.TryGetValueFromDictionary(dictionary, "LongKey", Int64.MinValue)
        ' StringKey defaults to String.Empty in both the reader and dictionary paths.
        Me._stringKey = DataHelper.TryGetValueFromDictionary(dictionary, "StringKey", String.Empty)
        Me._dontRunBeforeStoreClose = DataHelper.TryGetValueFromDictionary(dictionary, "DontRunBeforeStoreClose", False)
        Me._availableInMxConnect = DataHelper.TryGetValueFromDictionary(dictionary, "AvailableInMxConnect", False)
        Me._combineEntity = DataHelper.TryGetValueFromDictionary(dictionary, "CombineEntity", False)
        Me._combineStoreCustomFileName = DataHelper.TryGetValueFromDictionary(dictionary, "CombineStoreCustomFileName", String.Empty)
        Me._runOnQueueNumber = DataHelper.TryGetValueFromDictionary(dictionary, "RunOnQueueNumber", Int32.MinValue)
        ' As in the reader path, the explicit nullable type argument is required for the Nothing
        ' default to be typed.
        Me._runningOnQueueNumber = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Int32))(dictionary, "RunningOnQueueNumber", Nothing)
        Me._queueMessagePriority = DataHelper.TryGetValueFromDictionary(dictionary, "QueueMessagePriority", Int32.MinValue)
        Me._vendorID = DataHelper.TryGetValueFromDictionary(dictionary, "VendorID", Int64.MinValue)
        Me._performValidationBeforeQueueMessageCreated = DataHelper.TryGetValueFromDictionary(dictionary, "PerformValidationBeforeQueueMessageCreated", False)
    End Sub

    ''' <summary>
    ''' Performs a shallow copy creating a new XSLTExportTask from the specified entity.
    ''' </summary>
    Public Sub New(ByVal source As XSLTExportTask)
        ' Copies through the public setters, not the fields. Each value that differs from the new
        ' instance's starting state raises a change notification. For example, source.TaskNameId 5
        ' vs starting 0 notifies, while source.StringKey String.Empty vs the initializer's
        ' String.Empty does not. If the source is Nothing, the first line throws.
        Me.TaskNameId = source.TaskNameId
        ' All copied values are value types or strings, and strings are immutable, so the new
        ' instance shares no mutable state with the source for these properties.
        Me.TaskName = source.TaskName
        Me.TaskDescription = source.TaskDescription
        Me.ExportDestination = source.ExportDestination
        Me.ExportMissingDays = source.ExportMissingDays
        Me.Concatenation = source.Concatenation
        Me.ConcatenationXSLTManagerID = source.ConcatenationXSLTManagerID
        Me.ConcatenationFileName = source.ConcatenationFileName
        Me.Compression = source.Compression
        Me.CompressionFileName = source.CompressionFileName
        Me.ConfirmationSuccess = source.ConfirmationSuccess
        Me.ConfirmationSuccessFileName = source.ConfirmationSuccessFileName
        Me.ConfirmationError = source.ConfirmationError
        Me.ConfirmationErrorFileName = source.ConfirmationErrorFileName
        Me.CreateEmptyFiles = source.CreateEmptyFiles
        Me.ArchiveAfterSent = source.ArchiveAfterSent
        Me.AutoStart = source.AutoStart
        Me.ExportAllPendingDays = source.ExportAllPendingDays
        Me.ExportStartDate = source.ExportStartDate
        Me.ExportEndDate = source.ExportEndDate
        Me.UseManagerFrequency = source.UseManagerFrequency
        Me.ConcatenateAll = source.ConcatenateAll
        Me.ConcatenateAllXSLTManagerID = source.ConcatenateAllXSLTManagerID
        Me.ConcatenateAllFileName = source.ConcatenateAllFileName
        Me.CompressAll = source.CompressAll
        Me.CompressAllFileName = source.CompressAllFileName
        Me.ExportCurrentDay = source.ExportCurrentDay
        Me.OverwriteExistingFiles = source.OverwriteExistingFiles
        Me.PeriodEndDateInFilename = source.PeriodEndDateInFilename
        Me.QueueMessageType = source.QueueMessageType
        Me.QueueMessageRetry = source.QueueMessageRetry
        Me.QueueMessageRetryInterval = source.QueueMessageRetryInterval
        Me.QueueMessageDelay = source.QueueMessageDelay
        Me.RunFromExportQueue = source.RunFromExportQueue
        Me.ExportDateRangeType = source.ExportDateRangeType
        Me.ExportEntityID = source.ExportEntityID
        Me.AccSystemID = source.AccSystemID
        Me.EntityOwnershipID = source.EntityOwnershipID
        Me.ValidateExportRule = source.ValidateExportRule
        Me.ExportRuleName = source.ExportRuleName
        Me.OverwriteQueueMessage = source.OverwriteQueueMessage
        Me.ExportNonTradingDay = source.ExportNonTradingDay
        Me.IntegerKey = source.IntegerKey
        Me.LongKey = source.LongKey
        Me.StringKey = source.StringKey
        Me.DontRunBeforeStoreClose = source.DontRunBeforeStoreClose
        Me.AvailableInMxConnect = source.AvailableInMxConnect
        Me.CombineEntity = source.CombineEntity
        Me.CombineStoreCustomFileName = source.CombineStoreCustomFileName
        Me.RunOnQueueNumber = source.RunOnQueueNumber
        ' The nullable value copies as-is. Nothing on the source leaves the new instance's value
        ' unset and raises no notification.
        Me.RunningOnQueueNumber = source.RunningOnQueueNumber
        Me.QueueMessagePriority = source.QueueMessagePriority
        Me.VendorID = source.VendorID
        ' SendOutputTo and Destinations are not copied: the new instance has the default output
        ' type and an empty destination list on first read.
        Me.PerformValidationBeforeQueueMessageCreated = source.PerformValidationBeforeQueueMessageCreated
    End Sub
#End Region

#Region "Factory Methods"
    ''' <summary>
    ''' A Nothing value means the cache must be rebuilt on the next read of Items. Every setter
    ''' resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer away from this Dictionary property, a type it cannot
    ''' serialize. Each persisted value is exposed under its property name, boxed as it was when the
    ''' cache was last built.
    ''' </summary>
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilds only when a setter has cleared the cache or none exists yet. Otherwise the
            ' same dictionary object is returned, so repeated reads are cheap.
            If (_items Is Nothing) Then
                ' Dictionary.Add throws on a duplicate key, so every key in this block must be
                ' distinct. Adding a property with an existing name would break every Items read.
                _items = New Dictionary(Of String, Object)
                ' Reads fields, not properties, so overriding a property in a subclass does not
                ' change what is stored here.
                _items.Add("TaskNameId", Me._taskNameId)
                _items.Add("TaskName", Me._taskName)
                _items.Add("TaskDescription", Me._taskDescription)
                _items.Add("ExportDestination", Me._exportDestination)
                _items.Add("ExportMissingDays", Me._exportMissingDays)
                _items.Add("Concatenation", Me._concatenation)
                _items.Add("ConcatenationXSLTManagerID", Me._concatenationXSLTManagerID)
                _items.Add("ConcatenationFileName", Me._concatenationFileName)
                _items.Add("Compression", Me._compression)
                _items.Add("CompressionFileName", Me._compressionFileName)
                _items.Add("ConfirmationSuccess", Me._confirmationSuccess)
                _items.Add("ConfirmationSuccessFileName", Me._confirmationSuccessFileName)
                _items.Add("ConfirmationError", Me._confirmationError)
                _items.Add("ConfirmationErrorFileName", Me._confirmationErrorFileName)
                _items.Add("CreateEmptyFiles", Me._createEmptyFiles)
                _items.Add("ArchiveAfterSent", Me._archiveAfterSent)
                _items.Add("AutoStart", Me._autoStart)
                _items.Add("ExportAllPendingDays", Me._exportAllPendingDays)
                _items.Add("ExportStartDate", Me._exportStartDate)
                _items.Add("ExportEndDate", Me._exportEndDate)
                _items.Add("UseManagerFrequency", Me._useManagerFrequency)
                _items.Add("ConcatenateAll", Me._concatenateAll)
                _items.Add("ConcatenateAllXSLTManagerID", Me._concatenateAllXSLTManagerID)
                _items.Add("ConcatenateAllFileName", Me._concatenateAllFileName)
                _items.Add("CompressAll", Me._compressAll)
                _items.Add("CompressAllFileName", Me._compressAllFileName)
                _items.Add("ExportCurrentDay", Me._exportCurrentDay)
                _items.Add("OverwriteExistingFiles", Me._overwriteExistingFiles)
                _items.Add("PeriodEndDateInFilename", Me._periodEndDateInFilename)
                _items.Add("QueueMessageType", Me._queueMessageType)
                _items.Add("QueueMessageRetry", Me._queueMessageRetry)
                _items.Add("QueueMessageRetryInterval", Me._queueMessageRetryInterval)
                _items.Add("QueueMessageDelay", Me._queueMessageDelay)
                _items.Add("RunFromExportQueue", Me._runFromExportQueue)
                _items.Add("ExportDateRangeType", Me._exportDateRangeType)
                _items.Add("ExportEntityID", Me._exportEntityID)
                _items.Add("AccSystemID", Me._accSystemID)
                _items.Add("EntityOwnershipID", Me._entityOwnershipID)
                _items.Add("ValidateExportRule", Me._validateExportRule)
                _items.Add("ExportRuleName", Me._exportRuleName)
                _items.Add("OverwriteQueueMessage", Me._overwriteQueueMessage)
                _items.Add("ExportNonTradingDay", Me._exportNonTradingDay)
                _items.Add("IntegerKey", Me._integerKey)
                _items.Add("LongKey", Me._longKey)
                _items.Add("StringKey", Me._stringKey)
                _items.Add("DontRunBeforeStoreClose", Me._dontRunBeforeStoreClose)
                _items.Add("AvailableInMxConnect", Me._availableInMxConnect)
                _items.Add("CombineEntity", Me._combineEntity)
                _items.Add("CombineStoreCustomFileName", Me._combineStoreCustomFileName)
                _items.Add("RunOnQueueNumber", Me._runOnQueueNumber)
                ' A Nothing nullable is stored as a Nothing object, not as a boxed value with no
                ' value.
                _items.Add("RunningOnQueueNumber", Me._runningOnQueueNumber)
                _items.Add("QueueMessagePriority", Me._queueMessagePriority)
                _items.Add("VendorID", Me._vendorID)
                _items.Add("PerformValidationBeforeQueueMessageCreated", Me._performValidationBeforeQueueMessageCreated)
            End If
            ' The cached dictionary itself is returned, not a copy. Changes a caller makes to it
            ' persist until the next setter clears the cache, and they never flow back into the
            ' fields.
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Lazily creates and returns one shared instance whose properties hold the sentinel values.
    ''' Every read after the first returns the same object, so changing its properties changes what
    ''' every later caller of Empty sees.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As XSLTExportTask
        Get
            ' The instance is built once and kept in the shared _empty field. There is no lock
            ' around this check.
            If (_empty Is Nothing) Then
                ' Built with the parameterless constructor and then filled through setters, so
                ' each assignment below that differs from the initial state raises a change
                ' notification on this private instance.
                Dim emptyInstance As New XSLTExportTask
                With emptyInstance
                    ' The sentinels match the reader constructor's defaults, so a record read with
                    ' no values compares equal, property by property, to Empty.
                    .TaskNameId = Int32.MinValue
                    ' String properties are set to String.Empty, not Nothing. This matches the
                    ' dictionary path's defaults rather than the reader path's.
                    .TaskName = String.Empty
                    .TaskDescription = String.Empty
                    .ExportDestination = String.Empty
                    .ExportMissingDays = False
                    .Concatenation = False
                    .ConcatenationXSLTManagerID = Int64.MinValue
                    .ConcatenationFileName = String.Empty
                    .Compression = False
                    .CompressionFileName = String.Empty
                    .ConfirmationSuccess = False
                    .ConfirmationSuccessFileName = String.Empty
                    .ConfirmationError = False
                    .ConfirmationErrorFileName = String.Empty
                    .CreateEmptyFiles = False
                    .ArchiveAfterSent = False
                    .AutoStart = False
                    .ExportAllPendingDays = False
                    ' Uses the same DATETIME_NULL sentinel as both loading constructors.
                    .ExportStartDate = MxConstants.DATETIME_NULL
                    .ExportEndDate = MxConstants.DATETIME_NULL
                    .UseManagerFrequency = False
                    .ConcatenateAll = False
                    .ConcatenateAllXSLTManagerID = Int64.MinValue
                    .ConcatenateAllFileName = String.Empty
                    .CompressAll = False
                    .CompressAllFileName = String.Empty
                    .ExportCurrentDay = False
                    .OverwriteExistingFiles = False
                    .PeriodEndDateInFilename = False
                    .QueueMessageType = Short.MinValue
                    .QueueMessageRetry = Short.MinValue
                    .QueueMessageRetryInterval = Int32.MinValue
                    .QueueMessageDelay = Int32.MinValue
                    .RunFromExportQueue = False
                    .ExportDateRangeType = Short.MinValue
                    .ExportEntityID = Int64.MinValue
                    .AccSystemID = Int64.MinValue
                    .EntityOwnershipID = Short.MinValue
                    .ValidateExportRule = False
                    .ExportRuleName = String.Empty
                    .OverwriteQueueMessage = False
                    .ExportNonTradingDay = False
                    .IntegerKey = Int32.MinValue
                    .LongKey = Int64.MinValue
                    .StringKey = String.Empty
                    .DontRunBeforeStoreClose = False
                    .AvailableInMxConnect = False
                    .CombineEntity = False
                    .CombineStoreCustomFileName = String.Empty
                    .RunOnQueueNumber = Int32.MinValue
                    ' Matches the field's starting state, so this assignment raises no
                    ' notification.
                    .RunningOnQueueNumber = Nothing
                    .QueueMessagePriority = Int32.MinValue
                    .VendorID = Int64.MinValue
                    .PerformValidationBeforeQueueMessageCreated = False
                End With
                ' The shared field is assigned only after every property is set, so a caller never
                ' receives a partly filled instance from this path.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every call, listing the 54 persisted properties in the same order
    ''' as the fields and Items. GetProperty returns Nothing for a name with no matching public
    ''' property, so a rename that misses these strings adds a Nothing entry without any error.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim props As New PropertyInfoCollection
        With GetType(XSLTExportTask)
            ' Properties are looked up by literal name. Each string here must match a property
            ' declared above exactly.
            props.Add(.GetProperty("TaskNameId"))
            props.Add(.GetProperty("TaskName"))
            props.Add(.GetProperty("TaskDescription"))
            props.Add(.GetProperty("ExportDestination"))
            props.Add(.GetProperty("ExportMissingDays"))
            props.Add(.GetProperty("Concatenation"))
            props.Add(.GetProperty("ConcatenationXSLTManagerID"))
            props.Add(.GetProperty("ConcatenationFileName"))
            props.Add(.GetProperty("Compression"))
            props.Add(.GetProperty("CompressionFileName"))
            props.Add(.GetProperty("ConfirmationSuccess"))
            props.Add(.GetProperty("ConfirmationSuccessFileName"))
            props.Add(.GetProperty("ConfirmationError"))
            props.Add(.GetProperty("ConfirmationErrorFileName"))
            props.Add(.GetProperty("CreateEmptyFiles"))
            props.Add(.GetProperty("ArchiveAfterSent"))
            props.Add(.GetProperty("AutoStart"))
            props.Add(.GetProperty("ExportAllPendingDays"))
            props.Add(.GetProperty("ExportStartDate"))
            props.Add(.GetProperty("ExportEndDate"))
            props.Add(.GetProperty("UseManagerFrequency"))
            props.Add(.GetProperty("ConcatenateAll"))
            props.Add(.GetProperty("ConcatenateAllXSLTManagerID"))
            props.Add(.GetProperty("ConcatenateAllFileName"))
            props.Add(.GetProperty("CompressAll"))
            props.Add(.GetProperty("CompressAllFileName"))
            props.Add(.GetProperty("ExportCurrentDay"))
            props.Add(.GetProperty("OverwriteExistingFiles"))
            props.Add(.GetProperty("PeriodEndDateInFilename"))
            props.Add(.GetProperty("QueueMessageType"))
            props.Add(.GetProperty("QueueMessageRetry"))
            props.Add(.GetProperty("QueueMessageRetryInterval"))
            props.Add(.GetProperty("QueueMessageDelay"))
            props.Add(.GetProperty("RunFromExportQueue"))
            props.Add(.GetProperty("ExportDateRangeType"))
            props.Add(.GetProperty("ExportEntityID"))
            props.Add(.GetProperty("AccSystemID"))
            props.Add(.GetProperty("EntityOwnershipID"))
            props.Add(.GetProperty("ValidateExportRule"))
            props.Add(.GetProperty("ExportRuleName"))
            props.Add(.GetProperty("OverwriteQueueMessage"))
            props.Add(.GetProperty("ExportNonTradingDay"))
            props.Add(.GetProperty("IntegerKey"))
            props.Add(.GetProperty("LongKey"))
            props.Add(.GetProperty("StringKey"))
            props.Add(.GetProperty("DontRunBeforeStoreClose"))
            props.Add(.GetProperty("AvailableInMxConnect"))
            props.Add(.GetProperty("CombineEntity"))
            props.Add(.GetProperty("CombineStoreCustomFileName"))
            props.Add(.GetProperty("RunOnQueueNumber"))
            props.Add(.GetProperty("RunningOnQueueNumber"))
            props.Add(.GetProperty("QueueMessagePriority"))
            props.Add(.GetProperty("VendorID"))
            props.Add(.GetProperty("PerformValidationBeforeQueueMessageCreated"))
        End With
        ' The caller gets its own collection, so adding to or removing from it does not affect
        ' later calls.
        Return props
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, which already mirrors the columns the reader
    ''' constructor reads.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
    ''' <summary>
    ''' Backing field for Empty. Being Shared, it belongs to the type, not to any instance, and is
    ''' never reset once assigned.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As XSLTExportTask
    ''' <summary>
    ''' Backing field for Destinations. It is left Nothing until the getter first creates a list.
    ''' </summary>
    Private _destinations As IList(Of XsltExportDestination)
#End Region

    ''' <summary>
    ''' Not part of the persisted set: no constructor loads it, and it is absent from Items, Empty
    ''' and PropertyInformation.
    ''' </summary>
    Private _SendOutputTo As XsltExportOutputType

    ''' <summary>
    ''' Plain property with no change detection. Writing it raises no notification and does not
    ''' clear the Items cache.
    ''' </summary>
    Public Property SendOutputTo() As XsltExportOutputType
        Get
            Return _SendOutputTo
        End Get
        Set(value As XsltExportOutputType)
            ' Stored unconditionally, even when the value is unchanged.
            _SendOutputTo = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the collection of destinations that this XSLT export task
    ''' is exported to.
    ''' </summary>
    Public Property Destinations() As IList(Of XsltExportDestination)
        Get
            ' Lazily creates an empty list on the first read, so callers can add destinations
            ' without a Nothing check.
            If (_destinations Is Nothing) Then
                ' If the setter stored Nothing, the next read replaces it with a fresh empty list
                ' rather than returning Nothing.
                _destinations = New List(Of XsltExportDestination)
            End If
            Return _destinations
        End Get
        Set(value As IList(Of XsltExportDestination))
            ' Stores the caller's list itself, so later changes the caller makes to that list show
            ' up here. Like SendOutputTo, this setter raises no notification and leaves Items
            ' untouched.
            _destinations = value
        End Set
    End Property
End Class

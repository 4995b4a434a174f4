' Holds one set of monthly loyalty figures: three fiscal strings, an as-of date and eight counts.
' It also defines a list type that holds many such sets. An entity can be filled from explicit
' arguments, a DataRow, the current row of an IDataReader, an IDictionary or another instance, and
' the data-source constructors give DataHelper a fallback for each field. Every setter raises
' change notification through EntityBase and drops the cached Items dictionary, which the Items
' getter rebuilds on its next read. The list builds entities by advancing a reader or walking a
' DataTable, and can expose itself as a reader using the property set from
' ReaderPropertyInformation.
Option Strict On
Option Explicit On

Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace Loyalty

    ''' <summary>
    ''' Entity whose values live in private backing fields behind overridable properties. The Items
    ''' dictionary mirrors those values by property name for code working against EntityBase, and
    ''' Empty supplies a shared placeholder instance.
    ''' </summary>
    <Serializable()> _
    Public Class LoyaltyMonthlyTracking
        Inherits EntityBase

#Region "Properties"
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _fiscalYear As String
        Public Overridable Property FiscalYear() As String
            Get
                Return _fiscalYear
            End Get
            Set(ByVal value As String)
                ' Change test for a reference value: it fires when the value goes from Nothing to
                ' text, from text to Nothing, or to different text by Equals. AndAlso binds
                ' tighter than OrElse, so each clause is one case. Assigning the same text again
                ' raises no event and keeps the cached Items.
                If _fiscalYear Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _fiscalYear.Equals(value)) OrElse (value Is Nothing AndAlso _fiscalYear IsNot Nothing) Then
                    _fiscalYear = value
                    ' Clears the cached Items snapshot so the next read of Items rebuilds it with
                    ' the new value; without this, Items would keep returning the old value. Every
                    ' setter in this class does the same.
                    _items = Nothing
                    MyBase.OnPropertyChanged("FiscalYear")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _fiscalQuarter As String
        Public Overridable Property FiscalQuarter() As String
            Get
                Return _fiscalQuarter
            End Get
            Set(ByVal value As String)
                If _fiscalQuarter Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _fiscalQuarter.Equals(value)) OrElse (value Is Nothing AndAlso _fiscalQuarter IsNot Nothing) Then
                    _fiscalQuarter = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("FiscalQuarter")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _fiscalYPWD As String
        Public Overridable Property FiscalYPWD() As String
            Get
                Return _fiscalYPWD
            End Get
            Set(ByVal value As String)
                If _fiscalYPWD Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _fiscalYPWD.Equals(value)) OrElse (value Is Nothing AndAlso _fiscalYPWD IsNot Nothing) Then
                    _fiscalYPWD = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("FiscalYPWD")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _asOfDate As Date
        Public Overridable Property AsOfDate() As Date
            Get
                Return _asOfDate
            End Get
            Set(ByVal value As Date)
                ' CObj boxes the value type, and a boxed value is never Nothing, so the Nothing
                ' clauses are always false and only Equals decides. For example, assigning the
                ' date AsOfDate already holds raises nothing. The same holds for every Long
                ' property below.
                If CObj(_asOfDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _asOfDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_asOfDate) IsNot Nothing) Then
                    _asOfDate = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("AsOfDate")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _loyaltyRewardsEarned As Long
        Public Overridable Property LoyaltyRewardsEarned() As Long
            Get
                Return _loyaltyRewardsEarned
            End Get
            Set(ByVal value As Long)
                If CObj(_loyaltyRewardsEarned) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _loyaltyRewardsEarned.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_loyaltyRewardsEarned) IsNot Nothing) Then
                    _loyaltyRewardsEarned = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("LoyaltyRewardsEarned")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _loyaltyRewardsExpired As Long
        Public Overridable Property LoyaltyRewardsExpired() As Long
            Get
                Return _loyaltyRewardsExpired
            End Get
            Set(ByVal value As Long)
                If CObj(_loyaltyRewardsExpired) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _loyaltyRewardsExpired.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_loyaltyRewardsExpired) IsNot Nothing) Then
                    _loyaltyRewardsExpired = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("LoyaltyRewardsExpired")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _loyaltyRewardsRedeemed As Long
        Public Overridable Property LoyaltyRewardsRedeemed() As Long
            Get
                Return _loyaltyRewardsRedeemed
            End Get
            Set(ByVal value As Long)
                If CObj(_loyaltyRewardsRedeemed) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _loyaltyRewardsRedeemed.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_loyaltyRewardsRedeemed) IsNot Nothing) Then
                    _loyaltyRewardsRedeemed = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("LoyaltyRewardsRedeemed")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _totalGoldVisits As Long
        Public Overridable Property TotalGoldVisits() As Long
            Get
                Return _totalGoldVisits
            End Get
            Set(ByVal value As Long)
                If CObj(_totalGoldVisits) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _totalGoldVisits.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalGoldVisits) IsNot Nothing) Then
                    _totalGoldVisits = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("TotalGoldVisits")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _totalGreenVisits As Long
        Public Overridable Property TotalGreenVisits() As Long
            Get
                Return _totalGreenVisits
            End Get
            Set(ByVal value As Long)
                If CObj(_totalGreenVisits) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _totalGreenVisits.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalGreenVisits) IsNot Nothing) Then
                    _totalGreenVisits = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("TotalGreenVisits")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _totalBlackVisits As Long
        Public Overridable Property TotalBlackVisits() As Long
            Get
                Return _totalBlackVisits
            End Get
            Set(ByVal value As Long)
                If CObj(_totalBlackVisits) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _totalBlackVisits.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalBlackVisits) IsNot Nothing) Then
                    _totalBlackVisits = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("TotalBlackVisits")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _rewardYetToEarn As Long = 0
        Public Overridable Property RewardYetToEarn() As Long
            Get
                Return _rewardYetToEarn
            End Get
            Set(ByVal value As Long)
                If CObj(_rewardYetToEarn) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _rewardYetToEarn.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_rewardYetToEarn) IsNot Nothing) Then
                    _rewardYetToEarn = value
                    _items = Nothing
                    MyBase.OnPropertyChanged("RewardYetToEarn")
                End If
            End Set
        End Property

#End Region

#Region "Constructors"
        ''' <summary>
        ''' Leaves the strings Nothing, AsOfDate at Date's default and the counts at 0, which
        ''' differs from the values Empty assigns.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New( _
                        ByVal fiscalYear As String, _
                        ByVal fiscalQuarter As String, _
                        ByVal fiscalYPWD As String, _
                        ByVal asOfDate As Date, _
                        ByVal loyaltyRewardsEarned As Long, _
                        ByVal loyaltyRewardsExpired As Long, _
                        ByVal loyaltyRewardsRedeemed As Long, _
                        ByVal totalGoldVisits As Long, _
                        ByVal totalGreenVisits As Long, _
                        ByVal totalBlackVisits As Long, _
                        ByVal rewardYetToEarn As Long _
                      )
            ' Writes the backing fields directly, so no PropertyChanged is raised and _items stays
            ' Nothing until Items is first read.
            Me._fiscalYear = fiscalYear
            Me._fiscalQuarter = fiscalQuarter
            Me._fiscalYPWD = fiscalYPWD
            Me._asOfDate = asOfDate
            Me._loyaltyRewardsEarned = loyaltyRewardsEarned
            Me._loyaltyRewardsExpired = loyaltyRewardsExpired
            Me._loyaltyRewardsRedeemed = loyaltyRewardsRedeemed
            Me._totalGoldVisits = totalGoldVisits
            Me._totalGreenVisits = totalGreenVisits
            Me._totalBlackVisits = totalBlackVisits
            Me._rewardYetToEarn = rewardYetToEarn
        End Sub

        ''' <summary>
        ''' Reads columns by name from the row. The third argument is the fallback handed to
        ''' DataHelper: Nothing for the strings, MxConstants.DATETIME_NULL for the date,
        ''' Long.MinValue for most counts and 0 for RewardYetToEarn.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            _fiscalYear = DataHelper.TryGetValueFromRow(row, "FiscalYear", CType(Nothing, String))
            _fiscalQuarter = DataHelper.TryGetValueFromRow(row, "FiscalQuarter", CType(Nothing, String))
            _fiscalYPWD = DataHelper.TryGetValueFromRow(row, "FiscalYPWD", CType(Nothing, String))
            _asOfDate = DataHelper.TryGetValueFromRow(row, "AsOfDate", MxConstants.DATETIME_NULL)
            _loyaltyRewardsEarned = DataHelper.TryGetValueFromRow(row, "LoyaltyRewardsEarned", Long.MinValue)
            _loyaltyRewardsExpired = DataHelper.TryGetValueFromRow(row, "LoyaltyRewardsExpired", Long.MinValue)
            _loyaltyRewardsRedeemed = DataHelper.TryGetValueFromRow(row, "LoyaltyRewardsRedeemed", Long.MinValue)
            _totalGoldVisits = DataHelper.TryGetValueFromRow(row, "TotalGoldVisits", Long.MinValue)
            _totalGreenVisits = DataHelper.TryGetValueFromRow(row, "TotalGreenVisits", Long.MinValue)
            _totalBlackVisits = DataHelper.TryGetValueFromRow(row, "TotalBlackVisits", Long.MinValue)
            _rewardYetToEarn = DataHelper.TryGetValueFromRow(row, "RewardYetToEarn", CType(0, Long))
        End Sub

        ''' <summary>
        ''' Closes the reader after taking one row, so use the two-argument form when more rows must
        ''' be read from the same reader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Takes values from whatever row the reader is positioned on and never calls Read itself;
        ''' the list constructor advances the reader before each call. Fallbacks match the DataRow
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _fiscalYear = DataHelper.TryGetValueFromReader(reader, "FiscalYear", CType(Nothing, String))
            _fiscalQuarter = DataHelper.TryGetValueFromReader(reader, "FiscalQuarter", CType(Nothing, String))
            _fiscalYPWD = DataHelper.TryGetValueFromReader(reader, "FiscalYPWD", CType(Nothing, String))
            _asOfDate = DataHelper.TryGetValueFromReader(reader, "AsOfDate", MxConstants.DATETIME_NULL)
            _loyaltyRewardsEarned = DataHelper.TryGetValueFromReader(reader, "LoyaltyRewardsEarned", Long.MinValue)
            _loyaltyRewardsExpired = DataHelper.TryGetValueFromReader(reader, "LoyaltyRewardsExpired", Long.MinValue)
            _loyaltyRewardsRedeemed = DataHelper.TryGetValueFromReader(reader, "LoyaltyRewardsRedeemed", Long.MinValue)
            _totalGoldVisits = DataHelper.TryGetValueFromReader(reader, "TotalGoldVisits", Long.MinValue)
            _totalGreenVisits = DataHelper.TryGetValueFromReader(reader, "TotalGreenVisits", Long.MinValue)
            _totalBlackVisits = DataHelper.TryGetValueFromReader(reader, "TotalBlackVisits", Long.MinValue)
            _rewardYetToEarn = DataHelper.TryGetValueFromReader(reader, "RewardYetToEarn", CType(0, Long))

            ' The list passes False here. With True, the reader would be closed after the first
            ' row and the list's loop could not read further rows.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Unlike the row and reader constructors, string fields fall back to String.Empty rather
        ''' than Nothing. An entity built from a dictionary can therefore report empty text where a
        ''' reader-built one reports Nothing.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _fiscalYear = DataHelper.TryGetValueFromDictionary(dictionary, "FiscalYear", String.Empty)
            _fiscalQuarter = DataHelper.TryGetValueFromDictionary(dictionary, "FiscalQuarter", String.Empty)
            _fiscalYPWD = DataHelper.TryGetValueFromDictionary(dictionary, "FiscalYPWD", String.Empty)
            _asOfDate = DataHelper.TryGetValueFromDictionary(dictionary, "AsOfDate", MxConstants.DATETIME_NULL)
            _loyaltyRewardsEarned = DataHelper.TryGetValueFromDictionary(dictionary, "LoyaltyRewardsEarned", Long.MinValue)
            _loyaltyRewardsExpired = DataHelper.TryGetValueFromDictionary(dictionary, "LoyaltyRewardsExpired", Long.MinValue)
            _loyaltyRewardsRedeemed = DataHelper.TryGetValueFromDictionary(dictionary, "LoyaltyRewardsRedeemed", Long.MinValue)
            _totalGoldVisits = DataHelper.TryGetValueFromDictionary(dictionary, "TotalGoldVisits", Long.MinValue)
            _totalGreenVisits = DataHelper.TryGetValueFromDictionary(dictionary, "TotalGreenVisits", Long.MinValue)
            _totalBlackVisits = DataHelper.TryGetValueFromDictionary(dictionary, "TotalBlackVisits", Long.MinValue)
            _rewardYetToEarn = DataHelper.TryGetValueFromDictionary(dictionary, "RewardYetToEarn", CType(0, Long))
        End Sub

        ''' <summary>
        ''' Copies through the public setters, so each value that differs from a new instance's
        ''' defaults raises PropertyChanged, and any subclass override of a setter runs. For
        ''' example, a source TotalGoldVisits of 5 raises it for TotalGoldVisits, while a source
        ''' value of 0 raises nothing.
        ''' </summary>
        Public Sub New(ByVal source As [LoyaltyMonthlyTracking])
            Me.FiscalYear = source.FiscalYear
            Me.FiscalQuarter = source.FiscalQuarter
            Me.FiscalYPWD = source.FiscalYPWD
            Me.AsOfDate = source.AsOfDate
            Me.LoyaltyRewardsEarned = source.LoyaltyRewardsEarned
            Me.LoyaltyRewardsExpired = source.LoyaltyRewardsExpired
            Me.LoyaltyRewardsRedeemed = source.LoyaltyRewardsRedeemed
            Me.TotalGoldVisits = source.TotalGoldVisits
            Me.TotalGreenVisits = source.TotalGreenVisits
            Me.TotalBlackVisits = source.TotalBlackVisits
            Me.RewardYetToEarn = source.RewardYetToEarn
        End Sub

#End Region

#Region "Custom Properties"
        ''' <summary>
        ''' Lazy cache of field values keyed by property name. Setters replace it with Nothing
        ''' rather than editing it, so anyone holding an earlier dictionary keeps the old snapshot.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built once after each change. Keys match the property names, so a new property
                ' needs an entry here as well as in the constructors and in PropertyInformation.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("FiscalYear", _fiscalYear)
                    _items.Add("FiscalQuarter", _fiscalQuarter)
                    _items.Add("FiscalYPWD", _fiscalYPWD)
                    _items.Add("AsOfDate", _asOfDate)
                    _items.Add("LoyaltyRewardsEarned", _loyaltyRewardsEarned)
                    _items.Add("LoyaltyRewardsExpired", _loyaltyRewardsExpired)
                    _items.Add("LoyaltyRewardsRedeemed", _loyaltyRewardsRedeemed)
                    _items.Add("TotalGoldVisits", _totalGoldVisits)
                    _items.Add("TotalGreenVisits", _totalGreenVisits)
                    _items.Add("TotalBlackVisits", _totalBlackVisits)
                    _items.Add("RewardYetToEarn", _rewardYetToEarn)
                End If
                Return _items
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As LoyaltyMonthlyTracking
        ''' <summary>
        ''' Returns one shared instance created on first use, so every caller gets the same object;
        ''' assigning to its properties changes what later callers of Empty see.
        ''' </summary>
        Public Shared ReadOnly Property [Empty]() As LoyaltyMonthlyTracking
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New LoyaltyMonthlyTracking
                    emptyInstance.FiscalYear = String.Empty
                    emptyInstance.FiscalQuarter = String.Empty
                    emptyInstance.FiscalYPWD = String.Empty
                    emptyInstance.AsOfDate = MxConstants.DATETIME_NULL
                    emptyInstance.LoyaltyRewardsEarned = Long.MinValue
                    emptyInstance.LoyaltyRewardsExpired = Long.MinValue
                    emptyInstance.LoyaltyRewardsRedeemed = Long.MinValue
                    emptyInstance.TotalGoldVisits = Long.MinValue
                    emptyInstance.TotalGreenVisits = Long.MinValue
                    emptyInstance.TotalBlackVisits = Long.MinValue
                    ' RewardYetToEarn stays 0 here, matching its fallback in the data
                    ' constructors, while the other counts use Long.MinValue.
                    emptyInstance.RewardYetToEarn = CType(0, Long)
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region " Property Information"

        ''' <summary>
        ''' Builds a new collection on each call, listing properties in the same order as Items.
        ''' t.GetProperty returns Nothing for a name with no matching public property, so renaming a
        ''' property means renaming it here too.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim info As New RENVATEC.Utilities.PropertyInfoCollection()
            Dim t As Type = GetType(LoyaltyMonthlyTracking)

            info.Add(t.GetProperty("FiscalYear"))
            info.Add(t.GetProperty("FiscalQuarter"))
            info.Add(t.GetProperty("FiscalYPWD"))
            info.Add(t.GetProperty("AsOfDate"))
            info.Add(t.GetProperty("LoyaltyRewardsEarned"))
            info.Add(t.GetProperty("LoyaltyRewardsExpired"))
            info.Add(t.GetProperty("LoyaltyRewardsRedeemed"))
            info.Add(t.GetProperty("TotalGoldVisits"))
            info.Add(t.GetProperty("TotalGreenVisits"))
            info.Add(t.GetProperty("TotalBlackVisits"))
            info.Add(t.GetProperty("RewardYetToEarn"))

            Return info
        End Function


        ''' <summary>
        ''' Assigning to the function name sets the return value. The result is the same property
        ''' set as PropertyInformation, which CreateReader hands to the reader it builds.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ReaderPropertyInformation = PropertyInformation()
        End Function

#End Region

    End Class

    ''' <summary>
    ''' List of monthly tracking entities, with helpers to load from a reader or DataTable, convert
    ''' to an EntityBase list, expose itself as a reader and copy item by item.
    ''' </summary>
    <Serializable()> _
    Public Class LoyaltyMonthlyTrackingList
        Inherits List(Of LoyaltyMonthlyTracking)
#Region "Constructors"
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Copies the references from collection, so the entities themselves are shared with the
        ''' source.
        ''' </summary>
        Public Sub New(ByVal collection As IEnumerable(Of LoyaltyMonthlyTracking))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads rows until Read returns False, building each entity with closeAfterRead False so
        ''' the entity constructor leaves the reader open for the next row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read()
                    Me.Add(New LoyaltyMonthlyTracking(reader, False))
                End While
            Finally
                ' Runs even when Read or a constructor throws. Checking IsClosed first skips a
                ' reader that is already closed, and with closeAfterRead False the caller keeps
                ' the reader open.
                If reader.IsClosed = False Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub
        ''' <summary>
        ''' One entity per row, in table order, built with the DataRow constructor and its
        ''' fallbacks.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Me.Add(New LoyaltyMonthlyTracking(row))
            Next
        End Sub

#End Region

#Region " Functionality "

        ''' <summary>
        ''' The new list holds the same entity objects, typed as EntityBase. Edits to an entity show
        ''' in both lists, while adding or removing items affects only one.
        ''' </summary>
        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            Dim baseList As New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
            Return baseList
        End Function

        ''' <summary>
        ''' Passes this list and the property set from ReaderPropertyInformation to
        ''' MxBusinessObjectDataReader, so the reader's fields follow the order listed in
        ''' PropertyInformation.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltyMonthlyTracking)
            Return New MxBusinessObjectDataReader(Of LoyaltyMonthlyTracking)(Me, LoyaltyMonthlyTracking.ReaderPropertyInformation())
        End Function
        ''' <summary>
        ''' Each item is rebuilt by the copy constructor, so editing entities in the copy leaves the
        ''' originals untouched. String values are shared, which has no effect because strings
        ''' cannot change.
        ''' </summary>
        Public Function Copy() As LoyaltyMonthlyTrackingList
            Dim newList As New LoyaltyMonthlyTrackingList()
            For Each item As LoyaltyMonthlyTracking In Me
                newList.Add(New LoyaltyMonthlyTracking(item))
            Next
            Return newList
        End Function
#End Region

    End Class

End Namespace

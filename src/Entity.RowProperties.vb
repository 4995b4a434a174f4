' Keeps the row values of Entity as change-tracked properties, each backed by its own field. Every
' setter compares the incoming value with the stored one and, only when they differ, stores it,
' sets the shared _items cache to Nothing and calls OnPropertyChanged with the property's own
' name, in that order. String properties compare with String.Equals after null checks, so Nothing
' and a non-null string always count as different. Value-type properties box both sides with CObj
' and compare with their own type's Equals. No setter checks ranges, formats or links between
' fields; any value of the declared type is accepted.
Imports Brinofen.Common.Domain

Partial Public Class Entity
    Inherits EntityBase
#Region "'Entity' ROW PROPERTIES"

    '* aBN
    Public Overridable Property ABN() As String
        Get
            ' Returns the field as it stands, Nothing included if Nothing was last stored. Reading
            ' changes no state and raises nothing.
            Return _aBN
        End Get
        Set(ByVal Value As String)
            ' The tests are ordered so Equals is only called on a non-null _aBN. Both Nothing is
            ' caught first, and the second test checks _aBN IsNot Nothing before calling
            ' _aBN.Equals, so a Nothing field cannot throw NullReferenceException here.
            If _aBN Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _aBN IsNot Nothing AndAlso _
               _aBN.Equals(Value) Then
                ' nothing changed
            Else
                ' Reached when exactly one side is Nothing or the texts differ. String.Equals is
                ' ordinal and case-sensitive, so replacing "abc" with "ABC" stores the new text
                ' and notifies.
                _aBN = Value
                ' The name passed matches the property name exactly. Renaming one without the
                ' other leaves listeners watching a name that is never raised.
                ' _items is cleared only on a real change, and before OnPropertyChanged
                ' runs. Code run by the notification sees the new values in Items, and a
                ' "nothing changed" path leaves the cache as it was.
                _items = Nothing
                OnPropertyChanged("ABN")
            End If
        End Set
    End Property

    '* legalOwner
    Public Overridable Property LegalOwner() As String
        Get
            ' Hands back exactly the string last stored. Nothing on the way in or out trims it or
            ' changes its case.
            Return _legalOwner
        End Get
        Set(ByVal Value As String)
            ' Assigning Nothing over a non-null LegalOwner fails both no-change tests, because the
            ' second needs Value IsNot Nothing. Clearing the value therefore counts as a change
            ' and notifies.
            If _legalOwner Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _legalOwner IsNot Nothing AndAlso _
               _legalOwner.Equals(Value) Then
                ' nothing changed
            Else
                _legalOwner = Value
                _items = Nothing
                ' The literal must match the property name character for character. A typo still
                ' compiles, but the notification goes out under a name no property has.
                OnPropertyChanged("LegalOwner")
            End If
        End Set
    End Property

    '* FirstName
    Public Overridable Property FirstName() As String
        Get
            Return _firstName
        End Get
        Set(ByVal Value As String)
            ' Two separate string instances holding the same characters compare equal, because
            ' String.Equals compares content and not references. Setting FirstName to a freshly
            ' built copy of the same text does nothing.
            If _firstName Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _firstName IsNot Nothing AndAlso _
               _firstName.Equals(Value) Then
                ' nothing changed
            Else
                ' The property is Overridable. A derived class that overrides FirstName without
                ' calling MyBase.FirstName skips this assignment, the cache reset and the
                ' notification all together.
                _firstName = Value
                _items = Nothing
                OnPropertyChanged("FirstName")
            End If
        End Set
    End Property

    '* LastName
    Public Overridable Property LastName() As String
        Get
            Return _lastName
        End Get
        Set(ByVal Value As String)
            ' Comparison is character by character, so spaces count. Setting "abc " over "abc" is
            ' a change that stores the padded text, resets _items and notifies.
            If _lastName Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _lastName IsNot Nothing AndAlso _
               _lastName.Equals(Value) Then
                ' nothing changed
            Else
                ' Stored exactly as passed. This setter does no trimming and no length or content
                ' check.
                _lastName = Value
                _items = Nothing
                OnPropertyChanged("LastName")
            End If
        End Set
    End Property

    '* Contact_Phone
    Public Overridable Property Contact_Phone() As String
        Get
            Return _contact_Phone
        End Get
        Set(ByVal Value As String)
            ' The value is text, so leading zeros, spaces and punctuation are kept as given. Two
            ' spellings of the same digits, such as "0123 456" and "0123456", are different values
            ' and trigger a change.
            If _contact_Phone Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _contact_Phone IsNot Nothing AndAlso _
               _contact_Phone.Equals(Value) Then
                ' nothing changed
            Else
                ' Any string, or Nothing, is accepted. The only effect of the value's content is
                ' on the equality test above.
                _contact_Phone = Value
                _items = Nothing
                OnPropertyChanged("Contact_Phone")
            End If
        End Set
    End Property

    '* Contact_Fax
    Public Overridable Property Contact_Fax() As String
        Get
            Return _contact_Fax
        End Get
        Set(ByVal Value As String)
            ' The ordinal test sees Unicode code units. A precomposed accented letter and the same
            ' letter followed by a combining mark differ, so swapping one form for the other
            ' notifies.
            If _contact_Fax Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _contact_Fax IsNot Nothing AndAlso _
               _contact_Fax.Equals(Value) Then
                ' nothing changed
            Else
                _contact_Fax = Value
                _items = Nothing
                OnPropertyChanged("Contact_Fax")
            End If
        End Set
    End Property

    '* Contact_Email
    Public Overridable Property Contact_Email() As String
        Get
            ' Case matters in this comparison. Changing only the letter case of Contact_Email
            ' stores the new text, resets _items and notifies.
            Return _contact_Email
        End Get
        Set(ByVal Value As String)
            If _contact_Email Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _contact_Email IsNot Nothing AndAlso _
               _contact_Email.Equals(Value) Then
                ' nothing changed
            Else
                _contact_Email = Value
                _items = Nothing
                OnPropertyChanged("Contact_Email")
            End If
        End Set
    End Property

    '* Contact_Mobile
    Public Overridable Property Contact_Mobile() As String
        Get
            Return _contact_Mobile
        End Get
        Set(ByVal Value As String)
            ' Setting Contact_Mobile to the text it already holds takes the second no-change
            ' branch. Nothing is assigned, _items keeps its cache and no notification is raised.
            If _contact_Mobile Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _contact_Mobile IsNot Nothing AndAlso _
               _contact_Mobile.Equals(Value) Then
                ' nothing changed
            Else
                _contact_Mobile = Value
                _items = Nothing
                OnPropertyChanged("Contact_Mobile")
            End If
        End Set
    End Property

    '* FirstName1
    Public Overridable Property FirstName1() As String
        Get
            Return _firstName1
        End Get
        Set(ByVal Value As String)
            ' FirstName1 has its own field and is compared only with itself. Changing it leaves
            ' FirstName untouched, though both reset the same _items cache.
            If _firstName1 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _firstName1 IsNot Nothing AndAlso _
               _firstName1.Equals(Value) Then
                ' nothing changed
            Else
                _firstName1 = Value
                _items = Nothing
                OnPropertyChanged("FirstName1")
            End If
        End Set
    End Property

    '* LastName1
    Public Overridable Property LastName1() As String
        Get
            Return _lastName1
        End Get
        Set(ByVal Value As String)
            ' The numbered sets 1, 2 and 3 have separate backing fields. The only state these
            ' setters share is _items, which a real change to any of them resets.
            If _lastName1 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _lastName1 IsNot Nothing AndAlso _
               _lastName1.Equals(Value) Then
                ' nothing changed
            Else
                _lastName1 = Value
                _items = Nothing
                OnPropertyChanged("LastName1")
            End If
        End Set
    End Property

    '* Contact_Phone1
    Public Overridable Property Contact_Phone1() As String
        Get
            Return _contact_Phone1
        End Get
        Set(ByVal Value As String)
            ' The notification name includes the digit. A listener that filters on "Contact_Phone"
            ' alone is not told about changes to Contact_Phone1.
            If _contact_Phone1 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _contact_Phone1 IsNot Nothing AndAlso _
               _contact_Phone1.Equals(Value) Then
                ' nothing changed
            Else
                _contact_Phone1 = Value
                _items = Nothing
                OnPropertyChanged("Contact_Phone1")
            End If
        End Set
    End Property

    '* Contact_Fax1
    Public Overridable Property Contact_Fax1() As String
        Get
            Return _contact_Fax1
        End Get
        Set(ByVal Value As String)
            ' Worked case, Nothing to "x". The first test fails because Value is not Nothing, and
            ' the second fails because _contact_Fax1 is Nothing. The Else branch then stores "x"
            ' and notifies.
            If _contact_Fax1 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _contact_Fax1 IsNot Nothing AndAlso _
               _contact_Fax1.Equals(Value) Then
                ' nothing changed
            Else
                _contact_Fax1 = Value
                _items = Nothing
                OnPropertyChanged("Contact_Fax1")
            End If
        End Set
    End Property

    '* Contact_Email1
    Public Overridable Property Contact_Email1() As String
        Get
            Return _contact_Email1
        End Get
        Set(ByVal Value As String)
            ' Worked case, "x" to Nothing. The first test fails because the field is not Nothing,
            ' and the second fails at Not Value Is Nothing. Clearing therefore stores Nothing and
            ' notifies.
            If _contact_Email1 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _contact_Email1 IsNot Nothing AndAlso _
               _contact_Email1.Equals(Value) Then
                ' nothing changed
            Else
                _contact_Email1 = Value
                _items = Nothing
                OnPropertyChanged("Contact_Email1")
            End If
        End Set
    End Property

    '* Contact_Mobile1
    Public Overridable Property Contact_Mobile1() As String
        Get
            Return _contact_Mobile1
        End Get
        Set(ByVal Value As String)
            ' Each real change resets _items once. Setting three different properties in a row
            ' resets it three times and raises three notifications, in the order of the calls.
            If _contact_Mobile1 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _contact_Mobile1 IsNot Nothing AndAlso _
               _contact_Mobile1.Equals(Value) Then
                ' nothing changed
            Else
                _contact_Mobile1 = Value
                _items = Nothing
                OnPropertyChanged("Contact_Mobile1")
            End If
        End Set
    End Property

    '* FirstName2
    Public Overridable Property FirstName2() As String
        Get
            Return _firstName2
        End Get
        Set(ByVal Value As String)
            ' No rule ties the fields of one set together. FirstName2 can hold text while
            ' LastName2 stays Nothing, or the reverse.
            If _firstName2 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _firstName2 IsNot Nothing AndAlso _
               _firstName2.Equals(Value) Then
                ' nothing changed
            Else
                _firstName2 = Value
                _items = Nothing
                OnPropertyChanged("FirstName2")
            End If
        End Set
    End Property

    '* LastName2
    Public Overridable Property LastName2() As String
        Get
            ' Returns the backing field directly. There is no lazy loading or computation on read.
            Return _lastName2
        End Get
        Set(ByVal Value As String)
            If _lastName2 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _lastName2 IsNot Nothing AndAlso _
               _lastName2.Equals(Value) Then
                ' nothing changed
            Else
                _lastName2 = Value
                _items = Nothing
                OnPropertyChanged("LastName2")
            End If
        End Set
    End Property

    '* Contact_Phone2
    Public Overridable Property Contact_Phone2() As String
        Get
            Return _contact_Phone2
        End Get
        Set(ByVal Value As String)
            ' The If and ElseIf branches only decide whether anything happens. When both fall
            ' through, the three steps in the Else always run together.
            If _contact_Phone2 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _contact_Phone2 IsNot Nothing AndAlso _
               _contact_Phone2.Equals(Value) Then
                ' nothing changed
            Else
                _contact_Phone2 = Value
                _items = Nothing
                OnPropertyChanged("Contact_Phone2")
            End If
        End Set
    End Property

    '* Contact_Fax2
    Public Overridable Property Contact_Fax2() As String
        Get
            Return _contact_Fax2
        End Get
        Set(ByVal Value As String)
            ' String.Equals(String) is culture-independent. Neither the current culture nor the UI
            ' culture affects whether Contact_Fax2 is seen as changed.
            If _contact_Fax2 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _contact_Fax2 IsNot Nothing AndAlso _
               _contact_Fax2.Equals(Value) Then
                ' nothing changed
            Else
                _contact_Fax2 = Value
                _items = Nothing
                OnPropertyChanged("Contact_Fax2")
            End If
        End Set
    End Property

    '* Contact_Email2
    Public Overridable Property Contact_Email2() As String
        Get
            Return _contact_Email2
        End Get
        Set(ByVal Value As String)
            If _contact_Email2 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _contact_Email2 IsNot Nothing AndAlso _
               _contact_Email2.Equals(Value) Then
                ' nothing changed
            Else
                ' The field and _items are updated before OnPropertyChanged is called. If that
                ' call throws, the exception leaves this setter with the new Contact_Email2
                ' already in place.
                _contact_Email2 = Value
                _items = Nothing
                OnPropertyChanged("Contact_Email2")
            End If
        End Set
    End Property

    '* Contact_Mobile2
    Public Overridable Property Contact_Mobile2() As String
        Get
            Return _contact_Mobile2
        End Get
        Set(ByVal Value As String)
            ' Setting the same Contact_Mobile2 twice raises at most one notification. The second
            ' call matches the stored text and returns without touching _items.
            If _contact_Mobile2 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _contact_Mobile2 IsNot Nothing AndAlso _
               _contact_Mobile2.Equals(Value) Then
                ' nothing changed
            Else
                _contact_Mobile2 = Value
                _items = Nothing
                OnPropertyChanged("Contact_Mobile2")
            End If
        End Set
    End Property

    '* FirstName3
    Public Overridable Property FirstName3() As String
        Get
            Return _firstName3
        End Get
        Set(ByVal Value As String)
            ' Same three-way test as every string property here: both Nothing, or both non-null
            ' and equal, means no change. Any other pairing stores the value.
            If _firstName3 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _firstName3 IsNot Nothing AndAlso _
               _firstName3.Equals(Value) Then
                ' nothing changed
            Else
                _firstName3 = Value
                _items = Nothing
                OnPropertyChanged("FirstName3")
            End If
        End Set
    End Property

    '* LastName3
    Public Overridable Property LastName3() As String
        Get
            Return _lastName3
        End Get
        Set(ByVal Value As String)
            ' No trimming happens before the compare. A value that only gains or loses surrounding
            ' whitespace still counts as new.
            If _lastName3 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _lastName3 IsNot Nothing AndAlso _
               _lastName3.Equals(Value) Then
                ' nothing changed
            Else
                _lastName3 = Value
                _items = Nothing
                OnPropertyChanged("LastName3")
            End If
        End Set
    End Property

    '* Contact_Phone3
    Public Overridable Property Contact_Phone3() As String
        Get
            Return _contact_Phone3
        End Get
        Set(ByVal Value As String)
            ' The text is compared as text and not as a number. "+1 2" and "12" differ, and each
            ' switch between them notifies.
            If _contact_Phone3 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _contact_Phone3 IsNot Nothing AndAlso _
               _contact_Phone3.Equals(Value) Then
                ' nothing changed
            Else
                _contact_Phone3 = Value
                _items = Nothing
                OnPropertyChanged("Contact_Phone3")
            End If
        End Set
    End Property

    '* Contact_Fax3
    Public Overridable Property Contact_Fax3() As String
        Get
            Return _contact_Fax3
        End Get
        Set(ByVal Value As String)
            ' Nothing and a non-null string are never treated as the same value. Going either way
            ' between them always runs the Else branch.
            If _contact_Fax3 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _contact_Fax3 IsNot Nothing AndAlso _
               _contact_Fax3.Equals(Value) Then
                ' nothing changed
            Else
                _contact_Fax3 = Value
                _items = Nothing
                OnPropertyChanged("Contact_Fax3")
            End If
        End Set
    End Property

    '* Contact_Email3
    Public Overridable Property Contact_Email3() As String
        Get
            Return _contact_Email3
        End Get
        Set(ByVal Value As String)
            ' The comparison is exact and case-sensitive. Replacing a value with the same address
            ' in different capitals stores it and notifies.
            If _contact_Email3 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _contact_Email3 IsNot Nothing AndAlso _
               _contact_Email3.Equals(Value) Then
                ' nothing changed
            Else
                _contact_Email3 = Value
                _items = Nothing
                OnPropertyChanged("Contact_Email3")
            End If
        End Set
    End Property

    '* Contact_Mobile3
    Public Overridable Property Contact_Mobile3() As String
        Get
            Return _contact_Mobile3
        End Get
        Set(ByVal Value As String)
            ' Last of the numbered contact properties. Like the others, it shares only the _items
            ' reset with the rest of the class.
            If _contact_Mobile3 Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _contact_Mobile3 IsNot Nothing AndAlso _
               _contact_Mobile3.Equals(Value) Then
                ' nothing changed
            Else
                _contact_Mobile3 = Value
                _items = Nothing
                OnPropertyChanged("Contact_Mobile3")
            End If
        End Set
    End Property

    '* openDate
    Public Overridable Property OpenDate() As DateTime
        Get
            Return _openDate
        End Get
        Set(ByVal Value As DateTime)
            ' Value is a DateTime, so CObj(Value) always yields an object and the decision rests
            ' on _openDate.Equals(Value). DateTime equality compares ticks only, so a Utc and a
            ' Local value with the same ticks count as unchanged, and the stored Kind stays as it
            ' was.
            If CObj(_openDate) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_openDate) IsNot Nothing AndAlso _
               _openDate.Equals(Value) Then
                ' nothing changed
            Else
                ' Any DateTime is stored, DateTime.MinValue included. No check here ties OpenDate
                ' to CloseDate.
                _openDate = Value
                _items = Nothing
                OnPropertyChanged("OpenDate")
            End If
        End Set
    End Property

    '* closeDate
    Public Overridable Property CloseDate() As DateTime
        Get
            Return _closeDate
        End Get
        Set(ByVal Value As DateTime)
            ' CloseDate is compared only with its own stored value. Setting it earlier than
            ' OpenDate is not rejected by this setter.
            If CObj(_closeDate) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_closeDate) IsNot Nothing AndAlso _
               _closeDate.Equals(Value) Then
                ' nothing changed
            Else
                ' Ticks are compared exactly. A value one tick (100 ns) away, for example after a
                ' round-trip that drops sub-millisecond precision, counts as a change and
                ' notifies.
                _closeDate = Value
                _items = Nothing
                OnPropertyChanged("CloseDate")
            End If
        End Set
    End Property

    '* distributorID
    Public Overridable Property DistributorID() As Int64
        Get
            Return _distributorID
        End Get
        Set(ByVal Value As Int64)
            ' Int64 equality is exact. Setting 42 over 42 returns without notifying, while 42 to
            ' 43 stores and notifies.
            If CObj(_distributorID) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_distributorID) IsNot Nothing AndAlso _
               _distributorID.Equals(Value) Then
                ' nothing changed
            Else
                ' Zero and negative numbers are stored like any other. The setter does not check
                ' that the value refers to anything.
                _distributorID = Value
                _items = Nothing
                OnPropertyChanged("DistributorID")
            End If
        End Set
    End Property

    '* forecastNewStoreEstimateType
    Public Overridable Property ForecastNewStoreEstimateType() As String
        Get
            Return _forecastNewStoreEstimateType
        End Get
        Set(ByVal Value As String)
            ' Strings are compared ordinally. A value that differs from the stored one only in
            ' case is still a change.
            If _forecastNewStoreEstimateType Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _forecastNewStoreEstimateType IsNot Nothing AndAlso _
               _forecastNewStoreEstimateType.Equals(Value) Then
                ' nothing changed
            Else
                _forecastNewStoreEstimateType = Value
                _items = Nothing
                OnPropertyChanged("ForecastNewStoreEstimateType")
            End If
        End Set
    End Property

    '* forecastSimilarStoreID
    Public Overridable Property ForecastSimilarStoreID() As Int64
        Get
            Return _forecastSimilarStoreID
        End Get
        Set(ByVal Value As Int64)
            ' For Int64 the outcome rests on _forecastSimilarStoreID.Equals(Value). A repeated
            ' assignment of the same number is therefore silent.
            If CObj(_forecastSimilarStoreID) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_forecastSimilarStoreID) IsNot Nothing AndAlso _
               _forecastSimilarStoreID.Equals(Value) Then
                ' nothing changed
            Else
                _forecastSimilarStoreID = Value
                _items = Nothing
                OnPropertyChanged("ForecastSimilarStoreID")
            End If
        End Set
    End Property

    '* forecastNewStorePercent
    Public Overridable Property ForecastNewStorePercent() As Double
        Get
            Return _forecastNewStorePercent
        End Get
        Set(ByVal Value As Double)
            ' Double.Equals decides. Setting 0.1 + 0.2 over a stored 0.3 is a change, because the
            ' sum is 0.30000000000000004 in binary floating point, so computed percentages can
            ' notify even when they print the same.
            If CObj(_forecastNewStorePercent) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_forecastNewStorePercent) IsNot Nothing AndAlso _
               _forecastNewStorePercent.Equals(Value) Then
                ' nothing changed
            Else
                _forecastNewStorePercent = Value
                _items = Nothing
                OnPropertyChanged("ForecastNewStorePercent")
            End If
        End Set
    End Property

    '* forecastStoreForecastPercent
    Public Overridable Property ForecastStoreForecastPercent() As Double
        Get
            Return _forecastStoreForecastPercent
        End Get
        Set(ByVal Value As Double)
            ' No bounds are enforced. Negative values, values above 100 and infinities are all
            ' stored as given.
            If CObj(_forecastStoreForecastPercent) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_forecastStoreForecastPercent) IsNot Nothing AndAlso _
               _forecastStoreForecastPercent.Equals(Value) Then
                ' nothing changed
            Else
                _forecastStoreForecastPercent = Value
                _items = Nothing
                OnPropertyChanged("ForecastStoreForecastPercent")
            End If
        End Set
    End Property

    '* locationID
    Public Overridable Property LocationID() As Int64
        Get
            Return _locationID
        End Get
        Set(ByVal Value As Int64)
            ' Exact Int64 comparison. Only a different number resets _items and raises
            ' "LocationID".
            If CObj(_locationID) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_locationID) IsNot Nothing AndAlso _
               _locationID.Equals(Value) Then
                ' nothing changed
            Else
                _locationID = Value
                _items = Nothing
                OnPropertyChanged("LocationID")
            End If
        End Set
    End Property

    '* siteType
    Public Overridable Property SiteType() As String
        Get
            Return _siteType
        End Get
        Set(ByVal Value As String)
            ' An ordinal, case-sensitive check. The stored text is whatever was last passed, with
            ' no normalisation.
            If _siteType Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _siteType IsNot Nothing AndAlso _
               _siteType.Equals(Value) Then
                ' nothing changed
            Else
                _siteType = Value
                _items = Nothing
                OnPropertyChanged("SiteType")
            End If
        End Set
    End Property

    '* returnType
    Public Overridable Property ReturnType() As String
        Get
            Return _returnType
        End Get
        Set(ByVal Value As String)
            ' Nothing and non-null text are always different values. Clearing ReturnType notifies
            ' just as setting it does.
            If _returnType Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _returnType IsNot Nothing AndAlso _
               _returnType.Equals(Value) Then
                ' nothing changed
            Else
                _returnType = Value
                _items = Nothing
                OnPropertyChanged("ReturnType")
            End If
        End Set
    End Property

    '* performForecast
    Public Overridable Property PerformForecast() As Int32
        Get
            Return _performForecast
        End Get
        Set(ByVal Value As Int32)
            ' Any Int32 is accepted, and the setter does not limit the value to a small set.
            ' Setting 1 over 1 does nothing, while 1 to 2 stores and notifies.
            If CObj(_performForecast) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_performForecast) IsNot Nothing AndAlso _
               _performForecast.Equals(Value) Then
                ' nothing changed
            Else
                _performForecast = Value
                _items = Nothing
                OnPropertyChanged("PerformForecast")
            End If
        End Set
    End Property

    '* royaltyModel
    Public Overridable Property RoyaltyModel() As String
        Get
            Return _royaltyModel
        End Get
        Set(ByVal Value As String)
            ' Same null-safe string test as the other text properties. Equals is only reached when
            ' both sides are non-null.
            If _royaltyModel Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _royaltyModel IsNot Nothing AndAlso _
               _royaltyModel.Equals(Value) Then
                ' nothing changed
            Else
                _royaltyModel = Value
                _items = Nothing
                OnPropertyChanged("RoyaltyModel")
            End If
        End Set
    End Property

    '* principalRoyalty
    Public Overridable Property PrincipalRoyalty() As Double
        Get
            Return _principalRoyalty
        End Get
        Set(ByVal Value As Double)
            ' Double.Equals treats NaN as equal to NaN. Setting Double.NaN over a stored NaN is
            ' therefore no change, unlike a comparison with the = operator, which would see them
            ' as unequal.
            If CObj(_principalRoyalty) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_principalRoyalty) IsNot Nothing AndAlso _
               _principalRoyalty.Equals(Value) Then
                ' nothing changed
            Else
                _principalRoyalty = Value
                _items = Nothing
                OnPropertyChanged("PrincipalRoyalty")
            End If
        End Set
    End Property

    '* payNote
    Public Overridable Property PayNote() As Int32
        Get
            Return _payNote
        End Get
        Set(ByVal Value As Int32)
            ' Int32 equality is exact. Repeated writes of the same number raise no notification
            ' and keep the cache.
            If CObj(_payNote) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_payNote) IsNot Nothing AndAlso _
               _payNote.Equals(Value) Then
                ' nothing changed
            Else
                _payNote = Value
                _items = Nothing
                OnPropertyChanged("PayNote")
            End If
        End Set
    End Property

    '* payFeesInstruction
    Public Overridable Property PayFeesInstruction() As String
        Get
            Return _payFeesInstruction
        End Get
        Set(ByVal Value As String)
            ' Stored verbatim, and the comparison counts every character, including line breaks.
            ' Changing only the line endings in the text is a change.
            If _payFeesInstruction Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _payFeesInstruction IsNot Nothing AndAlso _
               _payFeesInstruction.Equals(Value) Then
                ' nothing changed
            Else
                _payFeesInstruction = Value
                _items = Nothing
                OnPropertyChanged("PayFeesInstruction")
            End If
        End Set
    End Property

    '* payAdFundInstruction
    Public Overridable Property PayAdFundInstruction() As String
        Get
            Return _payAdFundInstruction
        End Get
        Set(ByVal Value As String)
            ' Independent of PayFeesInstruction. Setting one never alters or re-notifies the
            ' other, though both reset _items.
            If _payAdFundInstruction Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _payAdFundInstruction IsNot Nothing AndAlso _
               _payAdFundInstruction.Equals(Value) Then
                ' nothing changed
            Else
                _payAdFundInstruction = Value
                _items = Nothing
                OnPropertyChanged("PayAdFundInstruction")
            End If
        End Set
    End Property

    '* includeInStoreSales
    Public Overridable Property IncludeInStoreSales() As Int32
        Get
            Return _includeInStoreSales
        End Get
        Set(ByVal Value As Int32)
            ' Any Int32 value is stored. Going from 0 to 1 and back to 0 raises two notifications
            ' and resets _items twice.
            If CObj(_includeInStoreSales) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_includeInStoreSales) IsNot Nothing AndAlso _
               _includeInStoreSales.Equals(Value) Then
                ' nothing changed
            Else
                _includeInStoreSales = Value
                _items = Nothing
                OnPropertyChanged("IncludeInStoreSales")
            End If
        End Set
    End Property

    '* incldeInPurchaseReports
    Public Overridable Property IncldeInPurchaseReports() As Int32
        Get
            Return _incldeInPurchaseReports
        End Get
        Set(ByVal Value As Int32)
            ' The notification string is spelled exactly like the property,
            ' "IncldeInPurchaseReports". Listeners must use that same spelling.
            If CObj(_incldeInPurchaseReports) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_incldeInPurchaseReports) IsNot Nothing AndAlso _
               _incldeInPurchaseReports.Equals(Value) Then
                ' nothing changed
            Else
                _incldeInPurchaseReports = Value
                _items = Nothing
                OnPropertyChanged("IncldeInPurchaseReports")
            End If
        End Set
    End Property

    '* includeInBudgetReports
    Public Overridable Property IncludeInBudgetReports() As Int32
        Get
            Return _includeInBudgetReports
        End Get
        Set(ByVal Value As Int32)
            ' The outcome rests on Int32.Equals. Equal numbers leave the field, the cache and
            ' listeners untouched.
            If CObj(_includeInBudgetReports) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_includeInBudgetReports) IsNot Nothing AndAlso _
               _includeInBudgetReports.Equals(Value) Then
                ' nothing changed
            Else
                _includeInBudgetReports = Value
                _items = Nothing
                OnPropertyChanged("IncludeInBudgetReports")
            End If
        End Set
    End Property

    '* includeInManageReports
    Public Overridable Property IncludeInManageReports() As Int32
        Get
            Return _includeInManageReports
        End Get
        Set(ByVal Value As Int32)
            ' Like the other Int32 properties, there is no range check. Negative values pass
            ' through unchanged.
            If CObj(_includeInManageReports) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_includeInManageReports) IsNot Nothing AndAlso _
               _includeInManageReports.Equals(Value) Then
                ' nothing changed
            Else
                _includeInManageReports = Value
                _items = Nothing
                OnPropertyChanged("IncludeInManageReports")
            End If
        End Set
    End Property

    '* useGPManager
    Public Overridable Property UseGPManager() As Int32
        Get
            Return _useGPManager
        End Get
        Set(ByVal Value As Int32)
            ' Exact integer comparison. Only an actual change of number reaches the Else branch.
            If CObj(_useGPManager) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_useGPManager) IsNot Nothing AndAlso _
               _useGPManager.Equals(Value) Then
                ' nothing changed
            Else
                _useGPManager = Value
                _items = Nothing
                OnPropertyChanged("UseGPManager")
            End If
        End Set
    End Property

    '* useSpeedOfService
    Public Overridable Property UseSpeedOfService() As Int32
        Get
            Return _useSpeedOfService
        End Get
        Set(ByVal Value As Int32)
            ' Setting the current value again is silent. Only a different Int32 clears _items and
            ' notifies.
            If CObj(_useSpeedOfService) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_useSpeedOfService) IsNot Nothing AndAlso _
               _useSpeedOfService.Equals(Value) Then
                ' nothing changed
            Else
                _useSpeedOfService = Value
                _items = Nothing
                OnPropertyChanged("UseSpeedOfService")
            End If
        End Set
    End Property

    '* openTime
    Public Overridable Property OpenTime() As String
        Get
            Return _openTime
        End Get
        Set(ByVal Value As String)
            ' The time is kept as text and never parsed here. "9:00" and "09:00" are different
            ' strings, so switching between them notifies.
            If _openTime Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _openTime IsNot Nothing AndAlso _
               _openTime.Equals(Value) Then
                ' nothing changed
            Else
                _openTime = Value
                _items = Nothing
                OnPropertyChanged("OpenTime")
            End If
        End Set
    End Property

    '* closeTime
    Public Overridable Property CloseTime() As String
        Get
            Return _closeTime
        End Get
        Set(ByVal Value As String)
            ' Kept independent of OpenTime. This setter does not compare the two times or reject a
            ' closing time before the opening time.
            If _closeTime Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _closeTime IsNot Nothing AndAlso _
               _closeTime.Equals(Value) Then
                ' nothing changed
            Else
                _closeTime = Value
                _items = Nothing
                OnPropertyChanged("CloseTime")
            End If
        End Set
    End Property

    '* openSegment
    Public Overridable Property OpenSegment() As Int32
        Get
            Return _openSegment
        End Get
        Set(ByVal Value As Int32)
            ' Int32 stored as given. Equal values are ignored, and different ones clear _items and
            ' raise "OpenSegment".
            If CObj(_openSegment) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_openSegment) IsNot Nothing AndAlso _
               _openSegment.Equals(Value) Then
                ' nothing changed
            Else
                _openSegment = Value
                _items = Nothing
                OnPropertyChanged("OpenSegment")
            End If
        End Set
    End Property

    '* closeSegment
    Public Overridable Property CloseSegment() As Int32
        Get
            Return _closeSegment
        End Get
        Set(ByVal Value As Int32)
            ' No check relates CloseSegment to OpenSegment. Each is compared only with its own
            ' stored value.
            If CObj(_closeSegment) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_closeSegment) IsNot Nothing AndAlso _
               _closeSegment.Equals(Value) Then
                ' nothing changed
            Else
                _closeSegment = Value
                _items = Nothing
                OnPropertyChanged("CloseSegment")
            End If
        End Set
    End Property

    '* storeTitle
    Public Overridable Property StoreTitle() As String
        Get
            Return _storeTitle
        End Get
        Set(ByVal Value As String)
            ' Ordinal and case-sensitive. A title that changes only in capitalisation still counts
            ' as new.
            If _storeTitle Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _storeTitle IsNot Nothing AndAlso _
               _storeTitle.Equals(Value) Then
                ' nothing changed
            Else
                _storeTitle = Value
                _items = Nothing
                OnPropertyChanged("StoreTitle")
            End If
        End Set
    End Property

    '* storeNumber
    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal Value As String)
            ' Held as a string, so "007" and "7" are different values and switching between them
            ' notifies. No numeric normalisation takes place.
            If _storeNumber Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _storeNumber IsNot Nothing AndAlso _
               _storeNumber.Equals(Value) Then
                ' nothing changed
            Else
                _storeNumber = Value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    '* KPICOGS
    Public Overridable Property KPICOGS() As Int32
        Get
            Return _kPICOGS
        End Get
        Set(ByVal Value As Int32)
            ' Exact Int32 comparison through Equals. Repeated writes of the same number have no
            ' effect.
            If CObj(_kPICOGS) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_kPICOGS) IsNot Nothing AndAlso _
               _kPICOGS.Equals(Value) Then
                ' nothing changed
            Else
                _kPICOGS = Value
                _items = Nothing
                OnPropertyChanged("KPICOGS")
            End If
        End Set
    End Property

    '* defaultAccountLinkID
    Public Overridable Property DefaultAccountLinkID() As Int64
        Get
            Return _defaultAccountLinkID
        End Get
        Set(ByVal Value As Int64)
            ' Int64 stored as given, with zero and negatives accepted. Only a different number
            ' triggers the reset and notification.
            If CObj(_defaultAccountLinkID) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_defaultAccountLinkID) IsNot Nothing AndAlso _
               _defaultAccountLinkID.Equals(Value) Then
                ' nothing changed
            Else
                _defaultAccountLinkID = Value
                _items = Nothing
                OnPropertyChanged("DefaultAccountLinkID")
            End If
        End Set
    End Property

    '* gLAssignmentCode
    Public Overridable Property GLAssignmentCode() As String
        Get
            Return _gLAssignmentCode
        End Get
        Set(ByVal Value As String)
            ' Text is compared ordinally. Leading and trailing spaces are part of the value.
            If _gLAssignmentCode Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _gLAssignmentCode IsNot Nothing AndAlso _
               _gLAssignmentCode.Equals(Value) Then
                ' nothing changed
            Else
                _gLAssignmentCode = Value
                _items = Nothing
                OnPropertyChanged("GLAssignmentCode")
            End If
        End Set
    End Property

    '* gLCostCentreCode
    Public Overridable Property GLCostCentreCode() As String
        Get
            Return _gLCostCentreCode
        End Get
        Set(ByVal Value As String)
            ' Independent of GLAssignmentCode. Each code has its own field and its own
            ' notification name.
            If _gLCostCentreCode Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _gLCostCentreCode IsNot Nothing AndAlso _
               _gLCostCentreCode.Equals(Value) Then
                ' nothing changed
            Else
                _gLCostCentreCode = Value
                _items = Nothing
                OnPropertyChanged("GLCostCentreCode")
            End If
        End Set
    End Property

    '* accSystemID
    Public Overridable Property AccSystemID() As Int64
        Get
            Return _accSystemID
        End Get
        Set(ByVal Value As Int64)
            ' Int64 equality decides. Setting 5 over 5 returns without any side effect.
            If CObj(_accSystemID) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_accSystemID) IsNot Nothing AndAlso _
               _accSystemID.Equals(Value) Then
                ' nothing changed
            Else
                _accSystemID = Value
                _items = Nothing
                OnPropertyChanged("AccSystemID")
            End If
        End Set
    End Property

    '* purchaseJournal
    Public Overridable Property PurchaseJournal() As Byte
        Get
            Return _purchaseJournal
        End Get
        Set(ByVal Value As Byte)
            ' Byte limits the value to 0–255 by type. A caller converting a larger Integer fails
            ' at that conversion, before this setter runs, with an OverflowException under VB's
            ' default overflow checks.
            If CObj(_purchaseJournal) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_purchaseJournal) IsNot Nothing AndAlso _
               _purchaseJournal.Equals(Value) Then
                ' nothing changed
            Else
                _purchaseJournal = Value
                _items = Nothing
                OnPropertyChanged("PurchaseJournal")
            End If
        End Set
    End Property

    '* payrollCompanyID
    Public Overridable Property PayrollCompanyID() As String
        Get
            Return _payrollCompanyID
        End Get
        Set(ByVal Value As String)
            ' An ID held as text, so "A1" and "a1" differ under the ordinal test. Such a change
            ' stores the new text and notifies.
            If _payrollCompanyID Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _payrollCompanyID IsNot Nothing AndAlso _
               _payrollCompanyID.Equals(Value) Then
                ' nothing changed
            Else
                _payrollCompanyID = Value
                _items = Nothing
                OnPropertyChanged("PayrollCompanyID")
            End If
        End Set
    End Property

    '* payrollDivisionID
    Public Overridable Property PayrollDivisionID() As String
        Get
            Return _payrollDivisionID
        End Get
        Set(ByVal Value As String)
            ' Same null-safe string comparison. Nothing and non-null text never match.
            If _payrollDivisionID Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _payrollDivisionID IsNot Nothing AndAlso _
               _payrollDivisionID.Equals(Value) Then
                ' nothing changed
            Else
                _payrollDivisionID = Value
                _items = Nothing
                OnPropertyChanged("PayrollDivisionID")
            End If
        End Set
    End Property

    '* payrollDepartmentID
    Public Overridable Property PayrollDepartmentID() As String
        Get
            Return _payrollDepartmentID
        End Get
        Set(ByVal Value As String)
            ' The stored text is returned exactly as it was set. No case folding is applied.
            If _payrollDepartmentID Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _payrollDepartmentID IsNot Nothing AndAlso _
               _payrollDepartmentID.Equals(Value) Then
                ' nothing changed
            Else
                _payrollDepartmentID = Value
                _items = Nothing
                OnPropertyChanged("PayrollDepartmentID")
            End If
        End Set
    End Property

    '* timeZoneOffsetHours
    Public Overridable Property TimeZoneOffsetHours() As Double
        Get
            Return _timeZoneOffsetHours
        End Get
        Set(ByVal Value As Double)
            ' Double.Equals counts 0.0 and -0.0 as equal. Setting -0.0 over a stored 0.0 is no
            ' change, and the field keeps +0.0.
            If CObj(_timeZoneOffsetHours) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_timeZoneOffsetHours) IsNot Nothing AndAlso _
               _timeZoneOffsetHours.Equals(Value) Then
                ' nothing changed
            Else
                ' Fractional offsets such as 5.5 are stored as given. No range is enforced.
                _timeZoneOffsetHours = Value
                _items = Nothing
                OnPropertyChanged("TimeZoneOffsetHours")
            End If
        End Set
    End Property

    '* languageId
    Public Overridable Property LanguageId() As Int32
        Get
            Return _languageId
        End Get
        Set(ByVal Value As Int32)
            ' Exact Int32 comparison. Only a different number resets _items and raises
            ' "LanguageId".
            If CObj(_languageId) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_languageId) IsNot Nothing AndAlso _
               _languageId.Equals(Value) Then
                ' nothing changed
            Else
                _languageId = Value
                _items = Nothing
                OnPropertyChanged("LanguageId")
            End If
        End Set
    End Property

    '* quatroID
    Public Overridable Property QuatroID() As String
        Get
            Return _quatroID
        End Get
        Set(ByVal Value As String)
            ' Ordinal string check. Any non-null difference, even in case, is a change.
            If _quatroID Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _quatroID IsNot Nothing AndAlso _
               _quatroID.Equals(Value) Then
                ' nothing changed
            Else
                _quatroID = Value
                _items = Nothing
                OnPropertyChanged("QuatroID")
            End If
        End Set
    End Property

    '* longDateFormat
    Public Overridable Property LongDateFormat() As String
        Get
            Return _longDateFormat
        End Get
        Set(ByVal Value As String)
            ' The format pattern is stored as raw text and is not checked here. "dd/MM/yyyy" and
            ' "d/M/yyyy" are different values.
            If _longDateFormat Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _longDateFormat IsNot Nothing AndAlso _
               _longDateFormat.Equals(Value) Then
                ' nothing changed
            Else
                _longDateFormat = Value
                _items = Nothing
                OnPropertyChanged("LongDateFormat")
            End If
        End Set
    End Property

    '* shortDateFormat
    Public Overridable Property ShortDateFormat() As String
        Get
            Return _shortDateFormat
        End Get
        Set(ByVal Value As String)
            ' Independent of LongDateFormat. Changing one does not touch the other's field or
            ' notification.
            If _shortDateFormat Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _shortDateFormat IsNot Nothing AndAlso _
               _shortDateFormat.Equals(Value) Then
                ' nothing changed
            Else
                _shortDateFormat = Value
                _items = Nothing
                OnPropertyChanged("ShortDateFormat")
            End If
        End Set
    End Property

    '* currentbalance
    Public Overridable Property currentbalance() As Double
        Get
            Return _currentbalance
        End Get
        Set(ByVal Value As Double)
            ' The property and the notification name are both lower case, "currentbalance".
            ' Listeners match on that exact spelling.
            If CObj(_currentbalance) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_currentbalance) IsNot Nothing AndAlso _
               _currentbalance.Equals(Value) Then
                ' nothing changed
            Else
                ' Double values are stored without rounding. A balance that differs only in the
                ' last binary digit still notifies.
                _currentbalance = Value
                _items = Nothing
                OnPropertyChanged("currentbalance")
            End If
        End Set
    End Property

    '* isactive
    Public Overridable Property isactive() As Boolean
        Get
            Return _isactive
        End Get
        Set(ByVal Value As Boolean)
            ' A Boolean has two values. True to False to True raises two notifications, while True
            ' to True raises none.
            If CObj(_isactive) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_isactive) IsNot Nothing AndAlso _
               _isactive.Equals(Value) Then
                ' nothing changed
            Else
                _isactive = Value
                _items = Nothing
                ' The name passed is lower case, "isactive", matching the property exactly.
                OnPropertyChanged("isactive")
            End If
        End Set
    End Property

    '* defaultStoreFloat
    Public Overridable Property DefaultStoreFloat() As Decimal
        Get
            Return _defaultStoreFloat
        End Get
        Set(ByVal Value As Decimal)
            ' Decimal.Equals compares numeric value and ignores scale. Setting 5.00 over a stored
            ' 5.0 is no change, so the field keeps 5.0 and its ToString output stays "5.0".
            If CObj(_defaultStoreFloat) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_defaultStoreFloat) IsNot Nothing AndAlso _
               _defaultStoreFloat.Equals(Value) Then
                ' nothing changed
            Else
                _defaultStoreFloat = Value
                _items = Nothing
                OnPropertyChanged("DefaultStoreFloat")
            End If
        End Set
    End Property

    '* defaultRegisterFloat
    Public Overridable Property DefaultRegisterFloat() As Decimal
        Get
            Return _defaultRegisterFloat
        End Get
        Set(ByVal Value As Decimal)
            ' Same Decimal rule. Values that differ only in trailing zeros do not notify, while
            ' 10.5 to 10.6 does.
            If CObj(_defaultRegisterFloat) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_defaultRegisterFloat) IsNot Nothing AndAlso _
               _defaultRegisterFloat.Equals(Value) Then
                ' nothing changed
            Else
                _defaultRegisterFloat = Value
                _items = Nothing
                OnPropertyChanged("DefaultRegisterFloat")
            End If
        End Set
    End Property

    '* targetStoreFloat
    Public Overridable Property TargetStoreFloat() As Decimal
        Get
            Return _targetStoreFloat
        End Get
        Set(ByVal Value As Decimal)
            ' No link to DefaultStoreFloat is kept. Each Decimal is compared only with its own
            ' stored value.
            If CObj(_targetStoreFloat) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_targetStoreFloat) IsNot Nothing AndAlso _
               _targetStoreFloat.Equals(Value) Then
                ' nothing changed
            Else
                _targetStoreFloat = Value
                _items = Nothing
                OnPropertyChanged("TargetStoreFloat")
            End If
        End Set
    End Property

    '* numberOfRegisterFloats
    Public Overridable Property NumberOfRegisterFloats() As Int32
        Get
            Return _numberOfRegisterFloats
        End Get
        Set(ByVal Value As Int32)
            ' Any Int32 count is accepted, zero or negative included. Equal values are ignored.
            If CObj(_numberOfRegisterFloats) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_numberOfRegisterFloats) IsNot Nothing AndAlso _
               _numberOfRegisterFloats.Equals(Value) Then
                ' nothing changed
            Else
                _numberOfRegisterFloats = Value
                _items = Nothing
                OnPropertyChanged("NumberOfRegisterFloats")
            End If
        End Set
    End Property

    '* orderRouting
    Public Overridable Property OrderRouting() As String
        Get
            Return _orderRouting
        End Get
        Set(ByVal Value As String)
            ' Ordinal, case-sensitive text comparison. Clearing to Nothing counts as a change.
            If _orderRouting Is Nothing AndAlso Value Is Nothing Then
                ' nothing changed
            ElseIf (Not Value Is Nothing) AndAlso _
               _orderRouting IsNot Nothing AndAlso _
               _orderRouting.Equals(Value) Then
                ' nothing changed
            Else
                _orderRouting = Value
                _items = Nothing
                OnPropertyChanged("OrderRouting")
            End If
        End Set
    End Property

    '* cultureID
    Public Overridable Property CultureID() As Int64
        Get
            Return _cultureID
        End Get
        Set(ByVal Value As Int64)
            ' Exact Int64 comparison. Setting the same number again does nothing.
            If CObj(_cultureID) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_cultureID) IsNot Nothing AndAlso _
               _cultureID.Equals(Value) Then
                ' nothing changed
            Else
                _cultureID = Value
                _items = Nothing
                OnPropertyChanged("CultureID")
            End If
        End Set
    End Property

    '* notificationCultureID
    Public Overridable Property NotificationCultureID() As Int64
        Get
            Return _notificationCultureID
        End Get
        Set(ByVal Value As Int64)
            ' Separate from CultureID. The two can hold different numbers, and each notifies under
            ' its own name.
            If CObj(_notificationCultureID) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_notificationCultureID) IsNot Nothing AndAlso _
               _notificationCultureID.Equals(Value) Then
                ' nothing changed
            Else
                _notificationCultureID = Value
                _items = Nothing
                OnPropertyChanged("NotificationCultureID")
            End If
        End Set
    End Property

    '* webSiteID
    Public Overridable Property WebSiteID() As Int32
        Get
            Return _webSiteID
        End Get
        Set(ByVal Value As Int32)
            ' Int32.Equals decides. A different number stores, resets _items and raises
            ' "WebSiteID".
            If CObj(_webSiteID) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_webSiteID) IsNot Nothing AndAlso _
               _webSiteID.Equals(Value) Then
                ' nothing changed
            Else
                _webSiteID = Value
                _items = Nothing
                OnPropertyChanged("WebSiteID")
            End If
        End Set
    End Property

    '* storeChangeFund
    Public Overridable Property StoreChangeFund() As Double
        Get
            Return _storeChangeFund
        End Get
        Set(ByVal Value As Double)
            ' Double, not Decimal, so values such as 0.1 are held in binary and may differ from
            ' the decimal text entered. Equality is exact on the binary value.
            If CObj(_storeChangeFund) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_storeChangeFund) IsNot Nothing AndAlso _
               _storeChangeFund.Equals(Value) Then
                ' nothing changed
            Else
                _storeChangeFund = Value
                _items = Nothing
                OnPropertyChanged("StoreChangeFund")
            End If
        End Set
    End Property

    '* exportStartDate
    Public Overridable Property ExportStartDate() As DateTime
        Get
            Return _exportStartDate
        End Get
        Set(ByVal Value As DateTime)
            ' DateTime.Equals compares ticks and ignores Kind. Two values with the same ticks but
            ' different Kind do not notify.
            If CObj(_exportStartDate) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_exportStartDate) IsNot Nothing AndAlso _
               _exportStartDate.Equals(Value) Then
                ' nothing changed
            Else
                _exportStartDate = Value
                _items = Nothing
                OnPropertyChanged("ExportStartDate")
            End If
        End Set
    End Property

    '* DefaultStoreTotalFloat
    Public Overridable Property DefaultStoreTotalFloat() As Double
        Get
            Return _defaultStoreTotalFloat
        End Get
        Set(ByVal Value As Double)
            ' This Double is stored as given. The setter does not recompute it from
            ' DefaultStoreFloat or NumberOfRegisterFloats.
            If CObj(_defaultStoreTotalFloat) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_defaultStoreTotalFloat) IsNot Nothing AndAlso _
               _defaultStoreTotalFloat.Equals(Value) Then
                ' nothing changed
            Else
                _defaultStoreTotalFloat = Value
                _items = Nothing
                OnPropertyChanged("DefaultStoreTotalFloat")
            End If
        End Set
    End Property

    '* OverTimeThreshold
    Public Overridable Property OverTimeThreshold() As Double
        Get
            Return _overTimeThreshold
        End Get
        Set(ByVal Value As Double)
            ' Exact Double comparison. NaN over NaN and -0.0 over 0.0 both count as no change.
            If CObj(_overTimeThreshold) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_overTimeThreshold) IsNot Nothing AndAlso _
               _overTimeThreshold.Equals(Value) Then
                ' nothing changed
            Else
                _overTimeThreshold = Value
                _items = Nothing
                OnPropertyChanged("OverTimeThreshold")
            End If
        End Set
    End Property

    '* OverTimeRate
    Public Overridable Property OverTimeRate() As Double
        Get
            Return _overTimeRate
        End Get
        Set(ByVal Value As Double)
            ' Any Double is accepted, including zero, negatives and infinities. Only a value that
            ' Equals rejects causes a notification.
            If CObj(_overTimeRate) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_overTimeRate) IsNot Nothing AndAlso _
               _overTimeRate.Equals(Value) Then
                ' nothing changed
            Else
                _overTimeRate = Value
                _items = Nothing
                OnPropertyChanged("OverTimeRate")
            End If
        End Set
    End Property

    '* HolidayRate
    Public Overridable Property HolidayRate() As Double
        Get
            Return _holidayRate
        End Get
        Set(ByVal Value As Double)
            ' Independent of OverTimeRate. The two are neither compared with each other nor kept
            ' in any order.
            If CObj(_holidayRate) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_holidayRate) IsNot Nothing AndAlso _
               _holidayRate.Equals(Value) Then
                ' nothing changed
            Else
                _holidayRate = Value
                _items = Nothing
                OnPropertyChanged("HolidayRate")
            End If
        End Set
    End Property

    '* TaxRate
    Public Overridable Property TaxRate() As Double
        Get
            Return _taxRate
        End Get
        Set(ByVal Value As Double)
            ' No bounds apply, and rates such as 0.1 and 10 are both stored as given. A repeated
            ' identical value is silent.
            If CObj(_taxRate) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_taxRate) IsNot Nothing AndAlso _
               _taxRate.Equals(Value) Then
                ' nothing changed
            Else
                _taxRate = Value
                _items = Nothing
                OnPropertyChanged("TaxRate")
            End If
        End Set
    End Property

    '* DMRRate
    Public Overridable Property DMRRate() As Double
        Get
            Return _dMRRate
        End Get
        Set(ByVal Value As Double)
            ' Same Double rule as the other rates. Only a value that differs under Double.Equals
            ' resets _items and raises "DMRRate".
            If CObj(_dMRRate) Is Nothing AndAlso CObj(Value) Is Nothing Then
                ' nothing changed
            ElseIf (Not CObj(Value) Is Nothing) AndAlso _
               CObj(_dMRRate) IsNot Nothing AndAlso _
               _dMRRate.Equals(Value) Then
                ' nothing changed
            Else
                _dMRRate = Value
                _items = Nothing
                OnPropertyChanged("DMRRate")
            End If
        End Set
    End Property


#End Region

End Class

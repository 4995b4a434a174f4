Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports RENVATEC.Utilities
Imports System.Diagnostics
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Xml.Serialization

''' <summary>
''' Customer profile 
''' </summary>
'''
<Serializable()> _
Public Class CustomerProfile
       Inherits EntityBase

#Region "Field Members"
       ''' <summary>
       ''' Backing fields are hidden in the debugger so only the properties show. Code that should
       ''' report changes must go through the setters, since writing a field directly skips both
       ''' the notification and the clearing of _items.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _customerProfileID As Long
       ''' <summary>
       ''' Loyalty level is kept as a plain Integer, and nothing in this class checks it against a
       ''' list of levels. A reader row or dictionary without the value leaves Integer.MinValue
       ''' here, while the default constructor leaves 0, so the two construction paths give
       ''' different markers for "no value".
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _loyaltyLevelID As Integer
       ''' <summary>
       ''' Which blank marker this holds depends on how the profile was built. The default
       ''' constructor and a reader row without the column leave Nothing, and the dictionary
       ''' constructor and Empty leave String.Empty. Items reports whichever one is stored.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _type As String
       ''' <summary>
       ''' A status code stored without validation. After reader, dictionary or Empty construction,
       ''' Integer.MinValue marks an absent value. After the default constructor, the field is 0.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _status As Integer
       ''' <summary>
       ''' The language default for this Date is Date.MinValue. The reader and dictionary
       ''' constructors store MxConstants.DATETIME_NULL when no value is found, and Empty does the
       ''' same. Code testing for "no birthday" must therefore know which path built the profile.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _birthday As Date
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _gender As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _religion As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _maritalStatus As String
       ''' <summary>
       ''' Kids is free text, not a count. The constructors, Items and the setter handle it like
       ''' every other String field, and no number is parsed from it.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _kids As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _dwelling As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _vehicle As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _boat As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _hobbies As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _educationLevel As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _usualProduct As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _favouriteProduct As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _preferences As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _dislikes As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _services As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _deitary As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _allergies As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _occupation As String
       ''' <summary>
       ''' _specialNotes and _notes are separate fields, each with its own property, column,
       ''' dictionary key and Items entry. Nothing here merges them or copies one into the other.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _specialNotes As String
       ''' <summary>
       ''' Nothing in this class computes this count. It is stored independently of AveragePurchase
       ''' and TotalPurcahse, so no code here keeps the average equal to the total divided by the
       ''' visits. Each of the three must be set on its own.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _numberOfVisits As Integer
       ''' <summary>
       ''' Decimal keeps the scale it is given, so 12.50 is stored as 12.50. The setter, however,
       ''' treats 12.5 and 12.50 as equal and fires no change between them.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _averagePurchase As Decimal
       ''' <summary>
       ''' The total purchase amount follows the same Decimal rules as _averagePurchase and uses the
       ''' same Decimal.MinValue marker. The field keeps the spelling used by every key and column
       ''' for this value.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _totalPurcahse As Decimal
       ''' <summary>
       ''' This is an Integer, unlike the Decimal purchase fields. Integer.MinValue is its absent
       ''' marker in the reader, dictionary and Empty paths, and 0 after the default constructor.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _accountingLiability As Integer
       ''' <summary>
       ''' No order between first and last visit is enforced. Either setter accepts any Date, so a
       ''' FirstVisit later than LastVisit is stored as given.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _firstVisit As Date
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _lastVisit As Date
       ''' <summary>
       ''' The mailing address is split into three free-text lines plus city, state, zip and
       ''' country. Each part has its own column, dictionary key and Items entry, and none is
       ''' validated or formatted here.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _customerMailAddress1 As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _customerMailAddress2 As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _customerMailAddress3 As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _customerMailCity As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _customerMailState As String
       ''' <summary>
       ''' Zip is kept as a String, and this class makes no numeric conversion of it. It is compared
       ''' in the setter like any other text.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _customerMailZip As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _customerMailCountry As String
       ''' <summary>
       ''' A Long whose absent marker is Long.MinValue in the reader, dictionary and Empty paths,
       ''' and 0 after the default constructor.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _cultureID As Long
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _organizationName As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _notes As String
       ''' <summary>
       ''' Any format is accepted. A row without the column leaves Nothing, and a dictionary without
       ''' the key leaves String.Empty.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _taxExemptID As String

       ''' <summary>
       ''' Backing store for the shared Empty instance, filled on first access.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private Shared _empty As CustomerProfile
       ''' <summary>
       ''' Lazily built name-to-value snapshot returned by Items; every setter sets it back to
       ''' Nothing. It is not marked NonSerialized, so a snapshot already built is included when
       ''' the object is serialized through its Serializable attribute.
       ''' </summary>
       Private _items As Dictionary(Of String, Object)
#End Region

#Region "Properties"
       ''' <summary>
       ''' Every property is Overridable. The copy constructor and Empty assign through the
       ''' properties, so a derived class's override runs there, even while a derived object is
       ''' still being built and before its own constructor body has run. The recommended, reader
       ''' and dictionary constructors write the fields directly and bypass any override.
       ''' </summary>
       Public Overridable Property CustomerProfileID() As Long
           Get
               Return _customerProfileID
           End Get
           Set(ByVal value As Long)
               ' This amounts to "the value changed". For a Long, Nothing means 0. The first
               ' clause catches 0 to non-zero, the second any change between two non-zero values,
               ' and the third non-zero back to 0. Setting 0 over 0, or 42 over 42, raises
               ' nothing and keeps the cached Items dictionary.
               If _customerProfileID = Nothing AndAlso Not value = Nothing OrElse _
			   Not value = Nothing AndAlso Not _customerProfileID.Equals(value) OrElse _
			   value = Nothing AndAlso Not _customerProfileID = Nothing Then
                   ' The field is written before the notification, so the getter already returns
                   ' the new value inside OnPropertyChanged and its handlers.
                   _customerProfileID = value
                   ' _items is cleared before OnPropertyChanged runs, so a handler that reads
                   ' Items during this notification gets the new value. Every setter uses this
                   ' order, so moving the clear below the call changes what handlers see.
                   ' Drops the snapshot built by Items so the next read rebuilds it with the new
                   ' value. A dictionary a caller already holds keeps the old value. Every setter
                   ' does this, and a new property needs the same line or Items will go stale.
                   _items = Nothing
                   ' The string literal must match the property name exactly. A rename that misses
                   ' this literal still reports changes, but under the old name.
                   OnPropertyChanged("CustomerProfileID")
               End If
           End Set
       End Property


       ''' <summary>
       ''' Worked case: a reader-loaded profile holding Integer.MinValue, set to 0. The first clause
       ''' is False because the field is not 0, the second is False because value is 0, and the
       ''' third is True. The change therefore fires, and Items is dropped.
       ''' </summary>
       Public Overridable Property LoyaltyLevelID() As Integer
           Get
               Return _loyaltyLevelID
           End Get
           Set(ByVal value As Integer)
               ' Same rule as CustomerProfileID, with Nothing meaning 0 for an Integer: 0 to 3
               ' raises a change, 3 to 3 does not.
               If _loyaltyLevelID = Nothing AndAlso Not value = Nothing OrElse _
			   Not value = Nothing AndAlso Not _loyaltyLevelID.Equals(value) OrElse _
			   value = Nothing AndAlso Not _loyaltyLevelID = Nothing Then
                   _loyaltyLevelID = value
                   _items = Nothing
                   OnPropertyChanged("LoyaltyLevelID")
               End If
           End Set
       End Property


       ''' <summary>
       ''' Because this class has a property named Type, the bare name Type inside the class means
       ''' this property. PropertyInformation writes System.Type in full for its local variable for
       ''' this reason.
       ''' </summary>
       Public Overridable Property Type() As String
           Get
               Return _type
           End Get
           Set(ByVal value As String)
               ' AndAlso binds tighter than OrElse. When _type is Nothing and value is not, the
               ' first clause short-circuits, so Equals is never called on a null field. Nothing
               ' and String.Empty count as different, so swapping one for the other raises a
               ' change. String.Equals is ordinal, so "abc" to "ABC" also raises one.
               If _type Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _type.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _type Is Nothing Then
                   _type = value
                   _items = Nothing
                   OnPropertyChanged("Type")
               End If
           End Set
       End Property


       ''' <summary>
       ''' Nothing limits the codes accepted here. Any Integer that differs from the current one,
       ''' including a negative value, is stored and reported.
       ''' </summary>
       Public Overridable Property Status() As Integer
           Get
               Return _status
           End Get
           Set(ByVal value As Integer)
               ' Empty sets Integer.MinValue here, which differs from 0 and therefore counts as a
               ' change.
               If _status = Nothing AndAlso Not value = Nothing OrElse _
			   Not value = Nothing AndAlso Not _status.Equals(value) OrElse _
			   value = Nothing AndAlso Not _status = Nothing Then
                   _status = value
                   _items = Nothing
                   OnPropertyChanged("Status")
               End If
           End Set
       End Property


       ''' <summary>
       ''' No range check is made. A future date, or Date.MinValue itself, is stored as given and
       ''' reported if it differs from the current value.
       ''' </summary>
       Public Overridable Property Birthday() As Date
           Get
               Return _birthday
           End Get
           Set(ByVal value As Date)
               ' For a Date, Nothing means Date.MinValue, so the first and third clauses test
               ' against that value. Date equality compares ticks only.
               If _birthday = Nothing AndAlso Not value = Nothing OrElse _
			   Not value = Nothing AndAlso Not _birthday.Equals(value) OrElse _
			   value = Nothing AndAlso Not _birthday = Nothing Then
                   _birthday = value
                   _items = Nothing
                   OnPropertyChanged("Birthday")
               End If
           End Set
       End Property


       Public Overridable Property Gender() As String
           Get
               Return _gender
           End Get
           Set(ByVal value As String)
               ' Worked cases. With _gender Nothing and value "F", the first clause is True. With
               ' "F" over "F", Equals is True, all three clauses are False, and nothing is raised.
               ' With Nothing over "F", the third clause is True and the change fires.
               If _gender Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _gender.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _gender Is Nothing Then
                   _gender = value
                   _items = Nothing
                   OnPropertyChanged("Gender")
               End If
           End Set
       End Property


       Public Overridable Property Religion() As String
           Get
               Return _religion
           End Get
           Set(ByVal value As String)
               ' A dictionary-loaded profile holds String.Empty here. Setting Nothing makes the
               ' third clause True, so clearing a Religion that already looks blank still raises a
               ' change and drops Items.
               If _religion Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _religion.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _religion Is Nothing Then
                   _religion = value
                   _items = Nothing
                   OnPropertyChanged("Religion")
               End If
           End Set
       End Property


       Public Overridable Property MaritalStatus() As String
           Get
               Return _maritalStatus
           End Get
           Set(ByVal value As String)
               ' With "Single" over "single", the first clause fails because the field is set. The
               ' second passes because ordinal Equals sees a different case, so the change fires.
               If _maritalStatus Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _maritalStatus.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _maritalStatus Is Nothing Then
                   _maritalStatus = value
                   _items = Nothing
                   OnPropertyChanged("MaritalStatus")
               End If
           End Set
       End Property


       Public Overridable Property Kids() As String
           Get
               Return _kids
           End Get
           Set(ByVal value As String)
               ' With Nothing over Nothing, each clause fails on its first operand: the first on
               ' value, the second on value, and the third on _kids. No change is raised.
               If _kids Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _kids.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _kids Is Nothing Then
                   _kids = value
                   _items = Nothing
                   OnPropertyChanged("Kids")
               End If
           End Set
       End Property


       Public Overridable Property Dwelling() As String
           Get
               Return _dwelling
           End Get
           Set(ByVal value As String)
               ' The clauses never call Equals on a Nothing field. If _dwelling is Nothing and
               ' value is not, the first clause ends the test. If both are Nothing, the second
               ' clause stops at its first operand.
               If _dwelling Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _dwelling.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _dwelling Is Nothing Then
                   _dwelling = value
                   _items = Nothing
                   OnPropertyChanged("Dwelling")
               End If
           End Set
       End Property


       Public Overridable Property Vehicle() As String
           Get
               Return _vehicle
           End Get
           Set(ByVal value As String)
               If _vehicle Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _vehicle.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _vehicle Is Nothing Then
                   _vehicle = value
                   _items = Nothing
                   OnPropertyChanged("Vehicle")
               End If
           End Set
       End Property


       Public Overridable Property Boat() As String
           Get
               Return _boat
           End Get
           Set(ByVal value As String)
               If _boat Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _boat.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _boat Is Nothing Then
                   _boat = value
                   _items = Nothing
                   OnPropertyChanged("Boat")
               End If
           End Set
       End Property


       Public Overridable Property Hobbies() As String
           Get
               Return _hobbies
           End Get
           Set(ByVal value As String)
               ' The whole text is compared. Appending one more hobby to the existing string
               ' counts as a change, while setting identical text again does not.
               If _hobbies Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _hobbies.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _hobbies Is Nothing Then
                   _hobbies = value
                   _items = Nothing
                   OnPropertyChanged("Hobbies")
               End If
           End Set
       End Property


       Public Overridable Property EducationLevel() As String
           Get
               Return _educationLevel
           End Get
           Set(ByVal value As String)
               If _educationLevel Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _educationLevel.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _educationLevel Is Nothing Then
                   _educationLevel = value
                   _items = Nothing
                   OnPropertyChanged("EducationLevel")
               End If
           End Set
       End Property


       Public Overridable Property UsualProduct() As String
           Get
               Return _usualProduct
           End Get
           Set(ByVal value As String)
               ' UsualProduct and FavouriteProduct are stored separately. Setting one neither
               ' reads nor changes the other, and each has its own notification name.
               If _usualProduct Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _usualProduct.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _usualProduct Is Nothing Then
                   _usualProduct = value
                   _items = Nothing
                   OnPropertyChanged("UsualProduct")
               End If
           End Set
       End Property


       Public Overridable Property FavouriteProduct() As String
           Get
               Return _favouriteProduct
           End Get
           Set(ByVal value As String)
               If _favouriteProduct Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _favouriteProduct.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _favouriteProduct Is Nothing Then
                   _favouriteProduct = value
                   _items = Nothing
                   OnPropertyChanged("FavouriteProduct")
               End If
           End Set
       End Property


       Public Overridable Property Preferences() As String
           Get
               Return _preferences
           End Get
           Set(ByVal value As String)
               If _preferences Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _preferences.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _preferences Is Nothing Then
                   _preferences = value
                   _items = Nothing
                   OnPropertyChanged("Preferences")
               End If
           End Set
       End Property


       Public Overridable Property Dislikes() As String
           Get
               Return _dislikes
           End Get
           Set(ByVal value As String)
               ' "abc" and "abc " differ under Equals, so trailing spaces left by input raise a
               ' change even when the visible text is the same.
               If _dislikes Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _dislikes.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _dislikes Is Nothing Then
                   _dislikes = value
                   _items = Nothing
                   OnPropertyChanged("Dislikes")
               End If
           End Set
       End Property


       Public Overridable Property Services() As String
           Get
               Return _services
           End Get
           Set(ByVal value As String)
               If _services Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _services.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _services Is Nothing Then
                   _services = value
                   _items = Nothing
                   OnPropertyChanged("Services")
               End If
           End Set
       End Property


       ''' <summary>
       ''' "Deitary" is the name used for the reader column, the dictionary key, the Items key and
       ''' the PropertyInformation lookup. Renaming the property means changing all of those
       ''' strings together.
       ''' </summary>
       Public Overridable Property Deitary() As String
           Get
               Return _deitary
           End Get
           Set(ByVal value As String)
               If _deitary Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _deitary.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _deitary Is Nothing Then
                   _deitary = value
                   _items = Nothing
                   ' Notifications for this property carry the name "Deitary", so handlers that
                   ' filter by property name must use that spelling.
                   OnPropertyChanged("Deitary")
               End If
           End Set
       End Property


       Public Overridable Property Allergies() As String
           Get
               Return _allergies
           End Get
           Set(ByVal value As String)
               If _allergies Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _allergies.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _allergies Is Nothing Then
                   _allergies = value
                   _items = Nothing
                   OnPropertyChanged("Allergies")
               End If
           End Set
       End Property


       Public Overridable Property Occupation() As String
           Get
               Return _occupation
           End Get
           Set(ByVal value As String)
               If _occupation Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _occupation.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _occupation Is Nothing Then
                   _occupation = value
                   _items = Nothing
                   OnPropertyChanged("Occupation")
               End If
           End Set
       End Property


       Public Overridable Property SpecialNotes() As String
           Get
               Return _specialNotes
           End Get
           Set(ByVal value As String)
               If _specialNotes Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _specialNotes.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _specialNotes Is Nothing Then
                   _specialNotes = value
                   _items = Nothing
                   OnPropertyChanged("SpecialNotes")
               End If
           End Set
       End Property


       ''' <summary>
       ''' A reader or dictionary without this value leaves Integer.MinValue here, not 0, so a
       ''' count of zero and an absent count stay distinct.
       ''' </summary>
       Public Overridable Property NumberOfVisits() As Integer
           Get
               Return _numberOfVisits
           End Get
           Set(ByVal value As Integer)
               ' Worked case: from 5 visits to 0. The first clause is False because the field is
               ' not 0, and the second is False because value is 0. The third is True because
               ' value is 0 and the field is not, so the change fires.
               If _numberOfVisits = Nothing AndAlso Not value = Nothing OrElse _
			   Not value = Nothing AndAlso Not _numberOfVisits.Equals(value) OrElse _
			   value = Nothing AndAlso Not _numberOfVisits = Nothing Then
                   _numberOfVisits = value
                   _items = Nothing
                   OnPropertyChanged("NumberOfVisits")
               End If
           End Set
       End Property


       Public Overridable Property AveragePurchase() As Decimal
           Get
               Return _averagePurchase
           End Get
           Set(ByVal value As Decimal)
               ' For a Decimal, Nothing is 0, and both = and Equals compare numeric value.
               ' Setting 1.00 over 1.0 therefore raises no change and keeps the cached Items.
               If _averagePurchase = Nothing AndAlso Not value = Nothing OrElse _
			   Not value = Nothing AndAlso Not _averagePurchase.Equals(value) OrElse _
			   value = Nothing AndAlso Not _averagePurchase = Nothing Then
                   _averagePurchase = value
                   _items = Nothing
                   OnPropertyChanged("AveragePurchase")
               End If
           End Set
       End Property


       ''' <summary>
       ''' "TotalPurcahse" is the spelling used for the reader column, the dictionary key, the
       ''' Items key and the PropertyInformation lookup. Renaming the property means changing all
       ''' of those strings together.
       ''' </summary>
       Public Overridable Property TotalPurcahse() As Decimal
           Get
               Return _totalPurcahse
           End Get
           Set(ByVal value As Decimal)
               ' Worked case: from Decimal.MinValue, after a row without the column, to 12.50. The
               ' first clause is False because the field is not 0. The second is True because
               ' value is non-zero and differs, so the change fires and Items is rebuilt on its
               ' next read.
               If _totalPurcahse = Nothing AndAlso Not value = Nothing OrElse _
			   Not value = Nothing AndAlso Not _totalPurcahse.Equals(value) OrElse _
			   value = Nothing AndAlso Not _totalPurcahse = Nothing Then
                   _totalPurcahse = value
                   _items = Nothing
                   OnPropertyChanged("TotalPurcahse")
               End If
           End Set
       End Property


       Public Overridable Property AccountingLiability() As Integer
           Get
               Return _accountingLiability
           End Get
           Set(ByVal value As Integer)
               ' Negative values pass. The setter tests only whether the value changed, so -5 over
               ' 0 fires through the first clause like any other new value.
               If _accountingLiability = Nothing AndAlso Not value = Nothing OrElse _
			   Not value = Nothing AndAlso Not _accountingLiability.Equals(value) OrElse _
			   value = Nothing AndAlso Not _accountingLiability = Nothing Then
                   _accountingLiability = value
                   _items = Nothing
                   OnPropertyChanged("AccountingLiability")
               End If
           End Set
       End Property


       Public Overridable Property FirstVisit() As Date
           Get
               Return _firstVisit
           End Get
           Set(ByVal value As Date)
               ' A reader-loaded field holding MxConstants.DATETIME_NULL is tested against
               ' Date.MinValue in the first and third clauses. Setting Date.MinValue over it fires
               ' unless the two dates have the same ticks.
               If _firstVisit = Nothing AndAlso Not value = Nothing OrElse _
			   Not value = Nothing AndAlso Not _firstVisit.Equals(value) OrElse _
			   value = Nothing AndAlso Not _firstVisit = Nothing Then
                   _firstVisit = value
                   _items = Nothing
                   OnPropertyChanged("FirstVisit")
               End If
           End Set
       End Property


       Public Overridable Property LastVisit() As Date
           Get
               Return _lastVisit
           End Get
           Set(ByVal value As Date)
               ' LastVisit is never compared with FirstVisit or with the current date. Only a
               ' change from the stored value matters here.
               If _lastVisit = Nothing AndAlso Not value = Nothing OrElse _
			   Not value = Nothing AndAlso Not _lastVisit.Equals(value) OrElse _
			   value = Nothing AndAlso Not _lastVisit = Nothing Then
                   _lastVisit = value
                   _items = Nothing
                   OnPropertyChanged("LastVisit")
               End If
           End Set
       End Property


       Public Overridable Property CustomerMailAddress1() As String
           Get
               Return _customerMailAddress1
           End Get
           Set(ByVal value As String)
               If _customerMailAddress1 Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _customerMailAddress1.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _customerMailAddress1 Is Nothing Then
                   _customerMailAddress1 = value
                   _items = Nothing
                   OnPropertyChanged("CustomerMailAddress1")
               End If
           End Set
       End Property


       Public Overridable Property CustomerMailAddress2() As String
           Get
               Return _customerMailAddress2
           End Get
           Set(ByVal value As String)
               If _customerMailAddress2 Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _customerMailAddress2.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _customerMailAddress2 Is Nothing Then
                   _customerMailAddress2 = value
                   _items = Nothing
                   OnPropertyChanged("CustomerMailAddress2")
               End If
           End Set
       End Property


       Public Overridable Property CustomerMailAddress3() As String
           Get
               Return _customerMailAddress3
           End Get
           Set(ByVal value As String)
               If _customerMailAddress3 Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _customerMailAddress3.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _customerMailAddress3 Is Nothing Then
                   _customerMailAddress3 = value
                   _items = Nothing
                   OnPropertyChanged("CustomerMailAddress3")
               End If
           End Set
       End Property


       Public Overridable Property CustomerMailCity() As String
           Get
               Return _customerMailCity
           End Get
           Set(ByVal value As String)
               If _customerMailCity Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _customerMailCity.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _customerMailCity Is Nothing Then
                   _customerMailCity = value
                   _items = Nothing
                   OnPropertyChanged("CustomerMailCity")
               End If
           End Set
       End Property


       Public Overridable Property CustomerMailState() As String
           Get
               Return _customerMailState
           End Get
           Set(ByVal value As String)
               If _customerMailState Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _customerMailState.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _customerMailState Is Nothing Then
                   _customerMailState = value
                   _items = Nothing
                   OnPropertyChanged("CustomerMailState")
               End If
           End Set
       End Property


       Public Overridable Property CustomerMailZip() As String
           Get
               Return _customerMailZip
           End Get
           Set(ByVal value As String)
               ' Zip codes are compared as exact text, so "01234" and "1234" count as different
               ' values.
               If _customerMailZip Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _customerMailZip.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _customerMailZip Is Nothing Then
                   _customerMailZip = value
                   _items = Nothing
                   OnPropertyChanged("CustomerMailZip")
               End If
           End Set
       End Property


       Public Overridable Property CustomerMailCountry() As String
           Get
               Return _customerMailCountry
           End Get
           Set(ByVal value As String)
               If _customerMailCountry Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _customerMailCountry.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _customerMailCountry Is Nothing Then
                   _customerMailCountry = value
                   _items = Nothing
                   OnPropertyChanged("CustomerMailCountry")
               End If
           End Set
       End Property


       Public Overridable Property CultureID() As Long
           Get
               Return _cultureID
           End Get
           Set(ByVal value As Long)
               ' Worked case: from the Long.MinValue marker to 7. The first clause is False
               ' because the field is not 0. The second is True because 7 is non-zero and differs,
               ' so the change fires.
               If _cultureID = Nothing AndAlso Not value = Nothing OrElse _
			   Not value = Nothing AndAlso Not _cultureID.Equals(value) OrElse _
			   value = Nothing AndAlso Not _cultureID = Nothing Then
                   _cultureID = value
                   _items = Nothing
                   OnPropertyChanged("CultureID")
               End If
           End Set
       End Property


       Public Overridable Property OrganizationName() As String
           Get
               Return _organizationName
           End Get
           Set(ByVal value As String)
               If _organizationName Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _organizationName.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _organizationName Is Nothing Then
                   _organizationName = value
                   _items = Nothing
                   OnPropertyChanged("OrganizationName")
               End If
           End Set
       End Property


       Public Overridable Property Notes() As String
           Get
               Return _notes
           End Get
           Set(ByVal value As String)
               If _notes Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _notes.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _notes Is Nothing Then
                   _notes = value
                   _items = Nothing
                   OnPropertyChanged("Notes")
               End If
           End Set
       End Property


       Public Overridable Property TaxExemptID() As String
           Get
               Return _taxExemptID
           End Get
           Set(ByVal value As String)
               ' Setting String.Empty over Nothing fires through the first clause, and Nothing
               ' over String.Empty fires through the third. Normalizing blanks in either direction
               ' is therefore reported as a change.
               If _taxExemptID Is Nothing AndAlso Not value Is Nothing OrElse _
			   Not value Is Nothing AndAlso Not _taxExemptID.Equals(value) OrElse _
			   value Is Nothing AndAlso Not _taxExemptID Is Nothing Then
                   _taxExemptID = value
                   _items = Nothing
                   OnPropertyChanged("TaxExemptID")
               End If
           End Set
       End Property

#End Region

#Region "Constructors"
       ''' <summary>
       ''' Default Constructor
       ''' </summary>
       Public Sub New()
           ' Leaves every field at its type default: 0, Date.MinValue or Nothing. These are not
           ' the MinValue, MxConstants.DATETIME_NULL and String.Empty sentinels that Empty and
           ' the dictionary constructor use.
           MyBase.New()
       End Sub


       ''' <summary>
       ''' Recommended Constructor
       ''' </summary>
       Public Sub New(ByVal customerProfileID As Long, ByVal loyaltyLevelID As Integer, ByVal type As String, ByVal status As Integer, ByVal birthday As Date, ByVal gender As String, ByVal religion As String, ByVal maritalStatus As String, ByVal kids As String, ByVal dwelling As String, ByVal vehicle As String, ByVal boat As String, ByVal hobbies As String, ByVal educationLevel As String, ByVal usualProduct As String, ByVal favouriteProduct As String, ByVal preferences As String, ByVal dislikes As String, ByVal services As String, ByVal deitary As String, ByVal allergies As String, ByVal occupation As String, ByVal specialNotes As String, ByVal numberOfVisits As Integer, ByVal averagePurchase As Decimal, ByVal totalPurcahse As Decimal, ByVal accountingLiability As Integer, ByVal firstVisit As Date, ByVal lastVisit As Date, ByVal customerMailAddress1 As String, ByVal customerMailAddress2 As String, ByVal customerMailAddress3 As String, ByVal customerMailCity As String, ByVal customerMailState As String, ByVal customerMailZip As String, ByVal customerMailCountry As String, ByVal cultureID As Long, ByVal organizationName As String, ByVal notes As String, ByVal taxExemptID As String)
           ' Assigns backing fields directly. Unlike the copy constructor, it raises no change
           ' notifications and checks none of its arguments. Parameters follow field declaration
           ' order.
           MyBase.New()
           ' Arguments are stored exactly as passed, including any markers. Passing Long.MinValue,
           ' Integer.MinValue and String.Empty mimics Empty, while 0 and Nothing mimic the default
           ' constructor.
           Me._customerProfileID = customerProfileID
           Me._loyaltyLevelID = loyaltyLevelID
           Me._type = type
           Me._status = status
           Me._birthday = birthday
           Me._gender = gender
           Me._religion = religion
           Me._maritalStatus = maritalStatus
           Me._kids = kids
           Me._dwelling = dwelling
           Me._vehicle = vehicle
           Me._boat = boat
           Me._hobbies = hobbies
           Me._educationLevel = educationLevel
           Me._usualProduct = usualProduct
           Me._favouriteProduct = favouriteProduct
           Me._preferences = preferences
           Me._dislikes = dislikes
           Me._services = services
           Me._deitary = deitary
           Me._allergies = allergies
           Me._occupation = occupation
           Me._specialNotes = specialNotes
           Me._numberOfVisits = numberOfVisits
           Me._averagePurchase = averagePurchase
           Me._totalPurcahse = totalPurcahse
           Me._accountingLiability = accountingLiability
           Me._firstVisit = firstVisit
           Me._lastVisit = lastVisit
           Me._customerMailAddress1 = customerMailAddress1
           Me._customerMailAddress2 = customerMailAddress2
           Me._customerMailAddress3 = customerMailAddress3
           Me._customerMailCity = customerMailCity
           Me._customerMailState = customerMailState
           Me._customerMailZip = customerMailZip
           Me._customerMailCountry = customerMailCountry
           Me._cultureID = cultureID
           Me._organizationName = organizationName
           Me._notes = notes
           ' _items is left Nothing, so the first read of Items reflects these arguments.
           Me._taxExemptID = taxExemptID
       End Sub


       ''' <summary>
       ''' Constructor that allows properties to be initialized from a DataReader
       ''' </summary>
       Public Sub New(ByVal reader As IDataReader)
           ' Closes the reader once the profile is loaded; see the closeAfterRead overload.
           Me.New(reader, True)
       End Sub

       ''' <summary>
       ''' Constructor that allows properties to be initialized from a DataReader
       ''' </summary>
       Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
           ' Fields are assigned directly, so no change notifications are raised and _items stays
           ' Nothing until Items is first read.
           MyBase.New()


           ' The last argument is the fallback handed to the helper: MinValue for numbers,
           ' MxConstants.DATETIME_NULL for dates and Nothing for strings. Column names are the
           ' property names exactly as spelled.
           Me._customerProfileID = DataHelper.TryGetValueFromReader(Of Long)(reader, "CustomerProfileID", Long.MinValue)
           ' Each call names its column and gives the field's type as the type argument. Every
           ' assignment stands alone, so the order of these lines does not change the stored
           ' values.
           Me._loyaltyLevelID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "LoyaltyLevelID", Integer.MinValue)
           ' Strings fall back to Nothing here, while the dictionary constructor and Empty use
           ' String.Empty. The setters treat the two as different, so code testing a string field
           ' against String.Empty, or against Empty, must also allow for Nothing on a row-loaded
           ' profile.
           Me._type = DataHelper.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
           Me._status = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Status", Integer.MinValue)
           ' Dates pass MxConstants.DATETIME_NULL rather than Date.MinValue as their last
           ' argument. A profile built from a row without this column may therefore hold a
           ' different date than the default constructor leaves.
           Me._birthday = DataHelper.TryGetValueFromReader(Of Date)(reader, "Birthday", MxConstants.DATETIME_NULL)
           Me._gender = DataHelper.TryGetValueFromReader(Of String)(reader, "Gender", Nothing)
           Me._religion = DataHelper.TryGetValueFromReader(Of String)(reader, "Religion", Nothing)
           Me._maritalStatus = DataHelper.TryGetValueFromReader(Of String)(reader, "MaritalStatus", Nothing)
           Me._kids = DataHelper.TryGetValueFromReader(Of String)(reader, "Kids", Nothing)
           Me._dwelling = DataHelper.TryGetValueFromReader(Of String)(reader, "Dwelling", Nothing)
           Me._vehicle = DataHelper.TryGetValueFromReader(Of String)(reader, "Vehicle", Nothing)
           Me._boat = DataHelper.TryGetValueFromReader(Of String)(reader, "Boat", Nothing)
           Me._hobbies = DataHelper.TryGetValueFromReader(Of String)(reader, "Hobbies", Nothing)
           Me._educationLevel = DataHelper.TryGetValueFromReader(Of String)(reader, "EducationLevel", Nothing)
           Me._usualProduct = DataHelper.TryGetValueFromReader(Of String)(reader, "UsualProduct", Nothing)
           Me._favouriteProduct = DataHelper.TryGetValueFromReader(Of String)(reader, "FavouriteProduct", Nothing)
           Me._preferences = DataHelper.TryGetValueFromReader(Of String)(reader, "Preferences", Nothing)
           Me._dislikes = DataHelper.TryGetValueFromReader(Of String)(reader, "Dislikes", Nothing)
           Me._services = DataHelper.TryGetValueFromReader(Of String)(reader, "Services", Nothing)
           ' The column is looked up as "Deitary", so a result set feeding this constructor must
           ' use that spelling.
           Me._deitary = DataHelper.TryGetValueFromReader(Of String)(reader, "Deitary", Nothing)
           Me._allergies = DataHelper.TryGetValueFromReader(Of String)(reader, "Allergies", Nothing)
           Me._occupation = DataHelper.TryGetValueFromReader(Of String)(reader, "Occupation", Nothing)
           Me._specialNotes = DataHelper.TryGetValueFromReader(Of String)(reader, "SpecialNotes", Nothing)
           Me._numberOfVisits = DataHelper.TryGetValueFromReader(Of Integer)(reader, "NumberOfVisits", Integer.MinValue)
           ' Money fields fall back to Decimal.MinValue, so an absent amount is not read as 0.
           Me._averagePurchase = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "AveragePurchase", Decimal.MinValue)
           ' The column is looked up as "TotalPurcahse", so a query must alias the total to that
           ' spelling for it to be read.
           Me._totalPurcahse = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "TotalPurcahse", Decimal.MinValue)
           Me._accountingLiability = DataHelper.TryGetValueFromReader(Of Integer)(reader, "AccountingLiability", Integer.MinValue)
           Me._firstVisit = DataHelper.TryGetValueFromReader(Of Date)(reader, "FirstVisit", MxConstants.DATETIME_NULL)
           Me._lastVisit = DataHelper.TryGetValueFromReader(Of Date)(reader, "LastVisit", MxConstants.DATETIME_NULL)
           Me._customerMailAddress1 = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailAddress1", Nothing)
           Me._customerMailAddress2 = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailAddress2", Nothing)
           Me._customerMailAddress3 = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailAddress3", Nothing)
           Me._customerMailCity = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailCity", Nothing)
           Me._customerMailState = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailState", Nothing)
           Me._customerMailZip = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailZip", Nothing)
           Me._customerMailCountry = DataHelper.TryGetValueFromReader(Of String)(reader, "CustomerMailCountry", Nothing)
           ' CultureID is read as a Long, like CustomerProfileID, and the other integer columns
           ' are read as Integer.
           Me._cultureID = DataHelper.TryGetValueFromReader(Of Long)(reader, "CultureID", Long.MinValue)
           Me._organizationName = DataHelper.TryGetValueFromReader(Of String)(reader, "OrganizationName", Nothing)
           Me._notes = DataHelper.TryGetValueFromReader(Of String)(reader, "Notes", Nothing)
           ' This is the last column read. Nothing after it touches the reader except the optional
           ' close below.
           Me._taxExemptID = DataHelper.TryGetValueFromReader(Of String)(reader, "TaxExemptID", Nothing)


           ' The reader is closed only after every column has been read. The one-argument
           ' constructor passes True, so a caller walking several rows through one reader must
           ' use this overload with False, or the reader is closed after the first profile.
           If closeAfterRead Then reader.Close()

       End Sub


       ''' <summary>
       ''' Constructor that allows a IDictionary to be used to initialize property values
       ''' </summary>
       Public Sub New(ByVal dictionary As IDictionary)
           ' Uses the same names as the reader constructor. Missing entries give MinValue for
           ' numbers, MxConstants.DATETIME_NULL for dates and String.Empty for strings. Fields
           ' are assigned directly, so no change notifications are raised.
           MyBase.New()


           ' Items of another profile returns a Dictionary(Of String, Object), which implements
           ' IDictionary and uses these same key spellings, so its result can be passed here.
           Me._customerProfileID = DataHelper.TryGetValueFromDictionary(Of Long) _
							(dictionary, "CustomerProfileID", Long.MinValue)

           Me._loyaltyLevelID = DataHelper.TryGetValueFromDictionary(Of Integer) _
							(dictionary, "LoyaltyLevelID", Integer.MinValue)

           Me._type = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "Type", String.Empty)

           Me._status = DataHelper.TryGetValueFromDictionary(Of Integer) _
							(dictionary, "Status", Integer.MinValue)

           ' Like the reader constructor, missing dates fall back to MxConstants.DATETIME_NULL, so
           ' both loaders agree on the date marker and differ only for strings.
           Me._birthday = DataHelper.TryGetValueFromDictionary(Of Date) _
							(dictionary, "Birthday", MxConstants.DATETIME_NULL)

           Me._gender = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "Gender", String.Empty)

           Me._religion = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "Religion", String.Empty)

           Me._maritalStatus = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "MaritalStatus", String.Empty)

           Me._kids = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "Kids", String.Empty)

           Me._dwelling = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "Dwelling", String.Empty)

           Me._vehicle = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "Vehicle", String.Empty)

           Me._boat = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "Boat", String.Empty)

           Me._hobbies = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "Hobbies", String.Empty)

           Me._educationLevel = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "EducationLevel", String.Empty)

           Me._usualProduct = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "UsualProduct", String.Empty)

           Me._favouriteProduct = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "FavouriteProduct", String.Empty)

           Me._preferences = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "Preferences", String.Empty)

           Me._dislikes = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "Dislikes", String.Empty)

           Me._services = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "Services", String.Empty)

           ' The key is "Deitary", the same spelling as the property and the reader column.
           Me._deitary = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "Deitary", String.Empty)

           Me._allergies = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "Allergies", String.Empty)

           Me._occupation = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "Occupation", String.Empty)

           Me._specialNotes = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "SpecialNotes", String.Empty)

           Me._numberOfVisits = DataHelper.TryGetValueFromDictionary(Of Integer) _
							(dictionary, "NumberOfVisits", Integer.MinValue)

           Me._averagePurchase = DataHelper.TryGetValueFromDictionary(Of Decimal) _
							(dictionary, "AveragePurchase", Decimal.MinValue)

           ' The key is "TotalPurcahse", so a dictionary built by hand must use this spelling or
           ' the total falls back to Decimal.MinValue.
           Me._totalPurcahse = DataHelper.TryGetValueFromDictionary(Of Decimal) _
							(dictionary, "TotalPurcahse", Decimal.MinValue)

           Me._accountingLiability = DataHelper.TryGetValueFromDictionary(Of Integer) _
							(dictionary, "AccountingLiability", Integer.MinValue)

           Me._firstVisit = DataHelper.TryGetValueFromDictionary(Of Date) _
							(dictionary, "FirstVisit", MxConstants.DATETIME_NULL)

           Me._lastVisit = DataHelper.TryGetValueFromDictionary(Of Date) _
							(dictionary, "LastVisit", MxConstants.DATETIME_NULL)

           Me._customerMailAddress1 = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "CustomerMailAddress1", String.Empty)

           Me._customerMailAddress2 = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "CustomerMailAddress2", String.Empty)

           Me._customerMailAddress3 = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "CustomerMailAddress3", String.Empty)

           Me._customerMailCity = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "CustomerMailCity", String.Empty)

           Me._customerMailState = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "CustomerMailState", String.Empty)

           Me._customerMailZip = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "CustomerMailZip", String.Empty)

           Me._customerMailCountry = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "CustomerMailCountry", String.Empty)

           Me._cultureID = DataHelper.TryGetValueFromDictionary(Of Long) _
							(dictionary, "CultureID", Long.MinValue)

           Me._organizationName = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "OrganizationName", String.Empty)

           Me._notes = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "Notes", String.Empty)

           ' _items is not set here, so Items is built from these values on its first read.
           Me._taxExemptID = DataHelper.TryGetValueFromDictionary(Of String) _
							(dictionary, "TaxExemptID", String.Empty)

       End Sub


       ''' <summary>
       ''' Constructor that allows a CustomerProfile to be cloned
       ''' </summary>
       Public Sub New(ByVal source As CustomerProfile)
           ' Goes through the property setters rather than the fields. OnPropertyChanged fires
           ' for every copied value that differs from its type default (0, Date.MinValue,
           ' Nothing), and fields equal to the default in source raise nothing. If source is
           ' Nothing, the first line throws NullReferenceException. Strings are shared, which
           ' ties nothing together since String is immutable.
           MyBase.New()


           ' CustomerProfileID is copied first. Each setter fires as soon as its own value lands,
           ' so a handler on this new instance sees a partly copied profile until the last line
           ' has run.
           CustomerProfileID = source.CustomerProfileID
           LoyaltyLevelID = source.LoyaltyLevelID
           Type = source.Type
           ' A reader-loaded source carries Integer.MinValue here. The marker is copied across
           ' and, being non-zero, fires a change on the new instance.
           Status = source.Status
           ' A source date equal to Date.MinValue raises nothing, because the new field already
           ' holds that default. Any other date, MxConstants.DATETIME_NULL included, is copied and
           ' fires.
           Birthday = source.Birthday
           Gender = source.Gender
           ' A source string of Nothing raises nothing. A source String.Empty fires through the
           ' first clause, so copying a dictionary-loaded profile reports every blank string as a
           ' change.
           Religion = source.Religion
           MaritalStatus = source.MaritalStatus
           Kids = source.Kids
           Dwelling = source.Dwelling
           Vehicle = source.Vehicle
           Boat = source.Boat
           Hobbies = source.Hobbies
           EducationLevel = source.EducationLevel
           UsualProduct = source.UsualProduct
           FavouriteProduct = source.FavouriteProduct
           Preferences = source.Preferences
           Dislikes = source.Dislikes
           Services = source.Services
           ' The copy reads and writes the property named Deitary, the same spelling used
           ' everywhere else for this value.
           Deitary = source.Deitary
           Allergies = source.Allergies
           Occupation = source.Occupation
           SpecialNotes = source.SpecialNotes
           NumberOfVisits = source.NumberOfVisits
           AveragePurchase = source.AveragePurchase
           ' Decimal.MinValue from a source loaded without totals is non-zero and is copied with a
           ' change notification.
           TotalPurcahse = source.TotalPurcahse
           AccountingLiability = source.AccountingLiability
           FirstVisit = source.FirstVisit
           LastVisit = source.LastVisit
           CustomerMailAddress1 = source.CustomerMailAddress1
           CustomerMailAddress2 = source.CustomerMailAddress2
           CustomerMailAddress3 = source.CustomerMailAddress3
           CustomerMailCity = source.CustomerMailCity
           CustomerMailState = source.CustomerMailState
           CustomerMailZip = source.CustomerMailZip
           CustomerMailCountry = source.CustomerMailCountry
           CultureID = source.CultureID
           OrganizationName = source.OrganizationName
           Notes = source.Notes
           ' Each setter that changes a field also drops the snapshot, so after the copy Items
           ' always matches the copied fields.
           TaxExemptID = source.TaxExemptID

       End Sub

       ''' <summary>
       ''' XmlIgnore keeps this computed view out of XML serialization. The individual properties
       ''' carry the data.
       ''' </summary>
       <XmlIgnore()> _
       Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
           Get
               ' Built once and reused until a setter clears _items. Keys are the property names
               ' as spelled, including "Deitary" and "TotalPurcahse", and follow the same order
               ' as PropertyInformation. Dictionary.Add throws ArgumentException on a duplicate
               ' key, so each name may appear only once. Values are boxed copies of the fields
               ' taken at build time.
               If _items Is Nothing Then
                   ' The dictionary uses the default comparer, so keys are case sensitive.
                   ' Items("deitary") throws KeyNotFoundException, while Items("Deitary")
                   ' succeeds.
                   _items = New Dictionary(Of String, Object)
                   ' Value types are boxed at Add. A later change to CustomerProfileID does not
                   ' alter the Long stored here; the setter drops the whole dictionary instead.
                   _items.Add("CustomerProfileID", _customerProfileID)
                   _items.Add("LoyaltyLevelID", _loyaltyLevelID)
                   ' A Nothing string is stored as a Nothing value, not left out. The key "Type"
                   ' is present on every snapshot whatever the field holds.
                   _items.Add("Type", _type)
                   _items.Add("Status", _status)
                   ' The Date is boxed as stored, so a profile built from a row or dictionary
                   ' without a birthday reports MxConstants.DATETIME_NULL here, not Date.MinValue.
                   _items.Add("Birthday", _birthday)
                   _items.Add("Gender", _gender)
                   _items.Add("Religion", _religion)
                   _items.Add("MaritalStatus", _maritalStatus)
                   _items.Add("Kids", _kids)
                   _items.Add("Dwelling", _dwelling)
                   _items.Add("Vehicle", _vehicle)
                   _items.Add("Boat", _boat)
                   _items.Add("Hobbies", _hobbies)
                   _items.Add("EducationLevel", _educationLevel)
                   _items.Add("UsualProduct", _usualProduct)
                   _items.Add("FavouriteProduct", _favouriteProduct)
                   _items.Add("Preferences", _preferences)
                   _items.Add("Dislikes", _dislikes)
                   _items.Add("Services", _services)
                   ' The key spelling matches the property, the reader column and the dictionary
                   ' key, so a snapshot passed to the dictionary constructor finds this value
                   ' again.
                   _items.Add("Deitary", _deitary)
                   _items.Add("Allergies", _allergies)
                   _items.Add("Occupation", _occupation)
                   _items.Add("SpecialNotes", _specialNotes)
                   _items.Add("NumberOfVisits", _numberOfVisits)
                   ' Decimal values are boxed with their scale intact, so an average stored as
                   ' 12.50 is reported as 12.50.
                   _items.Add("AveragePurchase", _averagePurchase)
                   _items.Add("TotalPurcahse", _totalPurcahse)
                   _items.Add("AccountingLiability", _accountingLiability)
                   _items.Add("FirstVisit", _firstVisit)
                   _items.Add("LastVisit", _lastVisit)
                   _items.Add("CustomerMailAddress1", _customerMailAddress1)
                   _items.Add("CustomerMailAddress2", _customerMailAddress2)
                   _items.Add("CustomerMailAddress3", _customerMailAddress3)
                   _items.Add("CustomerMailCity", _customerMailCity)
                   _items.Add("CustomerMailState", _customerMailState)
                   _items.Add("CustomerMailZip", _customerMailZip)
                   _items.Add("CustomerMailCountry", _customerMailCountry)
                   _items.Add("CultureID", _cultureID)
                   _items.Add("OrganizationName", _organizationName)
                   _items.Add("Notes", _notes)
                   ' This is the last of the entries, one for each property in declaration order.
                   ' A new property needs its own Add here as well as in PropertyInformation.
                   _items.Add("TaxExemptID", _taxExemptID)
               End If
               ' The cached dictionary itself is returned, not a copy. A caller that adds or
               ' removes keys changes what later reads return, until a setter clears _items.
               Return _items
           End Get
       End Property

       ''' <summary>
       ''' A Shared property, so one instance serves all callers in the process, and compared with
       ''' Is, every call returns the same object.
       ''' </summary>
       Public Shared ReadOnly Property [Empty]() As CustomerProfile
           Get
               ' Created on first access. After that, every call returns this one shared
               ' instance. Its values are set through the setters, and each differs from the type
               ' default, so each raises a change notification on this instance and clears its
               ' _items.
               If _empty Is Nothing Then
                   ' The default constructor leaves type defaults, so each assignment below
                   ' differs from the current value, passes the setter's test and fires a
                   ' notification on this local instance.
                   Dim emptyInstance As New CustomerProfile

                   With emptyInstance
                       ' These sentinels match the fallbacks of the dictionary constructor field
                       ' for field (MinValue, String.Empty, MxConstants.DATETIME_NULL). A profile
                       ' loaded from a dictionary with none of the keys therefore holds the same
                       ' values as Empty.
                       .CustomerProfileID = Long.MinValue
                       ' Worked case: Integer.MinValue over 0. The first clause is False because
                       ' the field is 0 but needs value to be 0 for nothing; the second is True
                       ' because value is non-zero and differs from 0.
                       .LoyaltyLevelID = Integer.MinValue
                       ' String.Empty over Nothing makes the first clause True. Even an empty
                       ' string counts as a change here, so Empty's strings are String.Empty, not
                       ' Nothing.
                       .Type = String.Empty
                       .Status = Integer.MinValue
                       ' The date marker comes from MxConstants rather than Date.MinValue,
                       ' matching the reader and dictionary constructors.
                       .Birthday = MxConstants.DATETIME_NULL
                       .Gender = String.Empty
                       .Religion = String.Empty
                       .MaritalStatus = String.Empty
                       .Kids = String.Empty
                       .Dwelling = String.Empty
                       .Vehicle = String.Empty
                       .Boat = String.Empty
                       .Hobbies = String.Empty
                       .EducationLevel = String.Empty
                       .UsualProduct = String.Empty
                       .FavouriteProduct = String.Empty
                       .Preferences = String.Empty
                       .Dislikes = String.Empty
                       .Services = String.Empty
                       .Deitary = String.Empty
                       .Allergies = String.Empty
                       .Occupation = String.Empty
                       .SpecialNotes = String.Empty
                       .NumberOfVisits = Integer.MinValue
                       ' Decimal.MinValue marks "no amount" on Empty and keeps it apart from a
                       ' real average of 0.
                       .AveragePurchase = Decimal.MinValue
                       .TotalPurcahse = Decimal.MinValue
                       .AccountingLiability = Integer.MinValue
                       .FirstVisit = MxConstants.DATETIME_NULL
                       .LastVisit = MxConstants.DATETIME_NULL
                       .CustomerMailAddress1 = String.Empty
                       .CustomerMailAddress2 = String.Empty
                       .CustomerMailAddress3 = String.Empty
                       .CustomerMailCity = String.Empty
                       .CustomerMailState = String.Empty
                       .CustomerMailZip = String.Empty
                       .CustomerMailCountry = String.Empty
                       .CultureID = Long.MinValue
                       .OrganizationName = String.Empty
                       .Notes = String.Empty
                       ' This is the last assignment. Every property now holds its marker value,
                       ' and _items is Nothing because each setter cleared it.
                       .TaxExemptID = String.Empty
                   End With
                   ' The shared field is set only after the With block ends, so within this getter
                   ' _empty never refers to a half-filled profile.
                   _empty = emptyInstance
               End If
               ' On the first call, this returns the instance just built. On later calls, the If
               ' is skipped and the same instance is returned.
               Return _empty
           End Get
       End Property

#End Region

#Region " Methods "
       ''' <summary>
       ''' Builds a new collection on every call, listing the properties in the same order as Items
       ''' and the constructors. Type.GetProperty returns Nothing for a name it cannot find. A
       ''' property renamed without updating its string here adds Nothing to the collection rather
       ''' than failing at this point.
       ''' </summary>
       Public Shared Function PropertyInformation() As PropertyInfoCollection
           ' A new collection is built on every call, so a caller may change the returned
           ' collection without affecting later calls.
           Dim collection As New PropertyInfoCollection
           ' The type is GetType(CustomerProfile), not the runtime type of an instance, so
           ' properties added only by a derived class are not listed.
           Dim classType As System.Type = GetType(CustomerProfile)

           ' Names are looked up exactly as written and must match the declared property names,
           ' including "Deitary" and "TotalPurcahse".
           collection.Add(classType.GetProperty("CustomerProfileID"))
           ' GetProperty with a name alone searches public instance and static properties and
           ' matches case sensitively. Every name below is a public property of this class, so
           ' each lookup finds it.
           collection.Add(classType.GetProperty("LoyaltyLevelID"))
           ' The string "Type" finds this class's property named Type, not System.Type.
           collection.Add(classType.GetProperty("Type"))
           collection.Add(classType.GetProperty("Status"))
           collection.Add(classType.GetProperty("Birthday"))
           collection.Add(classType.GetProperty("Gender"))
           collection.Add(classType.GetProperty("Religion"))
           collection.Add(classType.GetProperty("MaritalStatus"))
           collection.Add(classType.GetProperty("Kids"))
           collection.Add(classType.GetProperty("Dwelling"))
           collection.Add(classType.GetProperty("Vehicle"))
           collection.Add(classType.GetProperty("Boat"))
           collection.Add(classType.GetProperty("Hobbies"))
           collection.Add(classType.GetProperty("EducationLevel"))
           collection.Add(classType.GetProperty("UsualProduct"))
           collection.Add(classType.GetProperty("FavouriteProduct"))
           collection.Add(classType.GetProperty("Preferences"))
           collection.Add(classType.GetProperty("Dislikes"))
           collection.Add(classType.GetProperty("Services"))
           ' "Deitary" must match the declared property name for the lookup to succeed.
           collection.Add(classType.GetProperty("Deitary"))
           collection.Add(classType.GetProperty("Allergies"))
           collection.Add(classType.GetProperty("Occupation"))
           collection.Add(classType.GetProperty("SpecialNotes"))
           collection.Add(classType.GetProperty("NumberOfVisits"))
           collection.Add(classType.GetProperty("AveragePurchase"))
           ' "TotalPurcahse" must match the declared property name, the same spelling used by the
           ' columns and keys.
           collection.Add(classType.GetProperty("TotalPurcahse"))
           collection.Add(classType.GetProperty("AccountingLiability"))
           collection.Add(classType.GetProperty("FirstVisit"))
           collection.Add(classType.GetProperty("LastVisit"))
           collection.Add(classType.GetProperty("CustomerMailAddress1"))
           collection.Add(classType.GetProperty("CustomerMailAddress2"))
           collection.Add(classType.GetProperty("CustomerMailAddress3"))
           collection.Add(classType.GetProperty("CustomerMailCity"))
           collection.Add(classType.GetProperty("CustomerMailState"))
           collection.Add(classType.GetProperty("CustomerMailZip"))
           collection.Add(classType.GetProperty("CustomerMailCountry"))
           collection.Add(classType.GetProperty("CultureID"))
           collection.Add(classType.GetProperty("OrganizationName"))
           collection.Add(classType.GetProperty("Notes"))
           ' This is the last entry. The list has the same properties in the same order as Items
           ' and the constructors, and a new property needs a line here too.
           collection.Add(classType.GetProperty("TaxExemptID"))
           ' Callers receive the collection in insertion order, which is also the field
           ' declaration order.
           Return collection
       End Function


       ''' <summary>
       ''' Reader Info
       ''' </summary>
       Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
           ' Reader columns carry the same names as the properties, so this returns the same list
           ' as PropertyInformation.
           Return CustomerProfile.PropertyInformation()
       End Function


#End Region

   End Class

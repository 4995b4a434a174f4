' Models one customer child record as six fields behind change-aware properties. An instance can
' be filled from a full argument list, a data reader row, a name-keyed dictionary or another
' instance. Each setter that accepts a new value clears the cached dictionary built by Items and
' raises OnPropertyChanged with the property's name, so the next read of Items is rebuilt from the
' current fields. PropertyInformation lists the same six properties by reflection, and
' CustomerChildList hands that list to MxBusinessObjectDataReader to expose a collection of
' children as a reader. Empty supplies one shared placeholder whose string values match the
' dictionary constructor's defaults.
#Region ""

Imports System
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Xml.Serialization

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.MxDataUtility

#End Region

Namespace BaseSystem.Customer

    ''' <summary>
    ''' Represents a single instance of the Customer Child domain entity.
    ''' </summary>
    <Serializable()> _
    Public Class CustomerChild
        Inherits EntityBase

#Region " Properties "

        ''' <summary>
        ''' The unique identifier for a Customer Child
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property CustomerChildID() As Nullable(Of Integer)
            Get
                Return _customerChildID
            End Get
            Set(ByVal value As Nullable(Of Integer))
                ' Once an ID is held it can be replaced but not cleared. If the current ID is 5
                ' and the value is Nothing, this branch is entered and the inner test fails, so
                ' the ID stays 5 and no event fires. If both are Nothing, this branch is also
                ' entered and nothing changes. If the current ID is 5 and the value is 9, the
                ' inner test passes and 9 is stored.
                If (_customerChildID.HasValue = True OrElse value.HasValue = False) Then
                    If _customerChildID.HasValue AndAlso value.HasValue AndAlso _customerChildID.Value <> value.GetValueOrDefault() Then
                        _customerChildID = value

                        ' Dropping the cached dictionary forces Items to rebuild from the fields
                        ' on its next read; without it Items would keep reporting the old ID.
                        _items = Nothing
                        OnPropertyChanged("CustomerChildID")
                    End If
                Else
                    ' This path is reached only when no ID is held yet and the value has one, e.g.
                    ' Nothing to 7, which always counts as a change.
                    _customerChildID = value

                    _items = Nothing
                    OnPropertyChanged("CustomerChildID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Stays Nothing until an ID is assigned; the setter above never returns it to Nothing.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerChildID As Nullable(Of Integer)

        ''' <summary>
        ''' The identifier of the related Customer Information
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property CustomerInformationID() As Long
            Get
                Return _customerInformationID
            End Get
            Set(ByVal value As Long)
                ' A boxed Long is never Nothing, so the three clauses reduce to a plain inequality
                ' test. Setting 4 over 4 changes nothing, while setting 6 over 4 stores 6, clears
                ' the cache and raises the event.
                If CObj(_customerInformationID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _customerInformationID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_customerInformationID) Is Nothing Then
                    _customerInformationID = value

                    _items = Nothing
                    OnPropertyChanged("CustomerInformationID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Falls back to Long.MinValue when a reader or dictionary lacks this column, and is 0
        ''' after the basic constructor.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerInformationID As Long

        ''' <summary>
        ''' First name of the Child
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property FirstName() As String
            Get
                Return _firstName
            End Get
            Set(ByVal value As String)
                ' Null-aware comparison that treats Nothing and any string as different and
                ' compares two strings with String.Equals, which is ordinal and case-sensitive. So
                ' "ann" to "Ann" raises a change, "Ann" to "Ann" does not, and Nothing to
                ' String.Empty does.
                If _firstName Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not _firstName.Equals(value) OrElse value Is Nothing AndAlso Not _firstName Is Nothing Then
                    _firstName = value

                    _items = Nothing
                    OnPropertyChanged("FirstName")
                End If
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _firstName As String

        ''' <summary>
        ''' Last name of the Child
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property LastName() As String
            Get
                Return _lastName
            End Get
            Set(ByVal value As String)
                ' Same null-aware, case-sensitive test as FirstName; Nothing to String.Empty
                ' counts as a change.
                If _lastName Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not _lastName.Equals(value) OrElse value Is Nothing AndAlso Not _lastName Is Nothing Then
                    _lastName = value

                    _items = Nothing
                    OnPropertyChanged("LastName")
                End If
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _lastName As String

        ''' <summary>
        ''' Property Birthday
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property Birthday() As Date
            Get
                Return _birthday
            End Get
            Set(ByVal value As Date)
                ' Date is a value type, so the test is a plain inequality on the full Date value;
                ' two values on the same day but at different times count as a change.
                If CObj(_birthday) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _birthday.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_birthday) Is Nothing Then
                    _birthday = value

                    _items = Nothing
                    OnPropertyChanged("Birthday")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Holds MxConstants.DATETIME_NULL rather than an unset value when a reader, dictionary or
        ''' Empty supplies no birthday.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _birthday As Date

        ''' <summary>
        ''' Property Gender
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property Gender() As String
            Get
                Return _gender
            End Get
            Set(ByVal value As String)
                ' Free text with the same case-sensitive comparison; no set of allowed values is
                ' enforced here.
                If _gender Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not _gender.Equals(value) OrElse value Is Nothing AndAlso Not _gender Is Nothing Then
                    _gender = value

                    _items = Nothing
                    OnPropertyChanged("Gender")
                End If
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _gender As String

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Basic Constructor.
        ''' </summary>
        Public Sub New()
            'nothing
        End Sub

        ''' <summary>
        ''' Full Constructor.
        ''' </summary>
        ''' <param name="customerChildID"></param>
        ''' <param name="customerInformationID"></param>
        ''' <param name="firstName"></param>
        ''' <param name="lastName"></param>
        ''' <param name="birthday"></param>
        ''' <param name="gender"></param>
        Public Sub New(ByVal customerChildID As Nullable(Of Integer), ByVal customerInformationID As Long, ByVal firstName As String, ByVal lastName As String, ByVal birthday As Date, ByVal gender As String)
            ' Assigns the fields directly, bypassing the setters, so no OnPropertyChanged is
            ' raised and the ID rule in CustomerChildID does not apply; _items is still Nothing at
            ' this point.
            _customerChildID = customerChildID
            _customerInformationID = customerInformationID
            _firstName = firstName
            _lastName = lastName
            _birthday = birthday
            _gender = gender
        End Sub

        ''' <summary>
        ''' Data reader constructor, passes data from the columns into object
        ''' properties.
        ''' </summary>
        ''' <param name="reader"></param>
        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after copying one row, so this overload suits a reader with a
            ' single row; CustomerChildList uses the two-argument form with False.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Data reader constructor, passes data from the columns into object
        ''' properties.
        ''' </summary>
        ''' <param name="reader"></param>
        ''' <param name="closeAfterRead"></param>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Each call passes its fallback as the third argument: Nothing for the ID and the
            ' strings, Long.MinValue for the customer link and MxConstants.DATETIME_NULL for the
            ' birthday.
            _customerChildID = DataHelper.TryGetValueFromReader(reader, "CustomerChildID", CType(Nothing, Nullable(Of Integer)))
            _customerInformationID = DataHelper.TryGetValueFromReader(reader, "CustomerInformationID", Long.MinValue)
            _firstName = DataHelper.TryGetValueFromReader(reader, "FirstName", CType(Nothing, String))
            _lastName = DataHelper.TryGetValueFromReader(reader, "LastName", CType(Nothing, String))
            _birthday = DataHelper.TryGetValueFromReader(reader, "Birthday", MxConstants.DATETIME_NULL)
            _gender = DataHelper.TryGetValueFromReader(reader, "Gender", CType(Nothing, String))

            ' Only the reader's owner should close it; CustomerChildList passes False here so it
            ' can keep calling Read for the next row.
            If closeAfterRead = True Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Dictionary Constructor, passes data from the columns into object
        ''' properties.
        ''' </summary>
        ''' <param name="dictionary"></param>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Unlike the reader constructor, missing strings fall back to String.Empty rather than
            ' Nothing, so the two paths yield different values for the same missing column.
            _customerChildID = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerChildID", CType(Nothing, Nullable(Of Integer)))
            _customerInformationID = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerInformationID", Long.MinValue)
            _firstName = DataHelper.TryGetValueFromDictionary(dictionary, "FirstName", String.Empty)
            _lastName = DataHelper.TryGetValueFromDictionary(dictionary, "LastName", String.Empty)
            _birthday = DataHelper.TryGetValueFromDictionary(dictionary, "Birthday", MxConstants.DATETIME_NULL)
            _gender = DataHelper.TryGetValueFromDictionary(dictionary, "Gender", String.Empty)
        End Sub

        ''' <summary>
        ''' Clone Constructor, copies data from the passed in object into the new instance.
        ''' </summary>
        ''' <param name="source">The CustomerChild object to copy.</param>
        Public Sub New(ByVal source As CustomerChild)
            ' Copies through the setters, so each value that differs from the new instance's
            ' defaults raises OnPropertyChanged. For example, a source CustomerInformationID of
            ' Long.MinValue differs from the new 0 and fires, while a source ID of Nothing leaves
            ' the new ID at Nothing with no event.
            CustomerChildID = source.CustomerChildID
            CustomerInformationID = source.CustomerInformationID
            FirstName = source.FirstName
            LastName = source.LastName
            Birthday = source.Birthday
            Gender = source.Gender
        End Sub

#End Region

#Region " Brinofen Data Exchange Support "

        ''' <summary>
        ''' Access the properties of this object by name in a dictionary.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built lazily and cached; the same dictionary is returned on repeated reads until
                ' a setter sets _items to Nothing, after which it is rebuilt from the fields.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' A Nullable with no value boxes to Nothing, so an unsaved child stores
                    ' Nothing under this key.
                    _items.Add("CustomerChildID", _customerChildID)
                    _items.Add("CustomerInformationID", _customerInformationID)
                    _items.Add("FirstName", _firstName)
                    _items.Add("LastName", _lastName)
                    _items.Add("Birthday", _birthday)
                    _items.Add("Gender", _gender)
                End If
                Return _items
            End Get
        End Property
        Private _items As Dictionary(Of String, Object)

#End Region

#Region " Static Properties "

        ''' <summary>
        ''' Used for Generics.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property Empty() As CustomerChild
            Get
                ' Created on first access and then returned to every caller, so a change made to
                ' the returned instance is seen by all later users of Empty.
                If _empty Is Nothing = True Then
                    _empty = New CustomerChild

                    With _empty
                        ' The new instance's ID is already Nothing, so this assignment changes
                        ' nothing and raises no event. The following assignments raise events only
                        ' where they differ from the instance's defaults.
                        .CustomerChildID = New Nullable(Of Integer)
                        .CustomerInformationID = Long.MinValue
                        .FirstName = String.Empty
                        .LastName = String.Empty
                        .Birthday = MxConstants.DATETIME_NULL
                        .Gender = String.Empty
                    End With
                End If

                Return _empty
            End Get
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As CustomerChild


#End Region

#Region " Static Methods (Property Information) "

        ''' <summary>
        ''' Used for Generics using reflection (Data Binding)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' A new collection is built on each call, in this fixed order. GetProperty looks
            ' properties up by name, so renaming a property without updating its string here
            ' yields Nothing for that entry.
            Dim propertyInfoList As New PropertyInfoCollection
            Dim myType As Type = GetType(CustomerChild)
            propertyInfoList.Add(myType.GetProperty("CustomerChildID"))
            propertyInfoList.Add(myType.GetProperty("CustomerInformationID"))
            propertyInfoList.Add(myType.GetProperty("FirstName"))
            propertyInfoList.Add(myType.GetProperty("LastName"))
            propertyInfoList.Add(myType.GetProperty("Birthday"))
            propertyInfoList.Add(myType.GetProperty("Gender"))
            Return propertyInfoList
        End Function

        ''' <summary>
        ''' Delegates to PropertyInformation, so the reader built by CustomerChildList.CreateReader
        ''' exposes the same six properties in the same order.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class
End Namespace

' Holds one labour age category as a serializable entity: an ID, a label, a from and to age, and
' two colour strings. Its values come from explicit arguments, a data reader row, a dictionary or
' another instance. Each setter acts only when the value really changes. It then clears a cached
' name-to-value dictionary, which Items rebuilds lazily on its next read, and raises
' PropertyChanged. A shared Empty instance marks the unset state with Int32.MinValue and empty
' strings, and the shared functions return reflection metadata for the six stored properties.
Option Strict On
Option Explicit On 

Imports Microsoft.VisualBasic
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Attributes
Imports Brinofen.Common.Data
Imports Brinofen.Common.ExceptionHandling
Imports System.Reflection

Namespace Labour

    <Serializable()> _
    Public Class LabourAgeCategory
        Inherits EntityBase

#Region " Private Members "

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _labourAgeCategoryID As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _category As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _fromAge As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _toAge As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _foregroundColour As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _backgroundColour As String
        ''' <summary>
        ''' Cache built by Items. Every setter resets it to Nothing, so the next Items read reflects
        ''' the current field values rather than stale ones.
        ''' </summary>
        Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region

#Region "Public "

        ''' <summary>
        ''' The range is not stored; a new one is built from the current FromAge and ToAge on every
        ''' read.
        ''' </summary>
        Public ReadOnly Property AgeRange() As Range(Of Integer)
            Get
                Return New Range(Of Integer)(FromAge, ToAge)
            End Get
        End Property

        Public Overridable Property LabourAgeCategoryID() As Int32
            Get
                Return _labourAgeCategoryID
            End Get
            Set(ByVal value As Int32)
                ' Comparing first means that assigning the same ID again neither discards the
                ' Items cache nor raises PropertyChanged.
                If _labourAgeCategoryID <> value Then
                    _labourAgeCategoryID = value
                    _items = Nothing
                    OnPropertyChanged("LabourAgeCategoryID")
                End If
            End Set
        End Property

        Public Overridable Property Category() As String
            Get
                Return _category
            End Get
            Set(ByVal value As String)
                ' The three clauses cover Nothing to a value, a value to a different value, and a
                ' value to Nothing. OrElse and AndAlso short-circuit, so Equals is only reached
                ' when _category is non-null. Equals is an ordinal comparison, so changing "Adult"
                ' to "adult" counts as a change.
                If (_category Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _category.Equals(value)) OrElse (value Is Nothing AndAlso _category IsNot Nothing) Then
                    _category = value
                    _items = Nothing
                    OnPropertyChanged("Category")
                End If
            End Set
        End Property

        Public Overridable Property FromAge() As Int32
            Get
                Return _fromAge
            End Get
            Set(ByVal value As Int32)
                If _fromAge <> value Then
                    _fromAge = value
                    _items = Nothing
                    OnPropertyChanged("FromAge")
                End If
            End Set
        End Property

        Public Overridable Property ToAge() As Int32
            Get
                Return _toAge
            End Get
            Set(ByVal value As Int32)
                If _toAge <> value Then
                    _toAge = value
                    _items = Nothing
                    OnPropertyChanged("ToAge")
                End If
            End Set
        End Property

        ''' <summary> Labour Colour map foreground color i.e.font </summary>    
        Public Overridable Property ForegroundColour() As String
            Get
                Return _foregroundColour
            End Get
            Set(ByVal value As String)
                ' Uses the same null-aware three-clause test as Category, so setting Nothing over
                ' Nothing does nothing.
                If (_foregroundColour Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _foregroundColour.Equals(value)) OrElse (value Is Nothing AndAlso _foregroundColour IsNot Nothing) Then
                    _foregroundColour = value
                    _items = Nothing
                    OnPropertyChanged("ForegroundColour")
                End If
            End Set
        End Property

        ''' <summary> Labour Colour map background color i.e. backcolor of cell</summary>    
        Public Overridable Property BackgroundColour() As String
            Get
                Return _backgroundColour
            End Get
            Set(ByVal value As String)
                ' Same change test as ForegroundColour; only a real change clears the cache and
                ' notifies.
                If (_backgroundColour Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _backgroundColour.Equals(value)) OrElse (value Is Nothing AndAlso _backgroundColour IsNot Nothing) Then
                    _backgroundColour = value
                    _items = Nothing
                    OnPropertyChanged("BackgroundColour")
                End If
            End Set
        End Property


#End Region

#Region " Constructors "

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns the fields directly rather than through the setters, so construction raises no
        ''' PropertyChanged. Items is built on its first read.
        ''' </summary>
        Public Sub New(ByVal labourAgeCategoryID As Int32, ByVal category As String, ByVal fromAge As Int32, ByVal toAge As Int32, ByVal foregroundColour As String, ByVal backgroundColour As String)
            Me._labourAgeCategoryID = labourAgeCategoryID
            Me._category = category
            Me._fromAge = fromAge
            Me._toAge = toAge
            Me._foregroundColour = foregroundColour
            Me._backgroundColour = backgroundColour
        End Sub


        ''' <summary>
        ''' Passes closeAfterRead as True, so the reader is closed once this row has been read. A
        ''' caller looping over several rows needs the two-argument overload with False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads the reader's current row. Each call passes a fallback: Int32.MinValue for the
        ''' integer columns and Nothing for the string columns. The integer fallback matches the
        ''' sentinel that Empty uses.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Me._labourAgeCategoryID = DataHelper.TryGetValueFromReader(Of Int32)(reader, "LabourAgeCategoryID", Int32.MinValue)
            Me._category = DataHelper.TryGetValueFromReader(Of String)(reader, "Category", Nothing)
            Me._fromAge = DataHelper.TryGetValueFromReader(Of Int32)(reader, "FromAge", Int32.MinValue)
            Me._toAge = DataHelper.TryGetValueFromReader(Of Int32)(reader, "ToAge", Int32.MinValue)
            Me._foregroundColour = DataHelper.TryGetValueFromReader(Of String)(reader, "ForegroundColour", Nothing)
            Me._backgroundColour = DataHelper.TryGetValueFromReader(Of String)(reader, "BackgroundColour", Nothing)
            ' The reader is closed only when asked, so the caller decides whether it stays usable
            ' for further rows.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Unlike the reader constructor, this passes String.Empty rather than Nothing as the
        ''' string fallback. A category built from a dictionary can therefore differ in its nulls
        ''' from one read from a reader.
        ''' </summary>
        Public Sub New(ByVal dictionary As System.Collections.IDictionary)
            Me._labourAgeCategoryID = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "LabourAgeCategoryID", Int32.MinValue)
            Me._category = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Category", String.Empty)
            Me._fromAge = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "FromAge", Int32.MinValue)
            Me._toAge = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "ToAge", Int32.MinValue)
            Me._foregroundColour = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ForegroundColour", String.Empty)
            Me._backgroundColour = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "BackgroundColour", String.Empty)
        End Sub

        ''' <summary>
        ''' Copies through the property setters, not the fields, so any value that differs from the
        ''' new instance's defaults (0 or Nothing) raises PropertyChanged. A null source throws at
        ''' the first read.
        ''' </summary>
        Public Sub New(ByVal source As LabourAgeCategory)
            LabourAgeCategoryID = source.LabourAgeCategoryID
            Category = source.Category
            FromAge = source.FromAge
            ToAge = source.ToAge
            ForegroundColour = source.ForegroundColour
            BackgroundColour = source.BackgroundColour
        End Sub
#End Region

#Region " Overriden Methods "

        ''' <summary>
        ''' XmlIgnore keeps this derived cache out of XML serialization. The keys are the property
        ''' names, and the values are the field values at the moment the dictionary was built.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' The dictionary is built once and kept until a setter sets _items back to
                ' Nothing.
                If _items Is Nothing Then
                    _items = New System.Collections.Generic.Dictionary(Of String, Object)()
                    _items.Add("LabourAgeCategoryID", _labourAgeCategoryID)
                    _items.Add("Category", _category)
                    _items.Add("FromAge", _fromAge)
                    _items.Add("ToAge", _toAge)
                    _items.Add("ForegroundColour", _foregroundColour)
                    _items.Add("BackgroundColour", _backgroundColour)
                End If
                Return _items
            End Get
        End Property
#End Region

#Region " Shared Methods "

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As LabourAgeCategory
        ''' <summary>
        ''' Lazily created on first access, then the same instance is returned to every caller. It
        ''' is built through the setters; because every sentinel differs from the type defaults,
        ''' each setter records its value.
        ''' </summary>
        Public Shared ReadOnly Property [Empty]() As LabourAgeCategory
            Get
                If _empty Is Nothing Then
                    ' The instance goes into the shared field only after it is fully populated, so
                    ' readers of _empty never see a partly set object.
                    Dim emptyInstance As New LabourAgeCategory()
                    With emptyInstance
                        .LabourAgeCategoryID = Int32.MinValue
                        .Category = String.Empty
                        .FromAge = Int32.MinValue
                        .ToAge = Int32.MinValue
                        .ForegroundColour = String.Empty
                        .BackgroundColour = String.Empty
                    End With
                    _empty = emptyInstance
                End If

                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Looks up each property by its exact name. GetProperty returns Nothing for a name that
        ''' does not exist, so these strings must match the property names. The order follows the
        ''' field order used in Items.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection

            Dim info As New PropertyInfoCollection()
            With info
                Dim thisType As Type = GetType(LabourAgeCategory)
                .Add(thisType.GetProperty("LabourAgeCategoryID"))
                .Add(thisType.GetProperty("Category"))
                .Add(thisType.GetProperty("FromAge"))
                .Add(thisType.GetProperty("ToAge"))
                .Add(thisType.GetProperty("ForegroundColour"))
                .Add(thisType.GetProperty("BackgroundColour"))
            End With

            Return info
        End Function

        ''' <summary>
        ''' Returns exactly the same collection as PropertyInformation, so this function and
        ''' PropertyInformation describe the same six properties.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region

    End Class

End Namespace

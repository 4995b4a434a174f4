' Carries one loyalty benefits summary row: StoreRegistered, Reward and StoreRedeemed strings plus
' a Redeems count. It loads from a DataRow, from the current row of a data reader, from a
' dictionary or from explicit values. Its setters compare old and new values, clear the cached
' Items dictionary on a change and raise OnPropertyChanged. PropertyInformation lists the four
' properties that Items exposes, and ReaderPropertyInformation returns that same set for readers.
Imports System
Imports System.Collections.Generic
Imports System.Diagnostics
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Validation
Imports RENVATEC.Utilities

Namespace Welmera

    <Serializable()> _
    Public Class LoyaltyBenefitsSummary
        Inherits EntityBase

#Region "Members"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _storeRegistered As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _reward As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _storeRedeemed As String
        ''' <summary>
        ''' Redeems uses 0 as its starting value, in every loader's fallback and in Empty, so a
        ''' count missing from the source reads as 0.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _redeems As Int64 = 0

        ''' <summary>
        ''' Caches the instance returned by Empty; it stays Nothing until Empty is first read.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As LoyaltyBenefitsSummary

        ''' <summary>
        ''' Built lazily by Items and reset to Nothing by any setter that changes a value.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Only Redeems has an initializer. The strings start as Nothing, whereas Empty sets them
        ''' to String.Empty.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns the fields directly, so no OnPropertyChanged is raised.
        ''' </summary>
        Public Sub New(ByVal storeRegistered As String, ByVal reward As String, ByVal storeRedeemed As String, ByVal redeems As Int64)

            Me._storeRegistered = storeRegistered
            Me._reward = reward
            Me._storeRedeemed = storeRedeemed
            Me._redeems = redeems

        End Sub

        ''' <summary>
        ''' String columns fall back to Nothing, matching the reader constructor.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)

            Me._storeRegistered = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "StoreRegistered", Nothing)
            Me._reward = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "Reward", Nothing)
            Me._storeRedeemed = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of String)(row, "StoreRedeemed", Nothing)
            Me._redeems = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(Of Int64)(row, "Redeems", 0)

        End Sub 'New

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub 'New

        ''' <summary>
        ''' Loads the row the reader is already on, without calling Read. It then closes the reader
        ''' if closeAfterRead is True, which the list constructor avoids by passing False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            Me._storeRegistered = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "StoreRegistered", Nothing)
            Me._reward = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "Reward", Nothing)
            Me._storeRedeemed = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of String)(reader, "StoreRedeemed", Nothing)
            Me._redeems = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of Int64)(reader, "Redeems", 0)

      If closeAfterRead Then
        reader.Close()
      End If

        End Sub 'New

        ''' <summary>
        ''' String fallbacks here are String.Empty rather than Nothing, so the same missing key
        ''' yields different values than the row and reader loaders give.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)

            Me._storeRegistered = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreRegistered", String.Empty)
            Me._reward = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Reward", String.Empty)
            Me._storeRedeemed = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreRedeemed", String.Empty)
            Me._redeems = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Redeems", 0)

        End Sub

#End Region

#Region "Properties"


        ''' <summary>
        ''' Both Nothing means no change. Exactly one Nothing means a change. Otherwise the ordinal,
        ''' case-sensitive String.Equals decides, so "a" to "A" raises StoreRegistered.
        ''' </summary>
        Public Overridable Property StoreRegistered() As String
            Get
                Return Me._storeRegistered
            End Get
            Set(ByVal value As String)
        If Not ((Me._storeRegistered Is Nothing) AndAlso (value Is Nothing)) Then
          If ((Me._storeRegistered Is Nothing) OrElse (value Is Nothing)) OrElse (Not Me._storeRegistered.Equals(value)) Then
            ' The event fires after _items is cleared. A handler that reads Items during the
            ' event gets the new value.
            Me._storeRegistered = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("StoreRegistered")
          End If
        End If
            End Set
        End Property


        Public Overridable Property Reward() As String
            Get
                Return Me._reward
            End Get
            Set(ByVal value As String)
        If Not ((Me._reward Is Nothing) AndAlso (value Is Nothing)) Then
          If ((Me._reward Is Nothing) OrElse (value Is Nothing)) OrElse (Not Me._reward.Equals(value)) Then
            Me._reward = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("Reward")
          End If
        End If
            End Set
        End Property


        Public Overridable Property StoreRedeemed() As String
            Get
                Return Me._storeRedeemed
            End Get
            Set(ByVal value As String)
        If Not ((Me._storeRedeemed Is Nothing) AndAlso (value Is Nothing)) Then
          If ((Me._storeRedeemed Is Nothing) OrElse (value Is Nothing)) OrElse (Not Me._storeRedeemed.Equals(value)) Then
            Me._storeRedeemed = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("StoreRedeemed")
          End If
        End If
            End Set
        End Property


        Public Overridable Property Redeems() As Int64
            Get
                Return Me._redeems
            End Get
            Set(ByVal value As Int64)
        ' The boxed Int64 is never Nothing, so Int64.Equals alone decides: setting 3 over 3 does
        ' nothing, while 4 over 3 clears Items and raises Redeems.
        If Not ((CObj(Me._redeems) Is Nothing) AndAlso (CObj(value) Is Nothing)) Then
          If ((CObj(Me._redeems) Is Nothing) OrElse (CObj(value) Is Nothing)) OrElse (Not Me._redeems.Equals(value)) Then
            Me._redeems = value

            ' Reset the property objects collection
            Me._items = Nothing

            ' Notify OnPropertyChanged

            Me.OnPropertyChanged("Redeems")
          End If
        End If
            End Set
        End Property


        ''' <summary>
        ''' XmlIgnore keeps this derived dictionary out of XML output. It is rebuilt from the fields
        ''' on the first read after a change.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Confirm that the collection is loaded
                If Me._items Is Nothing Then
                    Me._items = New Dictionary(Of String, Object)
                    Me._items.Add("StoreRegistered", Me._storeRegistered)
                    Me._items.Add("Reward", Me._reward)
                    Me._items.Add("StoreRedeemed", Me._storeRedeemed)
                    ' The count is captured when the dictionary is built, so a dictionary obtained
                    ' earlier keeps the old Redeems after the property changes.
                    Me._items.Add("Redeems", Me._redeems)
                End If
                Return Me._items
            End Get
        End Property

        ''' <summary>
        ''' Creates one shared instance on first use and returns it on every later call. Because it
        ''' is mutable, changes made to it are visible to every caller.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As LoyaltyBenefitsSummary
            Get
                If LoyaltyBenefitsSummary._empty Is Nothing Then
                    LoyaltyBenefitsSummary._empty = New LoyaltyBenefitsSummary()
                    ' Going through the setters on a fresh instance, Redeems stays 0 and raises no
                    ' event, while each string moves from Nothing to String.Empty and raises its
                    ' own OnPropertyChanged.
                    With LoyaltyBenefitsSummary._empty
                        .StoreRegistered = String.Empty
                        .Reward = String.Empty
                        .StoreRedeemed = String.Empty
                        .Redeems = 0
                    End With
                End If
                Return LoyaltyBenefitsSummary._empty
            End Get
        End Property

#End Region

#Region "Property Information"

        ''' <summary>
        ''' Builds a new collection per call by looking up properties by name, so these strings must
        ''' follow any property rename; GetProperty returns Nothing for an unknown name.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection

      Dim pic As PropertyInfoCollection = New PropertyInfoCollection()
      Dim type As System.Type = GetType(LoyaltyBenefitsSummary)

      pic.Add(type.GetProperty("StoreRegistered"))
      pic.Add(type.GetProperty("Reward"))
      pic.Add(type.GetProperty("StoreRedeemed"))
      pic.Add(type.GetProperty("Redeems"))

      Return pic

        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

            Return PropertyInformation()

        End Function

#End Region

    End Class
End Namespace

' Maps each fulfillment state code to a State object that carries its display description and hex
' colour, both read from attributes on the enum members. The shared constructor walks every enum
' value once, builds its State from the description and the EnumColour attribute, and stores it
' keyed by the Short code. Later lookups only index that dictionary. EnumColour is the field
' attribute that supplies each colour string.
Imports RENVATEC.Utilities
Imports System.ComponentModel

Public Class FulfillmentStateHelper

#Region "Enums"


    Public Enum FulfillmentState As Short
        ''' <summary>
        ''' NoState carries empty attributes because the shared constructor reads the colour of
        ''' every member, and a member without EnumColour would make that read throw.
        ''' </summary>
        <EnumColour("")> <EnumDescription("")>
        NoState = -1

        <EnumColour("#8C8CFF")> <EnumDescription("New")>
        [New] = 0
        <EnumColour("#99C7FF")> <EnumDescription("Approved")>
        Approved = 1
        <EnumColour("#63E9FC")> <EnumDescription("Released")>
        Released = 2
        <EnumColour("#74FEF8")> <EnumDescription("Picked")>
        Picked = 3
        <EnumColour("#62FDCE")> <EnumDescription("Packed")>
        Packed = 4
        <EnumColour("#72FE95")> <EnumDescription("Dispatched")>
        Dispatched = 5
        <EnumColour("#63E9FC")> <EnumDescription("Backordered")>
        Backordered = 6
        <EnumColour("#99C7FF")> <EnumDescription("Committed")>
        Committed = 7
        <EnumColour("#E1E1A8")> <EnumDescription("Cleared")>
        Cleared = 8
        <EnumColour("#E1E1A8")> <EnumDescription("Rejected")>
        Rejected = 9

        ''' <summary>
        ''' The codes jump to 20 and to 31-36, and the dictionary is keyed by these numbers, not by
        ''' position.
        ''' </summary>
        <EnumColour("#4BFE78")> <EnumDescription("Produced")>
        Produced = 20

        <EnumColour("#8C8CFF")> <EnumDescription("On Hold")>
        Hold = 31
        <EnumColour("#99C7FF")> <EnumDescription("Submitted")>
        Submitted = 32
        <EnumColour("#63E9FC")> <EnumDescription("Authorised")>
        Authorised = 33
        <EnumColour("#E1E1A8")> <EnumDescription("Cancelled")>
        Cancelled = 34
        <EnumColour("#72FE95")> <EnumDescription("Invoiced")>
        Invoiced = 35
        <EnumColour("#E1E1A8")> <EnumDescription("Void")>
        Void = 36
    End Enum

#End Region

#Region "State Constants"

    ''' <summary>
    ''' Filled once by the shared constructor. StateDictionary hands out this same instance, so
    ''' callers see and can change the live dictionary.
    ''' </summary>
    Private Shared _stateDictionary As New Dictionary(Of Short, State)

    Public Shared ReadOnly Property StateDictionary() As Dictionary(Of Short, State)
        Get
            Return _stateDictionary
        End Get
    End Property

    Shared Sub New()
        Dim _state As State
        Dim suppliedState As FulfillmentState
        ' GetValues yields one entry per member. Two members sharing a number would make Add throw
        ' a duplicate-key error.
        For Each suppliedState In [Enum].GetValues(GetType(FulfillmentState))
            _state = New State(suppliedState, _
                EnumUtils(Of FulfillmentState).GetDescription(suppliedState), _
                GetFulfillmentStateColour(suppliedState))
            _stateDictionary.Add(suppliedState, _state)
        Next
    End Sub

    Public Shared Function GetFulfillmentStateColour(ByVal state As FulfillmentState) As String
        ' Finds the enum field by its name and reads its EnumColour. A member without the
        ' attribute makes the cast give Nothing, and the Colour access then throws.
        Dim colourAttribute = Attribute.GetCustomAttribute(GetType(FulfillmentState).GetField(state.ToString), GetType(EnumColour))
        Return (CType(colourAttribute, EnumColour)).Colour
    End Function

    Public Shared Function GetStateFromFulfillmentState(ByVal fState As FulfillmentState) As State
        ' Item throws KeyNotFoundException for a code that is not a member, e.g. 10 cast to
        ' FulfillmentState.
        Return _stateDictionary.Item(fState)
    End Function

#End Region

End Class

''' <summary>
''' Allowed once per enum field. It stores a colour string such as "#8C8CFF" exactly as given.
''' </summary>
<AttributeUsage(AttributeTargets.Field, Inherited:=False, AllowMultiple:=False)> _
Public Class EnumColour
    Inherits Attribute

    Private _colour As String

    Public ReadOnly Property Colour() As String
        Get
            Return _colour
        End Get
    End Property

    Public Sub New(ByVal colour As String)
        _colour = colour
    End Sub
End Class

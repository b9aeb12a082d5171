' Extends the generated membership group with rules that tie its flags to which fields are
' editable. The default prorate flag controls the proration interval code. Turning the flag on
' fills in the list's default code and makes the field editable and required, while turning it off
' clears the code and locks the field. The primary flag forces the group into member counts and
' locks that flag. BuildRow sets defaults for new rows and OnFillComplete restores the same locks
' after a load, both through one private helper, while renaming the group pushes the new code down
' to every detail.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.MembershipInfo
Imports CALNENIX.Common
Imports CALNENIX.Constants
Imports CALNENIX.API.MembershipInfo

Namespace MembershipInfo

    <Serializable()> Public Class MembershipGroup

        Inherits CALNENIX.API.Generated.MembershipInfo.MembershipGroup
        Private _IsDataFetchedFromDatabase As Boolean

#Region " BOILERPLATE "

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection,
                       ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

#End Region

#Region " DEFAULT PRORATE AMOUNT FLAG "

        Public Overrides Property DefaultProrateAmountFlag As Boolean

            Get
                Return MyBase.DefaultProrateAmountFlag
            End Get
            Set(value As Boolean)

                MyBase.DefaultProrateAmountFlag = value

                ' Turning the flag on assigns the proration list's default code when one is set
                ' and non-empty. With no default code, nothing is assigned, but the final call
                ' below still makes the field editable and required.
                If value AndAlso ProrationIntervalCode.List.DefaultCode IsNot Nothing _
                  AndAlso ProrationIntervalCode.List.DefaultCode.Length > 0 Then
                    ' The field is made writable before each assignment so the new code is set
                    ' while the field is not read-only.
                    SetProrateReadonlyFlag(True)
                    ProrationIntervalCode = CType(ProrationIntervalCode.List(ProrationIntervalCode.List.DefaultCode).ToCodeObject, ICode)
                ElseIf (value = False) AndAlso (ProrationIntervalCode IsNot Nothing) Then
                    SetProrateReadonlyFlag(True)
                    ProrationIntervalCode = New Code("")
                End If
                ' Applies the lasting lock state: True leaves the proration code editable and
                ' required, False leaves it locked.
                SetProrateReadonlyFlag(value)
            End Set
        End Property

#End Region

#Region " SET PRORATE READONLY FLAG "

        ''' <summary>
        ''' Keeps ReadOnly and Required opposite for ProrationIntervalCode, so a single argument
        ''' decides both.
        ''' </summary>
        Private Sub SetProrateReadonlyFlag(
                ByVal AllowProrate As Boolean
            )
            MyBase.[ReadOnly]("ProrationIntervalCode") = Not AllowProrate
            MyBase.Required("ProrationIntervalCode") = AllowProrate
        End Sub

#End Region

#Region " BUILD ROW "

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            ' New groups start non-primary and outside member counts. Because this goes through
            ' the PrimaryFlag setter, IncludeInMemberCountsFlag is also left editable.
            Me.PrimaryFlag = False
            Me.IncludeInMemberCountsFlag = False

            SetProrateReadonlyFlag(Me.DefaultProrateAmountFlag)
        End Sub

#End Region

#Region " FILL COMPLETETE "

        ''' <summary>
        '''  Override readonly based on the condition
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Loaded rows get the same locks the setters would apply: proration follows the
            ' default prorate flag, and member counts are locked for a primary group.
            SetProrateReadonlyFlag(Me.DefaultProrateAmountFlag)
            MyBase.[ReadOnly]("IncludeInMemberCountsFlag") = Me.PrimaryFlag
        End Sub

#End Region

#Region " UPDATE ALTERNATE KEY "

        ''' <summary>
        '''  Update member group in child items.
        ''' </summary>
        ''' <remarks>Cascading member group updates when it's parent value is updated.</remarks>
        Public Overrides Property MemberGroup() As String
            Get
                Return MyBase.MemberGroup
            End Get
            Set(ByVal Value As String)
                ' A new, stored or edited group takes the new code (one being deleted does not). It
                ' then copies the code into every detail's MemberGroup, so details keep pointing at
                ' the renamed group.
                If ObjectState <> Enumerations.BusinessObjectState.Deleted Then
                    MyBase.MemberGroup = Value
                    If Details.Count <> 0 Then
                        For Each item As IMembershipGroupDetail In Details
                            item.MemberGroup.Code = Value
                        Next item
                    End If
                End If
            End Set
        End Property

#End Region

#Region " IS PRODUCTS EXISTS FOR MEMBER GROUP "

        Public Overrides ReadOnly Property IsProductsExistsForMemberGroup() As Boolean
            Get
                ' True as soon as the group has at least one product.
                If Me.Products.Count > 0 Then
                    Return True
                End If
                Return False
            End Get
        End Property
#End Region

#Region " VALIDATE "
        Public Overrides Sub Validate()
            MyBase.Validate()

            ' ***** Grace Months
            If SourceRow.IsNull("default_grace_months") Then
                ' After base validation, a null grace month value is stored as 0.
                DefaultGraceMonths = 0
            End If
        End Sub
#End Region

#Region " PRIMARY FLAG "

        Public Overrides Property PrimaryFlag() As Boolean
            Get
                Return MyBase.PrimaryFlag
            End Get

            Set(ByVal Value As Boolean)
                MyBase.PrimaryFlag = Value
                ' Example: setting True makes IncludeInMemberCountsFlag true and read-only, and
                ' setting False afterwards unlocks it but leaves it true.
                If Value Then
                    IncludeInMemberCountsFlag = True
                End If
                MyBase.[ReadOnly]("IncludeInMemberCountsFlag") = Value
            End Set
        End Property

#End Region

    End Class

End Namespace

' Extends the generated membership group detail with rules kept across the sibling details in the
' same container. Setting the primary flag true clears it on the other details, matched by
' UniqueKey. Clearing it sets it back when no detail in the container is primary. BuildRow makes a
' detail created in an empty container primary. The two zip link flags exclude each other, and a
' blank description is filled from Level1.
Option Explicit On
Option Infer Off

Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.MembershipInfo
Imports CALNENIX.Common
Imports CALNENIX.Constants
Imports CALNENIX.API.MembershipInfo

Namespace MembershipInfo

    <Serializable()> Public Class MembershipGroupDetail

        Inherits CALNENIX.API.Generated.MembershipInfo.MembershipGroupDetail

#Region " OVERRIDES "

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)

        End Sub

        Public Sub New()

            MyBase.New()

        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)

            MyBase.New(Container)

        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

            MyBase.New(Container, Row)

        End Sub

        Protected Overrides Sub BuildRow()

            MyBase.BuildRow()
            ' Only a detail built while the container is empty starts primary. Setting False on a
            ' later one still runs ValidateIsPrimaryDefined, which turns it primary if no sibling
            ' is.
            If Me.Container.Count = 0 Then
                Me.PrimaryFlag = True
            Else
                Me.PrimaryFlag = False
            End If
            ' New details skip validating the code of their MemberGroup reference.
            Me.MemberGroup.ValidateCode = False
        End Sub

#End Region

#Region " MINOR OVERRIDE "

        ''' <summary>
        '''  Assign value to level1 to description if user has no provided value
        ''' </summary>
        Public Overrides Property Level1() As String
            Get
                Return MyBase.Level1
            End Get
            Set(ByVal Value As String)
                MyBase.Level1 = Value
                ' Example: with Description "  ", setting Level1 to "North" makes Description
                ' "North". A non-blank description is kept.
                If MyBase.Description.Trim().Length = 0 Then
                    MyBase.Description = Value
                End If
            End Set
        End Property

        ''' <summary>
        ''' "When setting this Flag to true, make sure ZipLinkFlag is turned off."
        ''' </summary>
        Public Overrides Property IncludeZipLinksFlag() As Boolean
            Get
                Return CBool(Getter("IncludeZipLinksFlag"))
            End Get
            Set(ByVal Value As Boolean)
                ' The other flag is written through Setter, bypassing its property and that
                ' property's own rule.
                Setter("IncludeZipLinksFlag", Value)
                If Value Then
                    Setter("ZipLinkedFlag", False)
                End If
            End Set
        End Property

#End Region

#Region " ZIPLINKED FLAG "

        ''' <summary>
        ''' "When setting this Flag to true, make sure Include ZipLinks(IncludeZipLinksFlag) is turned off."
        ''' </summary>
        Public Overrides Property ZipLinkedFlag() As Boolean
            Get
                Return CBool(Getter("ZipLinkedFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("ZipLinkedFlag", Value)
                ' Clearing IncludeZipLinksFlag is skipped while the detail is ReadyToDelete or
                ' Deleted, and setting False never changes the other flag.
                If Not ObjectState = Enumerations.BusinessObjectState.ReadyToDelete AndAlso Not ObjectState = Enumerations.BusinessObjectState.Deleted Then
                    If Value Then
                        Setter("IncludeZipLinksFlag", False)
                    End If
                End If
            End Set
        End Property

#End Region

#Region " PRIMARY FLAG "

        Public Overrides Property PrimaryFlag() As Boolean
            Get
                Return MyBase.PrimaryFlag
            End Get
            Set(ByVal Value As Boolean)
                ' The base value is stored before either scan, so scans that include this detail
                ' see its new state.
                MyBase.PrimaryFlag = Value
                If MyBase.PrimaryFlag Then
                    ResetPrimaryFlag()
                Else
                    ValidateIsPrimaryDefined()
                End If
            End Set
        End Property
#End Region

#Region " Set Primary flag for all the member group details "
        Private Sub ResetPrimaryFlag()
            For Each groupDetail As API.MembershipInfo.IMembershipGroupDetail In Me.Container
                ' Siblings are told apart by UniqueKey. Each sibling cleared here runs its own
                ' setter, and its check finds this detail already primary, so it stays cleared.
                If Not Utilities.StringsEqual(groupDetail.UniqueKey, Me.UniqueKey) AndAlso
                    groupDetail.PrimaryFlag Then
                    groupDetail.PrimaryFlag = False
                End If
            Next
        End Sub
#End Region

#Region " Check for one of the group detail should have primary flag as true "
        Private Sub ValidateIsPrimaryDefined()
            Dim IsPrimaryFlagTrue As Boolean
            For Each groupDetail As API.MembershipInfo.IMembershipGroupDetail In Me.Container
                If groupDetail.PrimaryFlag Then
                    IsPrimaryFlagTrue = True
                    Exit For
                End If
            Next
            ' Example: with details A (primary) and B, setting A to False finds no primary, so A
            ' is set back to True, which again clears B.
            If Not IsPrimaryFlagTrue Then
                Me.PrimaryFlag = True
            End If
        End Sub
#End Region


    End Class
End Namespace

' Extends the hotel blocking master record in three ways. The facility customer setters keep the
' contact fields in step with the facility's contact, CompensatoryEarned derives comp rooms from
' the rooms reserved across all blocks, and Validate raises facility and comp-rooms issues.
' Setting FacilityMasterCustomer or FacilitySubCustomer always ends in SetContactInfo, so the four
' contact fields are rewritten on every change. New rows start with CompRoomsPer at 0.
Option Strict On
Option Explicit On

Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.BusinessEnumerations

Namespace MiscellaneousInfo

    <Serializable()> _
     Partial Public Class HotelBlockingMaster
        Inherits CALNENIX.API.Generated.MiscellaneousInfo.HotelBlockingMaster

#Region "Constructors"

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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

#End Region

#Region "Methods"

        Private Sub SetContactInfo()
            ' Copies the contact only when a master customer is set and both FacilityInfo and its
            ' ContactInfo exist. Otherwise all four contact fields become empty strings, so
            ' contact data from a previous facility does not remain.
            If FacilityMasterCustomer.Length > 0 AndAlso Not FacilityInfo Is Nothing AndAlso Not FacilityInfo.ContactInfo Is Nothing Then
                Dim lCustomer As ICustomer = FacilityInfo.ContactInfo

                ContactName = lCustomer.LabelName
                ContactEmail = lCustomer.PrimaryEmailAddress
                ContactFax = lCustomer.PrimaryFax
                ContactPhone = lCustomer.PrimaryPhone

                lCustomer = Nothing
            Else
                ContactName = String.Empty
                ContactEmail = String.Empty
                ContactFax = String.Empty
                ContactPhone = String.Empty
            End If
        End Sub

        Private Sub ValidateFacility()
            ' Clears InvalidFacilityIssue when no master customer is set or FacilityInfo resolves.
            ' It raises the issue only when a master customer is given but FacilityInfo is
            ' Nothing.
            If FacilityMasterCustomer.Length = 0 OrElse Not FacilityInfo Is Nothing Then
                CALNENIX.API.Base.MeetingInfo.InvalidFacilityIssue.Assert(False, Me, "Invalid Facility")
            Else
                CALNENIX.API.Base.MeetingInfo.InvalidFacilityIssue.Assert(True, Me, "Invalid Facility")
            End If
        End Sub

#End Region

#Region "Properties"

        Public Overrides Property FacilityMasterCustomer() As String
            Get
                Return MyBase.FacilityMasterCustomer
            End Get
            Set(ByVal value As String)
                MyBase.FacilityMasterCustomer = value
                ' A non-empty master customer resets the sub-customer to 0 through MyBase, which
                ' bypasses this class's override, so SetContactInfo runs once at the end. An empty
                ' value writes DBNull straight into the Facility_Sub_Cust column.
                If value.Length > 0 Then
                    MyBase.FacilitySubCustomer = 0
                Else
                    SourceRow("Facility_Sub_Cust") = DBNull.Value
                End If
                SetContactInfo()
            End Set
        End Property

        Public Overrides Property FacilitySubCustomer() As Integer
            Get
                Return MyBase.FacilitySubCustomer
            End Get
            Set(ByVal value As Integer)
                MyBase.FacilitySubCustomer = value

                SetContactInfo()
            End Set
        End Property

        Public Overrides ReadOnly Property FacilityLabelName() As String
            Get
                If Not FacilityInfo Is Nothing Then
                    Return FacilityInfo.FacilityInfo.LabelName
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property CompensatoryEarned() As Decimal
            Get
                Dim lRoomsReserved As Integer = Nothing
                Dim lBlock As IHotelBlockingBlock
                Dim lRoom As IHotelBlockingRoom


                ' Sums RoomsReserved over every room of every block; with no blocks or rooms the
                ' total stays 0.
                For Each lBlock In Blocks
                    For Each lRoom In lBlock.Rooms
                        lRoomsReserved = CInt(lRoomsReserved + lRoom.RoomsReserved)
                    Next
                Next

                ' Comparing to Nothing here means comparing to 0, so a zero ratio skips the
                ' division and returns 0. For example, 25 rooms reserved with CompRoomsPer 10
                ' gives 2.5, and 7 with 3 gives 2.333, rounded to 2.3.
                If CompRoomsPer <> Nothing Then
                    Return CDec(Math.Round(CDbl(CDbl(lRoomsReserved) / CDbl(CompRoomsPer)), 1))
                End If

                Return Nothing
            End Get
        End Property

#End Region

#Region "Methods Override"

        ''' <summary>
        ''' Builds the unsaved row
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            CompRoomsPer = 0
            CancellationFee = Nothing
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' Facility validation runs only when the object state is not Fetched, Unknown or Edit.
            If ObjectState <> CALNENIX.Enumerations.BusinessObjectState.Fetched AndAlso _
                ObjectState <> CALNENIX.Enumerations.BusinessObjectState.Unknown AndAlso _
                ObjectState <> CALNENIX.Enumerations.BusinessObjectState.Edit Then ValidateFacility()
            Dim lIssueType As Integer
            ' Accepts CompRoomsPer from 0 to 10000 inclusive. A value such as -1 or 10001 raises
            ' CompensatoryPerIssue on "Comp Rooms Per", and an in-range value removes it.
            If (CompRoomsPer = Nothing OrElse (CompRoomsPer >= 0 AndAlso CompRoomsPer <= 10000)) Then
                lIssueType = 0
            Else
                lIssueType = 1
            End If
            CompensatoryPerIssue.Assert(lIssueType <> 0, Me, "Comp Rooms Per")

        End Sub

#End Region

    End Class

End Namespace

' Read-only view of one customer for a header display. It holds the master and sub customer IDs,
' label name and nickname, and the status and class codes. It also gives the primary address,
' phone, email and web records, employer and primary contact, image and icon URLs, social network
' addresses, and the householding and merge values. Every member is read-only, so nothing is set
' through this interface. The record-style members are typed as IBusinessObject, so their fields
' are read through that interface or a cast.
Imports System.ComponentModel
Imports CALNENIX.Tracking

Namespace API.Core

    <Bindable(True)>
    <ListBindable(True)>
    Public Interface ICustomerHeaderHelper

#Region " Properties "

        ReadOnly Property HeaderResourcesPath As String
        ReadOnly Property DisplayConstituentImage As String
        ''' <summary>
        ''' A single string, kept next to the separate MasterCustomerId and integer SubCustomerId.
        ''' </summary>
        ReadOnly Property HeaderMastCustSubCustID As String
        ReadOnly Property RelationshipCount As Integer
        ReadOnly Property JobTitleForHeader As String
        ReadOnly Property ImageId As Long
        ''' <summary>
        ''' This is the Code class, while CustomerClassCode is an ICode.
        ''' </summary>
        ReadOnly Property CustomerStatusCode() As Code
        ReadOnly Property ApplicationImagesURL As String
        ReadOnly Property IsNickNameSameAsFirstName As Boolean
        ReadOnly Property LabelName As String
        ReadOnly Property Nickname As String
        ReadOnly Property MasterCustomerId As String
        ReadOnly Property SubCustomerId As Integer
        ReadOnly Property PreferredCommMethodCode As String
        ReadOnly Property CustomerClassCode() As ICode
        ReadOnly Property PrimaryContactCustomerForCompany() As IBusinessObject
        ReadOnly Property PrimaryEmployer() As IBusinessObject
        ReadOnly Property HeaderAddress() As IBusinessObject
        ReadOnly Property PrimaryPhoneRecord() As IBusinessObject
        ReadOnly Property PrimaryEmailRecord() As IBusinessObject
        ReadOnly Property PrimaryWebRecord() As IBusinessObject
        ReadOnly Property LatestMobilePhoneRecord() As IBusinessObject
        ''' <summary>
        ''' A read-only String property, not a method, despite the Get prefix.
        ''' </summary>
        ReadOnly Property GetServerTime As String
        ReadOnly Property CustomerQualifiesForMemberBenefit As Boolean
        ReadOnly Property ApplicationRoleIconImagesURL As String


        ReadOnly Property ScreenName As String
        ''' <summary>
        ''' Each social network has its own formatted address string.
        ''' </summary>
        ReadOnly Property TwitterFormattedAddress As String
        ReadOnly Property LinkedInFormattedAddress As String
        ReadOnly Property FaceBookFormattedAddress As String
        ReadOnly Property IMSRolesIconHTML As String
        ReadOnly Property ImageRecordType As String
        ReadOnly Property FundRaisingCustomer As IBusinessObject
        ReadOnly Property HouseholdName As String
        ReadOnly Property HouseholdID As String
        ReadOnly Property CreateNewHouseholdFlag As Boolean
        ReadOnly Property UseHouseholdingFlag As Boolean
        ReadOnly Property Customer As IBusinessObject
        ReadOnly Property CustomerStatus As String
        ReadOnly Property MergeCustomerLabelName As String
        ReadOnly Property MergeCustomerCommand As String

#End Region

    End Interface
End Namespace

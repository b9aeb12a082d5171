' Presents one read-only row of fund-raising appeal activity for a household member. Each value is
' read by name through the base class's Getter. ContainerType ties each instance to its list type.
' The shared PropertyDescriptors function gives data binding a fixed, ordered set of bindable
' columns. The code-valued properties (activity code, appeal, campaign, fund) each have a
' companion String property that reads the same field through Getter with a second argument of
' True. With Option Strict Off, one Getter result can be returned as Long, String, Date or ICode,
' and the conversion happens at run time.
Option Strict Off
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo
Imports System.ComponentModel

Namespace FundRaisingInfo
<System.Serializable(), System.ComponentModel.Description("Fund Raising Appeal Activity Household Member View")>
 Public Class FundRaisingAppealActivityHouseholdMemberView
	Inherits CALNENIX.API.Core.BusinessObject
	Implements IFundRaisingAppealActivityHouseholdMemberView

' Constructor
	Public Sub New()
		MyBase.New()
	End Sub
' Constructor
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Builds an instance that belongs to a collection but has no data row yet, because Nothing
        ' is passed as the row.
        MyBase.New(Container, Nothing)
    End Sub
' Constructor
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        ' Binds the instance to an existing DataRow, and every property below reads its values by
        ' field name through Getter.
        MyBase.New(Container, Row)
    End Sub

    ' Constructor
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Rebuilds an instance from serialized data by handing info and context straight to the base,
    ''' so the class can be deserialized under its Serializable attribute.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names the list class that holds these views, so the base can tell what kind of
            ' container an instance belongs to.
            Return GetType(FundRaisingAppealActivityHouseholdMemberViewList)
        End Get
    End Property

    ''' <summary>
    ''' Browsable(False) hides the key and ID properties from designers and property grids that
    ''' honour BrowsableAttribute. They can still be read in code and through the interface.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.CustomerHouseholdMemberId)>
    Public Overridable ReadOnly Property CustomerHouseholdMemberId() As Long Implements IFundRaisingAppealActivityHouseholdMemberView.CustomerHouseholdMemberId
        Get
            ' The field value is converted to Long when it is returned, so a value that cannot
            ' convert fails at run time, not at compile time.
            Return Getter("CustomerHouseholdMemberId")
        End Get
    End Property
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.CustomerHouseholdId)>
    Public Overridable ReadOnly Property CustomerHouseholdId() As String Implements IFundRaisingAppealActivityHouseholdMemberView.CustomerHouseholdId
        Get
            Return Getter("CustomerHouseholdId")
        End Get
    End Property

    <System.ComponentModel.DisplayName(Constants.FieldNames.LastFirstName)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.LastFirstName)>
    Public Overridable ReadOnly Property LastFirstName() As String
        Get
            ' LastFirstName implements no interface member, so code that holds only the interface
            ' cannot reach it.
            Return Getter("LastFirstName")
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DisplayName(Constants.FieldNames.CustomerActivityId)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.CustomerActivityId)>
    Public Overridable ReadOnly Property CustomerActivityId() As Long Implements IFundRaisingAppealActivityHouseholdMemberView.CustomerActivityId
        Get
            Return Getter("CustomerActivityId")
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DisplayName(Constants.FieldNames.OrganizationId)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.OrganizationId)>
    Public Overridable Readonly Property OrganizationId() As String Implements IFundRaisingAppealActivityHouseholdMemberView.OrganizationId
        Get
            Return Getter("OrganizationId")
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DisplayName(Constants.FieldNames.OrganizationUnitId)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.OrganizationUnitId)>
    Public Overridable Readonly Property OrganizationUnitId() As String Implements IFundRaisingAppealActivityHouseholdMemberView.OrganizationUnitId
        Get
            Return Getter("OrganizationUnitId")
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DisplayName(Constants.FieldNames.MasterCustomerId)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.MasterCustomerId)>
    Public Overridable ReadOnly Property MasterCustomerId() As String Implements IFundRaisingAppealActivityHouseholdMemberView.MasterCustomerId
        Get
            Return Getter("MasterCustomerId")
        End Get
    End Property

    <System.ComponentModel.DisplayName(Constants.FieldNames.SubCustomerId)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.SubCustomerId)>
    Public Overridable ReadOnly Property SubCustomerId() As Integer Implements IFundRaisingAppealActivityHouseholdMemberView.SubCustomerId
        Get
            ' SubCustomerId is returned as Integer, while the other numeric IDs here are Long.
            Return Getter("SubCustomerId")
        End Get
    End Property

    <System.ComponentModel.DisplayName(Constants.FieldNames.ActivityDate)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.ActivityDate)>
    Public Overridable ReadOnly Property ActivityDate() As Date Implements IFundRaisingAppealActivityHouseholdMemberView.ActivityDate
        Get
            Return Getter("ActivityDate")
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DisplayName(Constants.FieldNames.FundRaisingAppealActivityId)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.FundRaisingAppealActivityId)>
    Public Overridable ReadOnly Property FundRaisingAppealActivityId() As Long Implements IFundRaisingAppealActivityHouseholdMemberView.FundRaisingAppealActivityId
        Get
            Return Getter("FundRaisingAppealActivityId")
        End Get
    End Property

    ''' <summary>
    ''' The display name and description come from the ...CodeId constants, but the value is read
    ''' from the field key AppealActivityCode.
    ''' </summary>
    <System.ComponentModel.DisplayName(Constants.FieldNames.AppealActivityCodeId)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.AppealActivityCodeId)>
    Public Overridable ReadOnly Property AppealActivityCode() As ICode Implements IFundRaisingAppealActivityHouseholdMemberView.AppealActivityCode
        Get
            ' The Getter result is returned as an ICode object rather than text.
            ' AppealActivityCodeString gives the string form of the same field.
            Return Getter("AppealActivityCode")
        End Get
    End Property

    ''' <summary>
    ''' Not Overridable and not part of the interface. It passes True as Getter's second argument on
    ''' the same field key and returns the result as a String.
    ''' </summary>
    Public ReadOnly Property AppealActivityCodeString() As String
        Get
            Return Getter("AppealActivityCode", True)
        End Get
    End Property

    <System.ComponentModel.DisplayName(Constants.FieldNames.Comments)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.Comments)>
    Public Overridable ReadOnly Property Comments() As String Implements IFundRaisingAppealActivityHouseholdMemberView.Comments
        Get
            Return Getter("Comments")
        End Get
    End Property

    <System.ComponentModel.DisplayName(Constants.FieldNames.KeyCode)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.KeyCode)>
    Public Overridable ReadOnly Property KeyCode() As String Implements IFundRaisingAppealActivityHouseholdMemberView.KeyCode
        Get
            Return Getter("KeyCode")
        End Get
    End Property

    <System.ComponentModel.DisplayName(Constants.FieldNames.Description)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.Description)>
    Public Overridable ReadOnly Property Description() As String Implements IFundRaisingAppealActivityHouseholdMemberView.Description
        Get
            Return Getter("Description")
        End Get
    End Property

    <System.ComponentModel.DisplayName(Constants.FieldNames.AppealId)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.AppealId)>
	Public Overridable ReadOnly Property Appeal() As ICode Implements IFundRaisingAppealActivityHouseholdMemberView.Appeal
		Get
			' Reads the same field key that AppealString reads, but without the True argument, and
			' returns the result as ICode.
			Return Getter("Appeal")
		End Get
    End Property

    Public ReadOnly Property AppealString() As String
        Get
            ' The same field as Appeal, read through the two-argument Getter with True.
            Return Getter("Appeal", True)
        End Get
    End Property

    <System.ComponentModel.DisplayName(Constants.FieldNames.CampaignId)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.CampaignId)>
    Public Overridable ReadOnly Property Campaign() As ICode Implements IFundRaisingAppealActivityHouseholdMemberView.Campaign
        Get
            Return Getter("Campaign")
        End Get
    End Property

    Public ReadOnly Property CampaignString() As String
        Get
            ' The same field as Campaign, read through the two-argument Getter with True and
            ' returned as a String.
            Return Getter("Campaign", True)
        End Get
    End Property

    <System.ComponentModel.DisplayName(Constants.FieldNames.Fund)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.FundId)>
    Public Overridable ReadOnly Property Fund() As ICode Implements IFundRaisingAppealActivityHouseholdMemberView.Fund
        Get
            Return Getter("Fund")
        End Get
    End Property

    Public ReadOnly Property FundString() As String
        Get
            ' The same field as Fund, read through the two-argument Getter with True and returned
            ' as a String.
            Return Getter("Fund", True)
        End Get
    End Property

    <System.ComponentModel.DisplayName(Constants.FieldNames.ListCode)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.ListCode)>
    Public Overridable ReadOnly Property ListCode() As String Implements IFundRaisingAppealActivityHouseholdMemberView.ListCode
        Get
            Return Getter("ListCode")
        End Get
    End Property

    <System.ComponentModel.DisplayName(Constants.FieldNames.MarketCode)>
    <System.ComponentModel.Description(Constants.FriendlyDescriptions.MarketCode)>
    Public Overridable ReadOnly Property MarketCode() As String Implements IFundRaisingAppealActivityHouseholdMemberView.MarketCode
        Get
            Return Getter("MarketCode")
        End Get
    End Property

    ''' <summary>
    ''' Shared, so binding code can get the column set without an instance. Descriptors come from
    ''' the API type that App resolves for the interface, which need not be this class.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Sets the column order. PropertyDescriptorCollection.Sort(String()) puts these names
        ' first in this order and places any other properties alphabetically after them. A name
        ' with no matching property is skipped. The *String companions are not listed.
        Dim props() As String = New String() {"CustomerHouseholdMemberId", "CustomerHouseholdId",
                                              "LastFirstName", "CustomerActivityId", "OrganizationId", "OrganizationUnitId",
                                              "MasterCustomerId", "SubCustomerId", "ActivityDate", "FundRaisingAppealActivityId",
                                               "AppealActivityCode", "Comments", "KeyCode", "Description", "Appeal", "Campaign", "Fund", "ListCode", "MarketCode"}
        ' The attribute array acts as a filter, so only properties marked Bindable(True) are meant
        ' to be returned.
        Dim atts() As System.Attribute = New System.Attribute() {New System.ComponentModel.BindableAttribute(True)}
        Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IFundRaisingAppealActivityHouseholdMemberView)), atts).Sort(props)
    End Function
End Class
End Namespace

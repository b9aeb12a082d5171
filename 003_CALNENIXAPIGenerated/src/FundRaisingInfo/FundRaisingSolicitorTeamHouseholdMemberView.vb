' Exposes one read-only household-member row of a fundraising solicitor team, with each property
' reading its field through the inherited Getter and casting it with DirectCast to the declared
' type. ContainerType names the list class that holds these items. The shared PropertyDescriptors
' function returns the bindable property descriptors in a fixed display order for data binding. No
' property has a setter, so values only come from the row, schema or serialized data handed to a
' constructor.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace FundRaisingInfo
''' <summary>
''' Serializable works together with the SerializationInfo constructor below, which hands the stored
''' state to the base class.
''' </summary>
<Serializable()> _
<ComponentModel.Description("Fund Raising Solicitor Team Household Member")> _
Public Class FundRaisingSolicitorTeamHouseholdMemberView
	Inherits BusinessObject
	Implements IFundRaisingSolicitorTeamHouseholdMemberView

#Region " Constructors "
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Builds an item that belongs to a collection but has no DataRow yet, because Nothing is
	''' passed as the row.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	''' <summary>
	''' Binds the item to an existing DataRow, and the Getter calls below read from it through the
	''' base class.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub

	''' <summary>
	''' Builds the item from a schema alone, with no container or row.
	''' </summary>
	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub

    ''' <summary>
    ''' Deserialization entry point: the serializer calls it with the saved info and context, and
    ''' the base class restores the fields from them.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
	End Sub
#End Region

	''' <summary>
	''' Tells the base class which collection type holds items of this class.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(FundRaisingSolicitorTeamHouseholdMemberViewList)
		End Get
	End Property

#Region " CustomerHouseholdMemberId "
    <ComponentModel.Description("This property displays the household member ID.")> _
Public Overridable ReadOnly Property CustomerHouseholdMemberId() As Long Implements IFundRaisingSolicitorTeamHouseholdMemberView.CustomerHouseholdMemberId
        Get
            ' DirectCast needs the stored value to be boxed exactly as Long; a boxed Integer or
            ' Decimal here raises InvalidCastException rather than being converted.
            Return DirectCast(Me.Getter("CustomerHouseholdMemberId"), Long)
        End Get
    End Property
#End Region

#Region " CustomerHouseholdId "
    <ComponentModel.Description("This property displays the household ID.")> _
Public Overridable ReadOnly Property CustomerHouseholdId() As String Implements IFundRaisingSolicitorTeamHouseholdMemberView.CustomerHouseholdId
        Get
            ' A String cast accepts Nothing and returns it, so a missing household ID comes back
            ' as Nothing, not an empty string.
            Return DirectCast(Me.Getter("CustomerHouseholdId"), String)
        End Get
    End Property
#End Region

#Region " LastFirstName "
    <ComponentModel.Description("This property displays the household member name.")> _
Public Overridable ReadOnly Property LastFirstName() As String Implements IFundRaisingSolicitorTeamHouseholdMemberView.LastFirstName
        Get
            Return DirectCast(Me.Getter("LastFirstName"), String)
        End Get
    End Property
#End Region

#Region " FundRaisingCustomerSolicitorTeamId "
    <ComponentModel.Description("This property displays the solicitor team ID.")> _
Public Overridable ReadOnly Property FundRaisingCustomerSolicitorTeamId() As Long Implements IFundRaisingSolicitorTeamHouseholdMemberView.FundRaisingCustomerSolicitorTeamId
        Get
            Return DirectCast(Me.Getter("FundRaisingCustomerSolicitorTeamId"), Long)
        End Get
    End Property
#End Region

#Region " OrganizationId "
    <ComponentModel.Description("This property displays the organization ID.")> _
Public Overridable ReadOnly Property OrganizationId() As String Implements IFundRaisingSolicitorTeamHouseholdMemberView.OrganizationId
        Get
            Return DirectCast(Me.Getter("OrganizationId"), String)
        End Get
    End Property
#End Region

#Region " OrganizationUnitId "
    <ComponentModel.Description("This property displays the organization unit ID.")> _
Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IFundRaisingSolicitorTeamHouseholdMemberView.OrganizationUnitId
        Get
            Return DirectCast(Me.Getter("OrganizationUnitId"), String)
        End Get
    End Property
#End Region

#Region " MasterCustomerId "
    <ComponentModel.Description("This property displays the master customer ID.")> _
Public Overridable ReadOnly Property MasterCustomerId() As String Implements IFundRaisingSolicitorTeamHouseholdMemberView.MasterCustomerId
        Get
            Return DirectCast(Me.Getter("MasterCustomerId"), String)
        End Get
    End Property
#End Region

#Region " SubCustomerId "
    <ComponentModel.Description("This property displays the subcustomer ID.")> _
Public Overridable ReadOnly Property SubCustomerId() As Integer Implements IFundRaisingSolicitorTeamHouseholdMemberView.SubCustomerId
        Get
            ' The value must be boxed as Integer; a Long or Short in the field would make this
            ' cast fail.
            Return DirectCast(Me.Getter("SubCustomerId"), Integer)
        End Get
    End Property
#End Region

#Region " SolicitorMasterCustomer "
    <ComponentModel.Description("This property displays the solicitor master customer ID.")> _
Public Overridable ReadOnly Property SolicitorMasterCustomer() As String Implements IFundRaisingSolicitorTeamHouseholdMemberView.SolicitorMasterCustomer
        Get
            Return DirectCast(Me.Getter("SolicitorMasterCustomer"), String)
        End Get
    End Property
#End Region

#Region " SolicitorSubCustomer "
    <ComponentModel.Description("This property displays the solicitor subcustomer ID.")> _
Public Overridable ReadOnly Property SolicitorSubCustomer() As Integer Implements IFundRaisingSolicitorTeamHouseholdMemberView.SolicitorSubCustomer
        Get
            Return DirectCast(Me.Getter("SolicitorSubCustomer"), Integer)
        End Get
    End Property
#End Region

#Region " Team "
    <ComponentModel.Description("This property displays the team.")> _
Public Overridable ReadOnly Property Team() As String Implements IFundRaisingSolicitorTeamHouseholdMemberView.Team
        Get
            Return DirectCast(Me.Getter("Team"), String)
        End Get
    End Property
#End Region

#Region " TeamClassCode "
    <ComponentModel.Description("This property displays the team role.")> _
    Public Overridable ReadOnly Property TeamClassCode() As ICode Implements IFundRaisingSolicitorTeamHouseholdMemberView.TeamClassCode
        Get
            ' Returns the code object for the team role. TeamClassCodeString below reads the same
            ' field in string form.
            Return DirectCast(Me.Getter("TeamClassCode"), ICode)
        End Get
    End Property

    ''' <summary>
    ''' Hidden from designers and property grids, and left out of PropertyDescriptors' order list,
    ''' so binding shows the ICode property instead.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property TeamClassCodeString() As String
        Get
            ' The second Getter argument, True, asks for the same TeamClassCode field but expects
            ' a String back instead of an ICode object.
            Return DirectCast(Me.Getter("TeamClassCode", True), String)
        End Get
    End Property
#End Region

#Region " BeginDate "
    <ComponentModel.Description("This property displays the begin date.")> _
Public Overridable ReadOnly Property BeginDate() As Date Implements IFundRaisingSolicitorTeamHouseholdMemberView.BeginDate
        Get
            ' Date is a value type, so the stored value must be a boxed Date; any other boxed type
            ' makes this cast throw.
            Return DirectCast(Me.Getter("BeginDate"), Date)
        End Get
    End Property
#End Region

#Region " EndDate "
    <ComponentModel.Description("This property displays the end date.")> _
Public Overridable ReadOnly Property EndDate() As Date Implements IFundRaisingSolicitorTeamHouseholdMemberView.EndDate
        Get
            Return DirectCast(Me.Getter("EndDate"), Date)
        End Get
    End Property
#End Region

#Region " ActiveFlag "
    <Description("This property displays the active flag.")> _
Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements IFundRaisingSolicitorTeamHouseholdMemberView.ActiveFlag
        Get
            ' The value must already be a boxed Boolean; a stored 0/1 or "Y"/"N" is not converted
            ' by DirectCast.
            Return DirectCast(Me.Getter("ActiveFlag"), Boolean)
        End Get
    End Property
#End Region

#Region " Campaign "
    <Description("This property displays the campaign.")> _
Public Overridable ReadOnly Property Campaign() As String Implements IFundRaisingSolicitorTeamHouseholdMemberView.Campaign
        Get
            Return DirectCast(Me.Getter("Campaign"), String)
        End Get
    End Property
#End Region

#Region " Appeal "
    <Description("This property displays the appeal.")> _
Public Overridable ReadOnly Property Appeal() As String Implements IFundRaisingSolicitorTeamHouseholdMemberView.Appeal
        Get
            Return DirectCast(Me.Getter("Appeal"), String)
        End Get
    End Property
#End Region

#Region " Fund "
    <Description("This property displays the fund.")> _
Public Overridable ReadOnly Property Fund() As String Implements IFundRaisingSolicitorTeamHouseholdMemberView.Fund
        Get
            Return DirectCast(Me.Getter("Fund"), String)
        End Get
    End Property
#End Region

#Region " Comments "
    <Description("This property displays the comments.")> _
Public Overridable ReadOnly Property Comments() As String Implements IFundRaisingSolicitorTeamHouseholdMemberView.Comments
        Get
            Return DirectCast(Me.Getter("Comments"), String)
        End Get
    End Property
#End Region

#Region " AppealInfo "
    <ComponentModel.Description("This property displays the appeal information.")> _
    Public Overridable ReadOnly Property AppealInfo() As IFundRaisingAppeal Implements IFundRaisingSolicitorTeamHouseholdMemberView.AppealInfo
        Get
            ' AppealInfo, CampaignInfo and FundInfo return related objects rather than the Appeal,
            ' Campaign and Fund strings, and none of them is named in PropertyDescriptors' order
            ' list.
            Return DirectCast(Me.Getter("AppealInfo"), IFundRaisingAppeal)
        End Get
    End Property
#End Region

#Region " CampaignInfo "
    <ComponentModel.Description("This property displays the campaign information.")> _
    Public Overridable ReadOnly Property CampaignInfo() As IFundRaisingCampaign Implements IFundRaisingSolicitorTeamHouseholdMemberView.CampaignInfo
        Get
            Return DirectCast(Me.Getter("CampaignInfo"), IFundRaisingCampaign)
        End Get
    End Property
#End Region

#Region " FundInfo "
    <ComponentModel.Description("This property displays the fund information.")> _
    Public Overridable ReadOnly Property FundInfo() As IFundRaisingFund Implements IFundRaisingSolicitorTeamHouseholdMemberView.FundInfo
        Get
            Return DirectCast(Me.Getter("FundInfo"), IFundRaisingFund)
        End Get
    End Property
#End Region

#Region " SolicitorLastFirstName "
    <ComponentModel.Description("This property displays the solicitor name.")> _
Public Overridable ReadOnly Property SolicitorLastFirstName() As String Implements IFundRaisingSolicitorTeamHouseholdMemberView.SolicitorLastFirstName
        Get
            Return DirectCast(Me.Getter("SolicitorLastFirstName"), String)
        End Get
    End Property
#End Region

#Region " SolicitorLabelName "
    <ComponentModel.Description("This property displays the solicitor label name.")> _
Public Overridable ReadOnly Property SolicitorLabelName() As String Implements IFundRaisingSolicitorTeamHouseholdMemberView.SolicitorLabelName
        Get
            Return DirectCast(Me.Getter("SolicitorLabelName"), String)
        End Get
    End Property
#End Region

#Region "Property Descriptors"
    '*******************************************************************************
    ' PropertyDescriptors shared function -
    ' 	Returns the descriptors for this Object
    '
    '*******************************************************************************
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        'This item is hard coded since this is a system object that is not saved in the
        'custom attributes table.
        Dim pdc As PropertyDescriptorCollection
        ' An upper bound of -1 makes an empty attribute array, which is grown by one element
        ' below.
        Dim att(-1) As System.Attribute
        ' An upper bound of 20 gives 21 slots, indexes 0 to 20, and every slot is filled below.
        Dim propertyList(20) As String

        'Initialize Property List
        propertyList(0) = "CustomerHouseholdMemberId"
        propertyList(1) = "CustomerHouseholdId"
        propertyList(2) = "LastFirstName"
        propertyList(3) = "FundRaisingCustomerSolicitorTeamId"
        propertyList(4) = "OrganizationId"
        propertyList(5) = "OrganizationUnitId"
        propertyList(6) = "MasterCustomerId"
        propertyList(7) = "SubCustomerId"
        propertyList(8) = "SolicitorMasterCustomer"
        propertyList(9) = "SolicitorSubCustomer"
        propertyList(10) = "Team"
        ' The ICode property is listed here, not TeamClassCodeString, so the display string stays
        ' out of the ordered columns.
        propertyList(11) = "TeamClassCode"
        propertyList(12) = "BeginDate"
        propertyList(13) = "EndDate"
        propertyList(14) = "ActiveFlag"
        propertyList(15) = "Campaign"
        propertyList(16) = "Appeal"
        propertyList(17) = "Fund"
        propertyList(18) = "Comments"
        ' The three related-object properties (AppealInfo, CampaignInfo, FundInfo) are absent from
        ' this list, so they keep no fixed position.
        propertyList(19) = "SolicitorLastFirstName"
        propertyList(20) = "SolicitorLabelName"

        ' Grows the array from 0 to 1 element, so the last index is 0 and the BindableAttribute
        ' goes into att(0).
        Array.Resize(att, att.Length + 1)
        att(att.Length - 1) = New System.ComponentModel.BindableAttribute(True)

        ' Resolves the concrete API class registered for the interface, then gets its properties
        ' from the type cache, passing the one-element attribute array with Bindable(True).
        pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingSolicitorTeamHouseholdMemberView)), att)

        ' PropertyDescriptorCollection.Sort puts the listed names first, in array order, and then
        ' the rest in the collection's default order. For example, CustomerHouseholdMemberId comes
        ' first and SolicitorLabelName 21st, and any returned property not listed, such as
        ' AppealInfo, comes after them.
        Return pdc.Sort(propertyList)

    End Function
#End Region

End Class
End Namespace

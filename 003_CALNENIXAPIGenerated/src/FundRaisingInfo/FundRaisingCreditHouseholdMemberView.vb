' Exposes one fund-raising credit, as seen from a customer household member, as a read-only
' business object whose values are all fetched by name through the inherited Getter and cast to
' the interface's types. The one exception is ProductTypeDescription, which comes from a Friend
' field that other code in the assembly must fill. ContainerType ties each instance to
' FundRaisingCreditHouseholdMemberViewList. The shared PropertyDescriptors function gives binding
' code the bindable properties in a fixed display order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports System.ComponentModel


Namespace FundRaisingInfo

    ''' <summary>
    ''' Marked Serializable and paired with the SerializationInfo constructor below, so instances
    ''' can be rebuilt by the base class's deserialization path.
    ''' </summary>
    <Serializable()> _
    <Description("Fund Raising Credit Household Member View")> _
    Public Class FundRaisingCreditHouseholdMemberView
        Inherits BusinessObject
        Implements IFundRaisingCreditHouseholdMemberView


		''' <summary>
		''' Holds the value behind ProductTypeDescription, which has no Getter lookup. It starts as
		''' String.Empty, so the property returns an empty string rather than Nothing until code in
		''' the same assembly assigns it.
		''' </summary>
		Friend _ProductTypeDescription As String = String.Empty


#Region " Base Class Overrides "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Each constructor only forwards to the matching BusinessObject constructor, so any choice
        ''' of container, row, schema or serialized state is handled by the base class.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Used when the object is created for an existing row inside a collection.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor: it must keep this exact signature for the Serializable
        ''' attribute to round-trip the object.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Tells the base class which collection type holds this object, so code that builds
        ''' containers generically gets FundRaisingCreditHouseholdMemberViewList.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type Implements IBusinessObject.ContainerType
            Get
                Return GetType(FundRaisingCreditHouseholdMemberViewList)
            End Get
        End Property

#End Region ' Base Class Overrides

#Region "Properties"

		''' <summary>
		''' Every property from here reads its value by name through Getter and narrows it with
		''' CType. If Getter returns Nothing, value-type properties such as this Long yield 0, and
		''' Date properties yield the default date, rather than failing.
		''' </summary>
		Public Overridable ReadOnly Property CustomerHouseholdMemberId() As Long Implements IFundRaisingCreditHouseholdMemberView.CustomerHouseholdMemberId
            Get
                Return CType(Getter("CustomerHouseholdMemberId"),Long)
            End Get
        End Property

		Public Overridable ReadOnly Property CustomerHouseholdId() As String Implements IFundRaisingCreditHouseholdMemberView.CustomerHouseholdId
            Get
                Return CType(Getter("CustomerHouseholdId"),String)
            End Get
        End Property

		Public Overridable ReadOnly Property LastFirstName() As String Implements IFundRaisingCreditHouseholdMemberView.LastFirstName
            Get
                Return CType(Getter("LastFirstName"),String)
            End Get
        End Property

		Public Overridable ReadOnly Property FundRaisingCreditId() As Long Implements IFundRaisingCreditHouseholdMemberView.FundRaisingCreditId
            Get
                Return CType(Getter("FundRaisingCreditId"),Long)
            End Get
        End Property

		Public Overridable ReadOnly Property OrganizationId() As String Implements IFundRaisingCreditHouseholdMemberView.OrganizationId
            Get
                Return CType(Getter("OrganizationId"),String)
            End Get
        End Property

		Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IFundRaisingCreditHouseholdMemberView.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"),String)
            End Get
        End Property

		Public Overridable ReadOnly Property MasterCustomerId() As String Implements IFundRaisingCreditHouseholdMemberView.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"),String)
            End Get
        End Property

		Public Overridable ReadOnly Property SubCustomerId() As Integer Implements IFundRaisingCreditHouseholdMemberView.SubCustomerId
            Get
                Return CType(Getter("SubCustomerId"),Integer)
            End Get
        End Property

		''' <summary>
		''' A missing date comes back as the default Date value (midnight, 1 January of year 1), so
		''' callers cannot tell an empty value from a real date by checking for Nothing.
		''' </summary>
		Public Overridable ReadOnly Property TransactionDate() As Date Implements IFundRaisingCreditHouseholdMemberView.TransactionDate
            Get
                Return CType(Getter("TransactionDate"),Date)
            End Get
        End Property

		Public Overridable ReadOnly Property SoftCreditFlag() As Boolean Implements IFundRaisingCreditHouseholdMemberView.SoftCreditFlag
            Get
                Return CType(Getter("SoftCreditFlag"),Boolean)
            End Get
        End Property

		Public Overridable ReadOnly Property Campaign() As String Implements IFundRaisingCreditHouseholdMemberView.Campaign
            Get
                Return CType(Getter("Campaign"),String)
            End Get
        End Property

		Public Overridable ReadOnly Property Fund() As String Implements IFundRaisingCreditHouseholdMemberView.Fund
            Get
                Return CType(Getter("Fund"),String)
            End Get
        End Property

		Public Overridable ReadOnly Property Appeal() As String Implements IFundRaisingCreditHouseholdMemberView.Appeal
            Get
                Return CType(Getter("Appeal"),String)
            End Get
        End Property

		Public Overridable ReadOnly Property Description() As String Implements IFundRaisingCreditHouseholdMemberView.Description
            Get
                Return CType(Getter("Description"),String)
            End Get
        End Property

		Public Overridable ReadOnly Property CreditAmount() As Decimal Implements IFundRaisingCreditHouseholdMemberView.CreditAmount
            Get
                Return CType(Getter("CreditAmount"),Decimal)
            End Get
        End Property

		''' <summary>
		''' Returns the value as an ICode object. CreditTypeCodeString reads the same name with a
		''' second argument and returns plain text instead.
		''' </summary>
		Public Overridable ReadOnly Property CreditTypeCode() As ICode Implements IFundRaisingCreditHouseholdMemberView.CreditTypeCode
            Get
                Return CType(Getter("CreditTypeCode"),ICode)
            End Get
        End Property

        ''' <summary>
        ''' Not Overridable and not part of the interface, so it is reachable only through this
        ''' concrete class. It calls Getter with True and casts the result to String rather than
        ''' ICode.
        ''' </summary>
        Public ReadOnly Property CreditTypeCodeString() As String
            Get
                Return CType(Getter("CreditTypeCode", True), String)
            End Get
        End Property

		Public Overridable ReadOnly Property AckLetterPrintDate() As Date Implements IFundRaisingCreditHouseholdMemberView.AckLetterPrintDate
            Get
                Return CType(Getter("AckLetterPrintDate"),Date)
            End Get
        End Property

		Public Overridable ReadOnly Property Comments() As String Implements IFundRaisingCreditHouseholdMemberView.Comments
            Get
                Return CType(Getter("Comments"),String)
            End Get
        End Property

		Public Overridable ReadOnly Property CreditRoleCode() As ICode Implements IFundRaisingCreditHouseholdMemberView.CreditRoleCode
            Get
                Return CType(Getter("CreditRoleCode"),ICode)
            End Get
        End Property

        ''' <summary>
        ''' Mirrors CreditTypeCodeString for the credit role code: same name, second argument True,
        ''' String cast.
        ''' </summary>
        Public ReadOnly Property CreditRoleCodeString() As String
            Get
                Return CType(Getter("CreditRoleCode", True), String)
            End Get
        End Property

		''' <summary>
		''' Unlike its neighbours, it bypasses Getter and returns the Friend field, so it holds
		''' whatever value code in the assembly last assigned.
		''' </summary>
		Public Overridable ReadOnly Property ProductTypeDescription() As String Implements IFundRaisingCreditHouseholdMemberView.ProductTypeDescription
            Get
                Return _ProductTypeDescription
			End Get
        End Property

		Public Overridable ReadOnly Property ProductId() As Long Implements IFundRaisingCreditHouseholdMemberView.ProductId
            Get
                Return CType(Getter("ProductId"),Long)
            End Get
        End Property

		Public Overridable ReadOnly Property OrderNumber() As String Implements IFundRaisingCreditHouseholdMemberView.OrderNumber
            Get
                Return CType(Getter("OrderNumber"),String)
            End Get
        End Property

		Public Overridable ReadOnly Property OrderLineNumber() As Integer Implements IFundRaisingCreditHouseholdMemberView.OrderLineNumber
            Get
                Return CType(Getter("OrderLineNumber"),Integer)
            End Get
        End Property

		Public Overridable ReadOnly Property ProductTypeCode() As String Implements IFundRaisingCreditHouseholdMemberView.ProductTypeCode
            Get
                Return CType(Getter("ProductTypeCode"),String)
            End Get
        End Property

		''' <summary>
		''' ProductInfo and OrderDetailInfo return related objects cast to IProduct and
		''' IOrderDetail. They are left out of the ordered name list in PropertyDescriptors.
		''' </summary>
		Public Overridable ReadOnly Property ProductInfo() As IProduct Implements IFundRaisingCreditHouseholdMemberView.ProductInfo
            Get
                Return CType(Getter("ProductInfo"),IProduct)
            End Get
        End Property

		Public Overridable ReadOnly Property OrderDetailInfo() As IOrderDetail Implements IFundRaisingCreditHouseholdMemberView.OrderDetailInfo
            Get
                Return CType(Getter("OrderDetailInfo"),IOrderDetail)
            End Get
        End Property

		Public Overridable ReadOnly Property DonorName() As String Implements IFundRaisingCreditHouseholdMemberView.DonorName
            Get
                Return CType(Getter("DonorName"),String)
            End Get
        End Property

#End Region ' Properties

#Region "Property Descriptors"

		''' <summary>
		''' Builds the ordered list of bindable properties for grids and other binding code.
		''' </summary>
		Public Shared Function PropertyDescriptors() as PropertyDescriptorCollection
		    ' In VB, an upper bound of 23 gives 24 slots, indexes 0 to 23, one for each name
		    ' assigned below. Adding a property to the fixed order means raising this bound as
		    ' well.
		    Dim _PropertyName(23) as String
            Dim _PropertyAttributes(0) as Attribute
		    Dim _PropertyDescriptor as PropertyDescriptorCollection
			_PropertyName(0) = "CustomerHouseholdMemberId"
			_PropertyName(1) = "CustomerHouseholdId"
			_PropertyName(2) = "LastFirstName"
			_PropertyName(3) = "FundRaisingCreditId"
			_PropertyName(4) = "OrganizationId"
			_PropertyName(5) = "OrganizationUnitId"
			_PropertyName(6) = "MasterCustomerId"
			_PropertyName(7) = "SubCustomerId"
			_PropertyName(8) = "TransactionDate"
			_PropertyName(9) = "SoftCreditFlag"
			_PropertyName(10) = "Campaign"
			_PropertyName(11) = "Fund"
			_PropertyName(12) = "Appeal"
			_PropertyName(13) = "Description"
			_PropertyName(14) = "CreditAmount"
			_PropertyName(15) = "CreditTypeCode"
			_PropertyName(16) = "AckLetterPrintDate"
			_PropertyName(17) = "Comments"
			_PropertyName(18) = "CreditRoleCode"
			_PropertyName(19) = "ProductId"
			_PropertyName(20) = "OrderNumber"
			_PropertyName(21) = "OrderLineNumber"
			_PropertyName(22) = "ProductTypeCode"
			_PropertyName(23) = "DonorName"
   		    ' Bindable(True) is the single attribute passed with the lookup, so the descriptors
   		    ' come from App.TypeCache for that attribute set.
   		    _PropertyAttributes(0) = New BindableAttribute(True)
            ' The lookup uses the API type that App maps to the interface, not this class
            ' directly, so the descriptors follow that mapped type.
            _PropertyDescriptor = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingCreditHouseholdMemberView)), _PropertyAttributes)
            ' PropertyDescriptorCollection.Sort puts the named properties first in array order,
            ' then sorts the rest by the default order, usually alphabetical. For example,
            ' CustomerHouseholdMemberId comes first and DonorName is 24th among the named ones.
            ' Unlisted properties such as ProductTypeDescription, if returned, follow after them.
            return _PropertyDescriptor.Sort(_PropertyName)
		End Function

#End Region ' Property Descriptors

    End Class ' FundRaisingCreditHouseholdMemberView

End Namespace

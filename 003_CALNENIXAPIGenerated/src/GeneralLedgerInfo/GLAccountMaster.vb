Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.GeneralLedgerInfo
Imports System.Runtime.Serialization
Imports System.Data
Imports CALNENIX.API.ApplicationInfo

Namespace GeneralLedgerInfo

	''' <summary>GL Account Master</summary>
	<Serializable()> _
	<Description("GL Account Master")> _
	Public Class GLAccountMaster
		Inherits BusinessObject
		Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster


		''' <summary>
		''' Starts empty. This class only reads it, and Friend access lets other code in the
		''' assembly set it.
		''' </summary>
		Friend _IsValidSegmentAccount As String = String.Empty

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' There is no DataRow yet, so the record starts unbound to data.
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

		''' <summary>
		''' Used when the record is deserialized. The base class restores its state from info.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Tells the base class which collection type holds records of this kind.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				Return GetType(GLAccountMasters)
			End Get
		End Property

		''' <summary>Organization</summary>
		Public Overridable Property OrganizationId() As String Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster.OrganizationId
			Get
				Return CStr(Getter("OrganizationId"))
			End Get
			Set
				Setter("OrganizationId", Value)
			End Set
		End Property

		''' <summary>Account</summary>
		Public Overridable Property Account() As String Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster.Account
			Get
				Return CStr(Getter("Account"))
			End Get
			Set
				Setter("Account", Value)
			End Set
		End Property

		''' <summary>Description</summary>
		Public Overridable Property Description() As String Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster.Description
			Get
				Return CStr(Getter("Description"))
			End Get
			Set
				Setter("Description", Value)
			End Set
		End Property

		''' <summary>Account Class</summary>
		Public Overridable Property AccountClassCode() As ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster.AccountClassCode
			Get
				Return CType(Getter("AccountClassCode"), ICode)
			End Get
			Set
				Setter("AccountClassCode", Value)
			End Set
		End Property

		Public Property AccountClassCodeString() As String 
			Get
				' This reads the same field as AccountClassCode, so both views always reflect one
				' stored value.
				Return CStr(Getter("AccountClassCode", True))
			End Get
			Set
				' The text is looked up in the list of the current class code, and the resulting
				' code object is stored rather than the string.
				AccountClassCode = AccountClassCode.List(Value).ToCodeObject()
			End Set
		End Property

		''' <summary>Active Flag - Y or N Only</summary>
		Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster.ActiveFlag
			Get
				Return CBool(Getter("ActiveFlag"))
			End Get
			Set
				Setter("ActiveFlag", Value)
			End Set
		End Property

		''' <summary>Added By</summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster.AddedBy
			Get
				Return CStr(Getter("AddedBy"))
			End Get
		End Property

		''' <summary>Added On</summary>
		Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster.AddedOn
			Get
				Return CDate(Getter("AddedOn"))
			End Get
		End Property

		''' <summary>Changed By</summary>
		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster.ChangedBy
			Get
				Return CStr(Getter("ChangedBy"))
			End Get
		End Property

		''' <summary>Changed On</summary>
		Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster.ChangedOn
			Get
				Return CDate(Getter("ChangedOn"))
			End Get
		End Property

		''' <summary>Concurrency ID</summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster.ConcurrencyId
			Get
				Return CLng(Getter("ConcurrencyId"))
			End Get
		End Property

		''' <summary>Account Function</summary>
		Public Overridable Property AccountFunctionCode() As ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster.AccountFunctionCode
			Get
				Return CType(Getter("AccountFunctionCode"), ICode)
			End Get
			Set
				Setter("AccountFunctionCode", Value)
			End Set
		End Property

		Public Property AccountFunctionCodeString() As String 
			Get
				Return CStr(Getter("AccountFunctionCode", True))
			End Get
			Set
				' The text is resolved through the current function code's list, so the code
				' object and its string stay in step.
				AccountFunctionCode = AccountFunctionCode.List(Value).ToCodeObject()
			End Set
		End Property

		Public Overridable ReadOnly Property OrganizationInfo() As IApplicationOrganization Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster.OrganizationInfo
			Get
				Return CType(Getter("OrganizationInfo"), IApplicationOrganization)
			End Get
		End Property

		Public Overridable ReadOnly Property ARTransactionDetails() As CALNENIX.API.AccountingInfo.IARTransactionDetails Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster.ARTransactionDetails
			Get
				Return CType(Getter("ARTransactionDetails"), CALNENIX.API.AccountingInfo.IARTransactionDetails)
			End Get
		End Property

		Public Overridable Property CompanyNumber() As ICode Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster.CompanyNumber
			Get
				Return CType(Getter("CompanyNumber"), ICode)
			End Get
			Set
				Setter("CompanyNumber", Value)
			End Set
		End Property

		Public Property CompanyNumberString() As String Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster.CompanyNumberString 
			Get
				Return CStr(Getter("CompanyNumber", True))
			End Get
			Set
				' The text is resolved through the current company code's list before the code
				' object is stored.
				CompanyNumber = CompanyNumber.List(Value).ToCodeObject()
			End Set
		End Property

		Public Overridable ReadOnly Property IsValidSegmentAccount() As String Implements CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster.IsValidSegmentAccount
			Get
				Return _IsValidSegmentAccount
			End Get
		End Property

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim Props As PropertyDescriptorCollection
            ' Sort(11) has 12 slots because Visual Basic array bounds are inclusive. A new
            ' property added to the ordering needs a larger bound.
            Dim Sort(11) As String
            Dim Attributes(0) As Attribute
            Sort(0) = "OrganizationId"
            Sort(1) = "Account"
            Sort(2) = "Description"
            Sort(3) = "AccountClassCode"
            Sort(4) = "ActiveFlag"
            Sort(5) = "AddedBy"
            Sort(6) = "AddedOn"
            Sort(7) = "ChangedBy"
            Sort(8) = "ChangedOn"
            Sort(9) = "ConcurrencyId"
            Sort(10) = "AccountFunctionCode"
            Sort(11) = "CompanyNumber"
            Attributes(0) = New BindableAttribute(True)
            ' Descriptors are taken from the type registered for IGLAccountMaster, not from this
            ' class directly. Only members marked Bindable(True) are kept.
            Props = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)), Attributes)
            ' Properties named in Sort come first, in that order. Any other bindable property
            ' follows in the collection's default order, which is usually alphabetical.
            Return Props.Sort(Sort)
        End Function

	End Class

End Namespace

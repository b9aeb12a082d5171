Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.GeneralLedgerInfo

Namespace FundRaisingInfo
	''' <summary>
	''' One row of default ledger accounts for an organization unit and fund. Every value is read
	''' and written through Getter and Setter, not through fields.
	''' </summary>
	<Serializable(), System.ComponentModel.Description("Fundraising Fund Product Account Default")> _
	Public Class FundRaisingFundProductAccountDefault
				Inherits BusinessObject
				Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault

		Public Sub New()
        End Sub

		Public Sub New(Container As IBusinessObjectCollection)
			' A collection without a row; the base class receives Nothing for the row.
			MyBase.New(Container,Nothing)
        End Sub

		Public Sub New(Container As IBusinessObjectCollection,Row As DataRow)
			MyBase.New(Container,Row)
        End Sub
		
		Public Sub New(Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' This signature is the one the runtime calls when deserializing, so it must stay even
		''' though it only forwards to the base class.
		''' </summary>
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info,context)
        End Sub

		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				' Tells the framework which collection type holds this object.
				Return GetType(FundRaisingFundProductAccountDefaults)
			End Get
        End Property

        
		Public Overridable Property OrganizationId() As String Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        
		Public Overridable Property OrganizationUnitId() As String Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        
		Public Overridable Property Fund() As String Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.Fund
            Get
                Return CStr(Getter("Fund"))
            End Get
            Set(Value As String)
                Setter("Fund", Value)
            End Set
        End Property

        
		Public Overridable Property ARAccountCompanyNumber() As String Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.ARAccountCompanyNumber
            Get
                Return CStr(Getter("ARAccountCompanyNumber"))
            End Get
            Set(Value As String)
                Setter("ARAccountCompanyNumber", Value)
            End Set
        End Property

        
		''' <summary>
		''' The audit fields and ConcurrencyId have no setter here, so callers can only read them.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        
		Public Overridable ReadOnly Property AddedOn() As Date Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        
		Public Overridable ReadOnly Property ChangedBy() As String Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        
		Public Overridable ReadOnly Property ChangedOn() As Date Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        
		''' <summary>
		''' Each account has two forms: the ICode property, which is bound, and a String wrapper for
		''' text input.
		''' </summary>
		Public Overridable Property ARAccount() As ICode Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.ARAccount
            Get
	        	Return CType(Getter("ARAccount"), ICode)
	        End Get
	        Set(Value As ICode)
	      		Setter("ARAccount", Value)
	        End Set
        End Property

		Public Property ARAccountString() As String Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.ARAccountString
			Get
				' The True flag is the only thing that separates this text read from the ICode
				' read in ARAccount.
				Return CStr(Getter("ARAccount",True))
			End Get
			Set(Value As string)
	        	' Reads the current ARAccount first; its List resolves the text to a code object,
	        	' which then goes through the ICode setter, so text and code assignments share one
	        	' path.
	        	ARAccount = ARAccount.List(Value).ToCodeObject		        
	        End Set
		End Property
        
		Public Overridable Property AgencyDeferredDiscAccount() As ICode Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.AgencyDeferredDiscAccount
            Get
	        	Return CType(Getter("AgencyDeferredDiscAccount"), ICode)
	        End Get
	        Set(Value As ICode)
	      		Setter("AgencyDeferredDiscAccount", Value)
	        End Set
        End Property

		Public Property AgencyDeferredDiscAccountString() As String Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.AgencyDeferredDiscAccountString
			Get
				Return CStr(Getter("AgencyDeferredDiscAccount",True))
			End Get
			Set(Value As string)
	        	' Same pattern as ARAccountString: the current AgencyDeferredDiscAccount supplies
	        	' the list the text is resolved against.
	        	AgencyDeferredDiscAccount = AgencyDeferredDiscAccount.List(Value).ToCodeObject		        
	        End Set
		End Property
        
		Public Overridable Property AgencyDiscAccount() As ICode Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.AgencyDiscAccount
            Get
	        	Return CType(Getter("AgencyDiscAccount"), ICode)
	        End Get
	        Set(Value As ICode)
	      		Setter("AgencyDiscAccount", Value)
	        End Set
        End Property

		Public Property AgencyDiscAccountString() As String Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.AgencyDiscAccountString
			Get
				Return CStr(Getter("AgencyDiscAccount",True))
			End Get
			Set(Value As string)
	        	AgencyDiscAccount = AgencyDiscAccount.List(Value).ToCodeObject		        
	        End Set
		End Property
        
		Public Overridable Property PplAccount() As ICode Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.PplAccount
            Get
	        	Return CType(Getter("PplAccount"), ICode)
	        End Get
	        Set(Value As ICode)
	      		Setter("PplAccount", Value)
	        End Set
        End Property

		Public Property PplAccountString() As String Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.PplAccountString
			Get
				Return CStr(Getter("PplAccount",True))
			End Get
			Set(Value As string)
	        	PplAccount = PplAccount.List(Value).ToCodeObject		        
	        End Set
		End Property
        
		Public Overridable Property WriteoffAccount() As ICode Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.WriteoffAccount
            Get
	        	Return CType(Getter("WriteoffAccount"), ICode)
	        End Get
	        Set(Value As ICode)
	      		Setter("WriteoffAccount", Value)
	        End Set
        End Property

		Public Property WriteoffAccountString() As String Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.WriteoffAccountString
			Get
				Return CStr(Getter("WriteoffAccount",True))
			End Get
			Set(Value As string)
	        	WriteoffAccount = WriteoffAccount.List(Value).ToCodeObject		        
	        End Set
		End Property
        
		Public Overridable Property RevenueAccount() As ICode Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.RevenueAccount
            Get
	        	Return CType(Getter("RevenueAccount"), ICode)
	        End Get
	        Set(Value As ICode)
	      		Setter("RevenueAccount", Value)
	        End Set
        End Property

		Public Property RevenueAccountString() As String
			Get
				Return CStr(Getter("RevenueAccount",True))
			End Get
			Set(Value As string)
	        	RevenueAccount = RevenueAccount.List(Value).ToCodeObject		        
	        End Set
		End Property
        
		Public Overridable Property DeferredRevenueAccount() As ICode Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.DeferredRevenueAccount
            Get
	        	Return CType(Getter("DeferredRevenueAccount"), ICode)
	        End Get
	        Set(Value As ICode)
	      		Setter("DeferredRevenueAccount", Value)
	        End Set
        End Property

		Public Property DeferredRevenueAccountString() As String
			Get
				Return CStr(Getter("DeferredRevenueAccount",True))
			End Get
			Set(Value As string)
	        	DeferredRevenueAccount = DeferredRevenueAccount.List(Value).ToCodeObject		        
	        End Set
		End Property
        
		''' <summary>
		''' Read-only and left out of the sort list below.
		''' </summary>
		Public Overridable ReadOnly Property AccountMaster() As IGLAccountMaster Implements API.FundRaisingInfo.IFundRaisingFundProductAccountDefault.AccountMaster
            Get
                Return CType(Getter("AccountMaster"), IGLAccountMaster)
            End Get
        End Property


		
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

			Dim attr(0) As System.Attribute
			' Declares indices 0 to 15, which is sixteen slots. A new bound property needs this
			' bound raised and a matching entry.
			Dim sort(15) As String

			' The index order here is the column order for binding.
			sort(0) = "OrganizationId"
			sort(1) = "OrganizationUnitId"
			sort(2) = "Fund"
			sort(3) = "ARAccountCompanyNumber"
			sort(4) = "AddedBy"
			sort(5) = "AddedOn"
			sort(6) = "ChangedBy"
			sort(7) = "ChangedOn"
			sort(8) = "ConcurrencyId"
			sort(9) = "ARAccount"
			sort(10) = "AgencyDeferredDiscAccount"
			sort(11) = "AgencyDiscAccount"
			sort(12) = "PplAccount"
			sort(13) = "WriteoffAccount"
			sort(14) = "RevenueAccount"
			sort(15) = "DeferredRevenueAccount"

			' Only one attribute is passed, so the lookup filters on Bindable(True) alone.
			attr(0) = New System.ComponentModel.BindableAttribute(True)
			
			' PropertyDescriptorCollection.Sort places the named properties first in this order
			' and any others after them, alphabetically. The String wrappers and AccountMaster are
			' not in the list.
			Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(API.FundRaisingInfo.IFundRaisingFundProductAccountDefault)),attr).Sort(sort)

		End Function
	
	End Class


End Namespace

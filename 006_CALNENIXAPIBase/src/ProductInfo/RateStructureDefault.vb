' Keeps a rate structure's default criteria consistent as single fields change. Product setters
' check their value at once through IsProductValid and report through InvalidProductIssue.
' Sub-customer ids are checked in pairs by CustomerValidator, and changing an organization unit
' clears the product fields that depend on it. The three fund-raising fields act as a group
' through SetRequired. BuildRow starts a new row with no code defaults and null customer,
' fund-raising and sub-customer columns.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace ProductInfo
<Serializable()> _
Public Class RateStructureDefault
    Inherits CALNENIX.API.Generated.ProductInfo.RateStructureDefault


#Region " Initialization "
	<DebuggerNonUserCode()> _
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub

	<DebuggerNonUserCode()> _
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub
#End Region

#Region " Properties "

	Public Overrides Property ExhibitionParentProduct() As String
		Get
			Return MyBase.ExhibitionParentProduct
		End Get
		Set(ByVal Value As String)
			MyBase.ExhibitionParentProduct = Value
		End Set
	End Property

	''' <summary>
	''' The code is checked in the XBT subsystem with no parent, under the current organization
	''' unit. A non-empty code then blanks ExhibitionParentProduct, so a code replaces any parent
	''' product.
	''' </summary>
	Public Overrides Property ExhibitionProductCode() As String
		Get
			Return MyBase.ExhibitionProductCode
		End Get
		Set(ByVal Value As String)
			MyBase.ExhibitionProductCode = Value
			InvalidProductIssue.Assert(Not IsProductValid("XBT", Value), Me, ExhibitionProductCode)
			If ExhibitionProductCode.Length > 0 Then ExhibitionParentProduct = ""
		End Set
	End Property

	''' <summary>
	''' Clearing the master id sets SubCustomerId to 0, and that setter re-checks the pair.
	''' </summary>
	Public Overrides Property MasterCustomerId() As String
		Get
			Return MyBase.MasterCustomerId
		End Get
		Set(ByVal Value As String)
			MyBase.MasterCustomerId = Value
			If MasterCustomerId.Length = 0 Then SubCustomerId = 0
		End Set
	End Property

	''' <summary>
	''' Each change re-checks the master and sub-customer ids together.
	''' </summary>
	Public Overrides Property SubCustomerId() As Integer
		Get
			Return MyBase.SubCustomerId
		End Get
		Set(ByVal Value As Integer)
			MyBase.SubCustomerId = Value
			CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId")
		End Set
	End Property

	''' <summary>
	''' Follows the same pairing as MasterCustomerId, for the parent customer fields.
	''' </summary>
	Public Overrides Property ParentMasterCustomerId() As String
		Get
			Return MyBase.ParentMasterCustomerId
		End Get
		Set(ByVal Value As String)
			MyBase.ParentMasterCustomerId = Value
			If ParentMasterCustomerId.Length = 0 Then ParentSubCustomerId = 0
		End Set
	End Property

	Public Overrides Property ParentSubCustomerId() As Integer
		Get
			Return MyBase.ParentSubCustomerId
		End Get
		Set(ByVal Value As Integer)
			MyBase.ParentSubCustomerId = Value
			CustomerValidator.Assert(Me, "ParentMasterCustomerId", "ParentSubCustomerId")
		End Set
	End Property

	''' <summary>
	''' Products chosen under the old unit are blanked. Each blank setter checks with empty strings,
	''' which IsProductValid accepts without searching, so no product issue is left on an empty
	''' field.
	''' </summary>
	Public Overrides Property ParentMemberOrganizationUnitId() As CALNENIX.API.Core.ICode
		Get
			Return MyBase.ParentMemberOrganizationUnitId
		End Get
		Set(ByVal value As CALNENIX.API.Core.ICode)
			MyBase.ParentMemberOrganizationUnitId = value
			ParentMemberParentProduct = ""
			ParentMemberProductCode = ""
		End Set
	End Property

	Public Overrides Property ParentMemberParentProduct() As String
		Get
			Return MyBase.ParentMemberParentProduct
		End Get
		Set(ByVal value As String)
			MyBase.ParentMemberParentProduct = value
			' Checked as a parent product only, so in the MBR subsystem the search matches on
			' ParentProduct alone.
			InvalidProductIssue.Assert(Not IsProductValid("MBR", , value, ParentMemberOrganizationUnitIdString), Me, ParentMemberParentProduct)
		End Set
	End Property

	Public Overrides Property ParentMemberProductCode() As String
		Get
			Return MyBase.ParentMemberProductCode
		End Get
		Set(ByVal value As String)
			MyBase.ParentMemberProductCode = value
			' Checked together with the current parent product, so a filled parent narrows the
			' search to that parent and code.
			InvalidProductIssue.Assert(Not IsProductValid("MBR", value, ParentMemberParentProduct, ParentMemberOrganizationUnitIdString), Me, ParentMemberProductCode)
		End Set
	End Property

	''' <summary>
	''' Clears the member product fields in the same way as ParentMemberOrganizationUnitId.
	''' </summary>
	Public Overrides Property MemberOrganizationUnitId() As CALNENIX.API.Core.ICode
		Get
			Return MyBase.MemberOrganizationUnitId
		End Get
		Set(ByVal value As CALNENIX.API.Core.ICode)
			MyBase.MemberOrganizationUnitId = value
			MemberParentProduct = ""
			MemberProductCode = ""
		End Set
	End Property

	Public Overrides Property MemberParentProduct() As String
		Get
			Return MyBase.MemberParentProduct
		End Get
		Set(ByVal value As String)
			MyBase.MemberParentProduct = value
			InvalidProductIssue.Assert(Not IsProductValid("MBR", , value, MemberOrganizationUnitIdString), Me, MemberParentProduct)
		End Set
	End Property

	Public Overrides Property MemberProductCode() As String
		Get
			Return MyBase.MemberProductCode
		End Get
		Set(ByVal value As String)
			MyBase.MemberProductCode = value
			InvalidProductIssue.Assert(Not IsProductValid("MBR", value, MemberParentProduct, MemberOrganizationUnitIdString), Me, MemberProductCode)
		End Set
	End Property

  ''' <summary>
  ''' New rows start with no default for the customer class and status code lists or the
  ''' fund-raising code lists. The matching columns and both sub-customer ids are set to DBNull.
  ''' </summary>
  Protected Overrides Sub BuildRow()
    MyBase.BuildRow()
    CustomerClassCode.List.DefaultCode = ""
    CustomerStatusCode.List.DefaultCode = ""
    ParentCustomerClassCode.List.DefaultCode = ""
    ParentCustomerStatusCode.List.DefaultCode = ""
    FundRaisingAppeal.List.DefaultCode = ""
    FundRaisingCampaign.List.DefaultCode = ""
    FundRaisingFund.List.DefaultCode = ""
    FundRaisingRecognitionLevel.List.DefaultCode = ""

    With SourceRow
      .Item("CUSTOMER_CLASS_CODE") = DBNull.Value
      .Item("CUSTOMER_STATUS_CODE") = DBNull.Value
      .Item("PARENT_CUSTOMER_CLASS_CODE") = DBNull.Value
      .Item("PARENT_CUSTOMER_STATUS_CODE") = DBNull.Value

      .Item("FND_RECOGNITION_LEVEL") = DBNull.Value
      .Item("FND_CAMPAIGN") = DBNull.Value
      .Item("FND_APPEAL") = DBNull.Value
      .Item("FND_FUND") = DBNull.Value
      .Item("SUB_CUSTOMER_ID") = DBNull.Value
      .Item("PARENT_SUB_CUSTOMER_ID") = DBNull.Value

    End With
  End Sub

	Public Overrides Property FundRaisingRecognitionLevel() As CALNENIX.API.Core.ICode
		Get
			Return MyBase.FundRaisingRecognitionLevel
		End Get
		Set(ByVal value As CALNENIX.API.Core.ICode)
			MyBase.FundRaisingRecognitionLevel = value
			' Each fund-raising setter reruns SetRequired, so the required state follows the
			' latest values.
			SetRequired()
		End Set
	End Property

	Public Overrides Property FundRaisingCustomerTypeCode() As String
		Get
			Return MyBase.FundRaisingCustomerTypeCode
		End Get
		Set(ByVal value As String)
			MyBase.FundRaisingCustomerTypeCode = value
			SetRequired()
		End Set
	End Property

	Public Overrides Property FundRaisingRecognitionStructure() As String
		Get
			Return MyBase.FundRaisingRecognitionStructure
		End Get
		Set(ByVal value As String)
			MyBase.FundRaisingRecognitionStructure = value
			' A structure with no info record, or with inactive info, is passed as true to
			' InvalidRecognitionStructureIssue.Assert.
			Dim IsActive As Boolean = (FundRaisingRecognitionStructureInfo IsNot Nothing AndAlso FundRaisingRecognitionStructureInfo.ActiveFlag)
			InvalidRecognitionStructureIssue.Assert(Not IsActive, Me)
			SetRequired()
		End Set
	End Property

	''' <summary>
	''' Searches the read-only Products collection for products of the given subsystem that are
	''' available on the server's current date, have ValidFlag 'Y' and status 'A', and belong to the
	''' given or current organization unit. Returns True when at least one matches. Empty product
	''' and parent values return True without a search.
	''' </summary>
	Private Function IsProductValid(ByVal Subsystem As String, Optional ByVal ProductCode As String = "", Optional ByVal ParentProduct As String = "", Optional ByVal OrganizationUnitId As String = "") As Boolean
		Dim Products As IProducts = DirectCast(GetCollectionReadOnly(NamespaceEnum.ProductInfo, "Products"), IProducts)
		Dim ToLookFor As String = ""
    If ParentProduct.Length = 0 AndAlso ProductCode.Length = 0 Then Return True
		If ParentProduct.Length = 0 AndAlso ProductCode.Length > 0 Then
			Products.SearchObject.Parameters.Add("ProductCode", ProductCode)
			ToLookFor = ProductCode
		ElseIf ParentProduct.Length > 0 AndAlso ProductCode.Length > 0 Then
			Products.SearchObject.Parameters.Add("ParentProduct", ParentProduct)
			Products.SearchObject.Parameters.Add("ProductCode", ProductCode)
			ToLookFor = ParentProduct & ":" & ProductCode
		ElseIf ParentProduct.Length > 0 AndAlso ProductCode.Length = 0 Then
			Products.SearchObject.Parameters.Add("ParentProduct", ParentProduct)
			ToLookFor = ParentProduct
			If Not StringsEqual(Subsystem, "MBR") Then
				Products.SearchObject.Parameters.Add("ProductCode", ParentProduct)
			End If
		End If
		' An empty unit falls back to BusinessContext.OrgUnitId.
		If OrganizationUnitId.Length = 0 Then
			Products.SearchObject.Parameters.Add("OrganizationUnitId", BusinessContext.OrgUnitId)
		Else
			Products.SearchObject.Parameters.Add("OrganizationUnitId", OrganizationUnitId)
		End If
		Products.SearchObject.Parameters.Add("AvailableDate", QueryOperatorEnum.Equal, Global.App.ServerDateTime.Date)
		Products.SearchObject.Parameters.Add("ValidFlag", "Y")
		Products.SearchObject.Parameters.Add("ProductStatusCode", "A")
		Products.SearchObject.Parameters.Add("Subsystem", Subsystem)
		Products.SearchObject.Search()
		Products.SearchObject.FillTarget()
    If Products.Count = 0 Then Return False
		Return True
	End Function

	''' <summary>
	''' If the recognition level, customer type or recognition structure is non-empty, all three
	''' become required; if all are empty, none is. Example: setting only the customer type makes
	''' the level and structure required too.
	''' </summary>
	Private Sub SetRequired()
		If FundRaisingRecognitionLevelString.Length > 0 OrElse FundRaisingCustomerTypeCode.Length > 0 OrElse FundRaisingRecognitionStructure.Length > 0 Then
			Required("FundRaisingRecognitionStructure") = True
			Required("FundRaisingCustomerTypeCode") = True
			Required("FundRaisingRecognitionLevel") = True
		Else
			Required("FundRaisingRecognitionStructure") = False
			Required("FundRaisingCustomerTypeCode") = False
			Required("FundRaisingRecognitionLevel") = False
		End If
	End Sub

#End Region
End Class

End Namespace

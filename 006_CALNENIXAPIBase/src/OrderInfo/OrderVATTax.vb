' Extends the generated VAT tax record so that, in update state, its VAT category, rate, liability
' account and begin date can change only while its begin date is later than the newest matching
' order. The setters go through IsChangeValid, which reads LatestOrderDate, a value queried once
' from ORDER_DETAIL and then cached. A rejected change is dropped and reported through an issue
' that names the column. The account description is cached until the account changes, and Validate
' flags an account that has no matching record.
Imports CALNENIX.API.Base.BusinessObjects
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.GeneralLedgerInfo

Namespace OrderInfo
    'user added region "Custom Properties"
#Region "Custom Properties"

#End Region

    ''' <summary>Manages order valued added taxes.</summary>
    <Serializable()>
    Public Class OrderVATTax
		Inherits CALNENIX.API.Generated.OrderInfo.OrderVATTax

		''' <summary>
		''' Cache for LiabilityAccountDescription; Nothing means the description must be fetched
		''' again, and the LiabilityAccount setter resets it to Nothing.
		''' </summary>
		Private oFGLMasters As IGLAccountMasters = Nothing
		Dim acctDescr As String = ""

#Region "Class Level Variables"

#End Region
        ''' <summary>Purpose: Hydration constructor.</summary>
        Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>Purpose:  New object constructor.</summary>
        Sub New()
            MyBase.New()
        End Sub

        ''' <summary>Purpose:  This creates a new object of this type belonging to a parent collection object.</summary>
        Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>Purpose:  This creates an object based on a datarow of data</summary>
        Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>Purpose:  Creates an object based on another object's schema</summary>
        Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#Region "Public/Friend Properties"
        'user added region "Public/Friend Properties"

#End Region

#Region "Public/Friend Methods"
        'user added region "Public/Friend Methods"

#End Region

#Region "Private/Protected Methods"
        'user added region "Private/Protected Methods"

#End Region

#Region "Business Rules"
		'user added region "Business Rules"
		''' <summary>
		''' Determines if change is valid. Add validation checks if needed
		''' </summary>		
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function IsChangeValid(ColName As String) As Boolean
			Dim bIsValid As Boolean = True
			' The check compares the current begin date, not the incoming value, with the latest
			' order date; a Nothing date, meaning no orders were found, lets any change through.
			' For example, a begin date one day after the latest order passes, and one day before
			' it fails.
			If Me.ObjectState = BusinessObjectState.Update AndAlso LatestOrderDate <> Nothing Then
				bIsValid = (Me.EffectiveBeginDate > LatestOrderDate)

				' The condition passed is the failure, together with the name of the column that
				' was being changed.
				OrderExistsForSaleTaxDefintionIssue.Assert(bIsValid = False, Me, ColName)
			End If

			Return bIsValid
		End Function
#End Region

#Region "Custom Methods"
		Private Function GetLastestOrderDate() As Date
			'10/11/2016: TFS story #66158: Move Line Database Changes
			Dim oLatestOrderDate As Date = Nothing
			Dim cmd As CALNENIX.SqlObjects.ISelectRequest
			cmd = New SelectRequest("LastestOrderDate")
			cmd.Tables.Add("ORDER_DETAIL")
			cmd.Tables("ORDER_DETAIL").ResultColumns.Add("ORDER_DATE")
			cmd.MaxRows = 1
			' The filters match orders on this record's organization, unit, VAT category and rate,
			' and the single row, sorted on ORDER_DATE, is taken as the latest date.
			cmd.Parameters.Add(New ParameterItem("ORDER_DETAIL", "ORG_ID", "pORG_ID", OrganizationId))
			cmd.Parameters.Add(New ParameterItem("ORDER_DETAIL", "ORG_UNIT_ID", "pORG_UNIT_ID", OrganizationUnitId))
			cmd.Parameters.Add(New ParameterItem("ORDER_DETAIL", "VAT_CATEGORY_CODE", "pVAT_CATEGORY_CODE", VATCategoryCodeString))
			cmd.Parameters.Add(New ParameterItem("ORDER_DETAIL", "VAT_PCT", "pVAT_PCT", VATPct))
			cmd.OrderByColumns.Add("ORDER_DETAIL", "ORDER_DATE", False)
			Dim qr As CALNENIX.SqlObjects.IQueryResult = [Global].App.Execute(cmd)
			' A failed query or an empty result leaves the date as Nothing, which IsChangeValid
			' treats as having no orders.
			If qr.Success = True AndAlso
			qr.DataSet IsNot Nothing AndAlso
			qr.DataSet.Tables.Count > 0 AndAlso
			qr.DataSet.Tables(0).Rows.Count > 0 Then
				oLatestOrderDate = CDate(qr.DataSet.Tables(0).Rows(0)("ORDER_DATE"))
			End If
			Return oLatestOrderDate
		End Function
		Dim _OrderDateFetched As Boolean = False
		Dim _LatestOrderDate As Date
		Public Overrides ReadOnly Property LatestOrderDate As Date
			Get
				' The query runs at most once per object and only while the object is in update
				' state; the flag is set even when no date was found, so an empty result is not
				' retried.
				If Me.ObjectState = BusinessObjectState.Update AndAlso _OrderDateFetched = False Then
					_LatestOrderDate = GetLastestOrderDate()
					_OrderDateFetched = True
				End If
				Return Me._LatestOrderDate
			End Get
		End Property

		Public Overrides Property VATCategoryCode() As ICode
			Get
				Return MyBase.VATCategoryCode
			End Get
			Set(ByVal Value As ICode)
				' Value.Code is read before the comparison, so Value must not be Nothing; an
				' unchanged code skips both the check and the assignment.
				If Utilities.StringsEqual(Me.VATCategoryCodeString, Value.Code) = False Then
					If IsChangeValid("VATCategoryCode") = True Then
						MyBase.VATCategoryCode = Value
					End If

				End If
			End Set
		End Property

		Public Overrides Property VATPct() As Decimal
			Get
				Return MyBase.VATPct
			End Get
			Set(ByVal Value As Decimal)
				If MyBase.VATPct <> Value Then
					If IsChangeValid("VatPct") = True Then
						MyBase.VATPct = Value
					End If

				End If
			End Set
		End Property
		Public Overrides Property LiabilityAccount() As String
			Get
				Return MyBase.LiabilityAccount
			End Get
			Set(ByVal Value As String)
				'12/08/2016: TFS story #75815: Tax Validation
				If IsChangeValid("LiabilityAccount") = True Then

					' There is no equality test here, so even an identical account goes through
					' IsChangeValid; clearing the cache makes the next description read query
					' again.
					MyBase.LiabilityAccount = Value
					oFGLMasters = Nothing

				End If
			End Set
		End Property


		''' <summary>This returns the Effective Date of the tax</summary>
		Public Overrides Property EffectiveBeginDate() As Date
			Get
				Return MyBase.EffectiveBeginDate
			End Get
			Set(ByVal Value As Date)

				If MyBase.EffectiveBeginDate <> Value Then
					'12/08/2016: TFS story #75815: Tax Validation
					If IsChangeValid("EffectiveBeginDate") = True Then
						MyBase.EffectiveBeginDate = Value
					End If

				End If
			End Set
		End Property

		Public Overrides ReadOnly Property LiabilityAccountDescription() As String
			Get
				If oFGLMasters Is Nothing Then
					acctDescr = ""
					oFGLMasters = Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.GeneralLedgerInfo, "GLAccountMasters")
					With oFGLMasters
						With .Filter
							.Add("OrganizationId", Me.OrganizationId)
							.Add("CompanyNumber", Me.CompanyNumberString)
							.Add("Account", Me.LiabilityAccount)
						End With

						.Fill()

						' With no match the cache stays filled and the description stays empty
						' until the account changes.
						If oFGLMasters.Count > 0 Then
							acctDescr = oFGLMasters(0).Description
						End If
					End With
				End If

				Return acctDescr
			End Get
		End Property

		Private Function IsAccountExists() As Boolean
			Dim _lstPKValues As New Hashtable
			_lstPKValues.Add("ORG_ID", Me.OrganizationId)
			_lstPKValues.Add("ACCOUNT", Me.LiabilityAccount)
			' The account must be an active, tax-function, liability-class account of this
			' organization and company.
			_lstPKValues.Add("ACTIVE_FLAG", "Y")
			_lstPKValues.Add("ACCOUNT_FUNCTION_CODE", "TAX")
			_lstPKValues.Add("ACCOUNT_CLASS_CODE", "L")
			_lstPKValues.Add("COMPANY_NUMBER", Me.CompanyNumberString)

			Return API.Base.FundRaisingInfo.FundRaisingCommon.IsRecordExist("FGL_ACCOUNT_MASTER", _lstPKValues, Nothing)
		End Function

		''' <summary>
		''' An empty liability account is not flagged here; only a non-empty one with no matching
		''' record raises InValidAccountIssue.
		''' </summary>
		Public Overrides Sub Validate()
			MyBase.Validate()

			'12/29/2016: TFS story #75814: Account Validation
			InValidAccountIssue.Assert(String.IsNullOrEmpty(Me.LiabilityAccount) = False AndAlso IsAccountExists() = False, Me)

		End Sub

#End Region

    End Class

End Namespace

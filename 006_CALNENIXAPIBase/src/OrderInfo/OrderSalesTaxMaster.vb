' Adds a duplicate check to the generated sales-tax master. After base validation, Validate
' asserts OrderSalesTaxMasterAlreadyExistsIssue for a new record when ORD_SALES_TAX_MASTER already
' has a row for the same organisation, unit, company, country and tax category.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Base.FundRaisingInfo
Namespace OrderInfo
    <Serializable()>
    Public Class OrderSalesTaxMaster
        Inherits CALNENIX.API.Generated.OrderInfo.OrderSalesTaxMaster

#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region "Public Methods"
        Public Overloads Overrides Sub Validate()

            MyBase.Validate()
            ' Saved records never trigger the issue, and AndAlso skips the database lookup for
            ' them. The message names company, country and category, but organisation and unit are
            ' also part of the match.
            OrderSalesTaxMasterAlreadyExistsIssue.Assert((Me.IsNewObjectFlag AndAlso Me.IsOrderSalesTaxMasterExists), Me, String.Format("Another sales tax master already exists for Company : {0} , Country {1} and Tax category {2}.", Me.CompanyNumberString, Me.CountryCodeString, Me.TaxCategoryCodeString))

        End Sub
#End Region

#Region "Methods"

        Private Function IsOrderSalesTaxMasterExists() As Boolean
            Dim htSearch As Hashtable = Nothing
            htSearch = New Hashtable
            ' Keys are ORD_SALES_TAX_MASTER column names; together these five columns define which
            ' records count as duplicates.
            htSearch.Add("ORG_ID", Me.OrganizationId)
            htSearch.Add("ORG_UNIT_ID", Me.OrganizationUnitId)
            htSearch.Add("COMPANY_NUMBER", Me.CompanyNumberString)
            htSearch.Add("COUNTRY_CODE", Me.CountryCodeString)
            htSearch.Add("TAX_CATEGORY_CODE", Me.TaxCategoryCodeString)
            Return FundRaisingCommon.IsRecordExist("ORD_SALES_TAX_MASTER", htSearch, Nothing)
        End Function

#End Region

    End Class
End Namespace

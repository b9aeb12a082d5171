' Extends a subscription audit history record with a derived qualified total, organization
' defaults and a check on the parent product. Setting ParentProduct while the record is Created
' stores the value and queries the product collection for it. A validation issue is raised when no
' product carries that parent product, and removed by key once a matching value is set.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations

Namespace SubscriptionInfo

    <Serializable()> _
    Public Class SubscriptionAuditHistory
        Inherits Generated.SubscriptionInfo.SubscriptionAuditHistory

#Region "Constructors"
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region "Properties"
        Public Overrides ReadOnly Property TotalQualified() As Long
            Get
                ' Sum of the paid and non-paid qualified counts, converted to Long. For example,
                ' 120 paid plus 30 non-paid gives 150.
                Return Convert.ToInt64(QualifiedPaid + QualifiedNonPaid)
            End Get
        End Property
#End Region

#Region "Overridden Properties"
        Public Overrides Sub SetDefaults()
            ' Base defaults are applied first, so they cannot overwrite the organization and unit
            ' taken from the business context.
            MyBase.SetDefaults()

            OrganizationId = BusinessContext.OrgId
            OrganizationUnitId = BusinessContext.OrgUnitId

        End Sub

        Public Overrides Property ParentProduct() As String
            Get
                Return CType(Getter("ParentProduct"), String)
            End Get
            Set(ByVal Value As String)
                ' Once the record leaves the Created state, assignments are ignored.
                If ObjectState = Enumerations.BusinessObjectState.Created Then
                    Setter("ParentProduct", Value)
                    If (Not (IsParentProductValid())) Then
                        ValidationIssues.Add(New InvalidParentProductIssue(Me, ParentProduct))
                    Else
                        'Delete Validation Issue
                        Dim Key As String = InvalidParentProductIssue.GetKey(Me)
                        If ValidationIssues.Contains(Key) Then ValidationIssues.Remove(Key)
                    End If
                End If
            End Set
        End Property
#End Region

#Region "Private Methods"
        Private Function IsParentProductValid() As Boolean
            Dim Products As IProducts = CType(GetCollectionReadOnly(Enumerations.NamespaceEnum.ProductInfo, "Products"), IProducts)
            ' Only the row count is used, so a minimum fill filtered on ParentProduct is enough;
            ' any match makes the value valid.
            Products.FillMode = Enumerations.CollectionFillModeEnum.Minimum
            Products.Filter.Add("ParentProduct", ParentProduct)
            Products.Fill()
            If Products.Count = 0 Then Return False
            Return True
        End Function
#End Region

    End Class
End Namespace

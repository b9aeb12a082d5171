' Fills in starting values on a new customer credit record from the cached organization settings.
' This happens only when the record's container belongs to a customer. It sets the default credit
' terms, the current organization and unit, and a default credit limit chosen by the parent
' customer's record type.
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.SqlObjects
Imports CALNENIX.Interfaces
Imports CALNENIX.DataAccess

Namespace CustomerInfo
<Serializable()> Public Class CustomerCreditInfo
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerCreditInfo


#Region " Constructors "
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

#Region " Properties "

#End Region

    Public Overrides Sub SetDefaults()
        MyBase.SetDefaults()

        Dim drCust As System.Data.DataRow
        drCust = Me.SourceRow

        ' Records that are not inside a customer's collection get only the base defaults; none of
        ' the steps below run for them.
        If TypeOf Me.Container.ParentObject Is CALNENIX.API.CustomerInfo.ICustomer Then
            Dim StrInitialCreditTerm As String = ""

            Dim ParentCustomer As CALNENIX.API.CustomerInfo.ICustomer = Nothing
            Dim CustomerLevelOrg As IApplicationOrganizationUnit = Nothing
            ParentCustomer = DirectCast(Me.Container.ParentObject, CALNENIX.API.CustomerInfo.ICustomer)
            CustomerLevelOrg = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)

            ' The organization's default credit terms are applied only when the setting is not
            ' blank. A blank or all-space setting leaves the code the base defaults produced.
            StrInitialCreditTerm = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).DefaultCreditTermsString
            If StrInitialCreditTerm.Trim().Length > 0 Then
                Me.CreditTermsCode = Me.CreditTermsCode.List(StrInitialCreditTerm).ToCodeObject()
            End If

            Me.OrganizationId = Me.BusinessContext.OrgId
            Me.OrganizationUnitId = Me.BusinessContext.OrgUnitId

            ' The limit is written straight into the Credit_Limit column of the source row. Record
            ' type "I" takes the individual default and "C" takes the company default. Any other
            ' record type, or a missing organization unit, leaves the limit untouched.
            If CustomerLevelOrg IsNot Nothing AndAlso ParentCustomer IsNot Nothing Then

                With CustomerLevelOrg
                    If ParentCustomer.RecordType = "I" Then
                        Me.SourceRow("Credit_Limit") = .DefaultIndivCreditLimit
                    ElseIf ParentCustomer.RecordType = "C" Then
                        Me.SourceRow("Credit_Limit") = .DefaultCompCreditLimit
                    End If
                End With
            End If
        End If

        drCust = Nothing


    End Sub

End Class
End Namespace

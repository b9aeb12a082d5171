' GL company object that reports and flags whether accounts belong to it and checks its
' organization unit. Both members keep validation issues in step with their checks.
Imports CALNENIX.API.Base.ProductInfo
Imports CALNENIX.API.Core

Namespace GeneralLedgerInfo
<Serializable()> Public Class GLCompany
    Inherits Generated.GeneralLedgerInfo.GLCompany

#Region "Constructors"

    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

    ''' <summary>
    ''' Reading this property has a side effect. With any account for the company, it adds an
    ''' AccountsExistsIssue labelled Company and returns True. With none, it removes that issue by
    ''' key, if present, and returns False.
    ''' </summary>
    Public Overrides ReadOnly Property IsAccountExistsForCompany As Boolean
        Get
            If AccountsForCompany.Count > 0 Then
                ValidationIssues.Add(New CALNENIX.API.Base.ProductInfo.AccountsExistsIssue(Me, "Company"))
                Return True
            Else
                Dim sKey As String
                sKey = AccountsExistsIssue.GetKey(Me)
                If ValidationIssues.Contains(sKey) Then
                    ValidationIssues.Remove(sKey)
                End If
                Return False
            End If
        End Get
    End Property

    Public Overrides Property OrganizationUnitId As String
        Get
            Return MyBase.OrganizationUnitId
        End Get
        Set(value As String)
            MyBase.OrganizationUnitId = value
            ' The new id is stored before the check, so an id that resolves to no organization
            ' unit stays set but is flagged.
            InvalidOrgUnitSpecifiedForCompany.Assert(OrganizationUnitInfo Is Nothing, Me)
        End Set
    End Property
End Class
End Namespace

' Keeps a certification's requirements ordered and numbered, and refuses to remove one once
' customers are registered for that certification. Fill loads through the base class and then
' sorts by certification code and sort order. When the parent is an ICertification, RemoveItem
' removes a requirement only if it is new or no customer registration row matches the
' certification's organization, unit and code. After such a removal, ResetSortOrder renumbers that
' certification's remaining requirements from 1. A refused removal leaves the item in place and
' records a CannotDeleteCertificationIssue on it.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.SqlObjects


Namespace CertificationInfo
<Serializable()>
Public Class CertificationRequirements
    Inherits Generated.CertificationInfo.CertificationRequirements

#Region "Constructor"

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
#End Region

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        If TypeOf (ParentObject) Is ICertification Then
            Dim oCertification As ICertification = CType(ParentObject, ICertification)
            ' New requirements can always be removed; for saved ones the registration count query
            ' runs.
            If Item(index).IsNewObjectFlag OrElse Not IsCertificationRegistrationsExist(oCertification) Then
                MyBase.RemoveItem(index)
                ResetSortOrder(oCertification.CertificationCode)
            Else
                ' The item is not removed, so Count is unchanged and the caller sees only the
                ' issue on the item.
                CannotDeleteCertificationIssue.Assert(True, Item(index))
            End If
        Else
            ' Any other parent gets a plain removal, with no registration check and no
            ' renumbering.
            MyBase.RemoveItem(index)
        End If
    End Sub


    Public Overrides Sub Fill(IgnoreContext As Boolean, ForceFromDatabase As Boolean, Optional Append As Boolean = False)
        Dim oSortProperties(1) As ISortPropertyInfo

        oSortProperties(0) = New SortPropertyInfo("CertificationCode", Enumerations.SortDirection.Ascending)
        oSortProperties(1) = New SortPropertyInfo("SortOrder", Enumerations.SortDirection.Ascending)

        ' Sorting happens after the base fill, so appended rows are also placed into code and sort
        ' order.
        MyBase.Fill(IgnoreContext, ForceFromDatabase, Append)

        SortProperties.Clear()
        Me.Sort(oSortProperties)

    End Sub

    ''' <summary>
    ''' Numbers only the rows whose CertificationCodeString equals Code, in their current list
    ''' order. Example: rows for one code numbered 1, 2, 3 and 4 with the second removed become 1,
    ''' 2, 3; rows of other codes keep their values.
    ''' </summary>
    Private Sub ResetSortOrder(Code As String)
        Dim i As Integer
        Dim oCertificationRequirement As ICertificationRequirement
        Dim iCounter As Integer = 1

        If Me.Count > 0 Then
            For i = 0 To Me.Count - 1
                oCertificationRequirement = Item(i)
                If Code = oCertificationRequirement.CertificationCodeString Then
                    oCertificationRequirement.SortOrder = iCounter
                    iCounter += 1
                End If
                oCertificationRequirement = Nothing
            Next
        End If
    End Sub

    Private Function IsCertificationRegistrationsExist(oCertification As ICertification) As Boolean
        Dim oRowCountRequest As New RowCountRequest("CRT_CUS_CERTIFICATION")
        oRowCountRequest.Tables.Add("CRT_CUS_CERTIFICATION", "CRT_CUS_CERTIFICATION")
        oRowCountRequest.QueryParameters.Add("CRT_CUS_CERTIFICATION", "ORG_ID", "ORG_ID", oCertification.OrganizationId)
        oRowCountRequest.QueryParameters.Add("CRT_CUS_CERTIFICATION", "ORG_UNIT_ID", "ORG_UNIT_ID", oCertification.OrganizationUnitId)
        oRowCountRequest.QueryParameters.Add("CRT_CUS_CERTIFICATION", "CERTIFICATION_CODE", "CERTIFICATION_CODE", oCertification.CertificationCode)
        ' The first cell of the first row is read as the count. A failed query, or one with no
        ' rows, yields False, so the removal goes ahead.
        Dim oResult As IQueryResult = Global.App.Execute(oRowCountRequest)
        If oResult.Success AndAlso
                (oResult.DataSet.Tables(0).Rows.Count > 0 AndAlso oResult.DataSet.Tables(0).Rows(0)(0) > 0) Then
            Return True
        End If
        Return False
    End Function


End Class
End Namespace

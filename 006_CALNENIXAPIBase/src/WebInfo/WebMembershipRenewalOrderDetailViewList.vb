' Extends the generated membership renewal order detail view list so that each Fill asks for rows
' ordered by SortOrder. The constructors only pass their arguments through to the base class.
#If TARGET_DB = "SQL_SERVER" Then
Imports System.Data.SqlClient
#End If

Imports CALNENIX.API.Base.Validation
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace WebInfo
    <Serializable()> _
    Public Class WebMembershipRenewalOrderDetailViewList
        Inherits API.Generated.WebInfo.WebMembershipRenewalOrderDetailViewList

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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

        ''' <summary>
        ''' Fills the list sorted by SortOrder, ascending.
        ''' </summary>
        Public Overrides Sub Fill()
            ' Just so, when injected dynamic joins the order is right:
            Me.Sort("SortOrder", System.ComponentModel.ListSortDirection.Ascending)
            ' Sort is called before MyBase.Fill, so the ordering is already set when the base load
            ' runs. This override does no reordering after the base fill returns.
            MyBase.Fill()
        End Sub
    End Class
End Namespace

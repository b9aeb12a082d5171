#If TARGET_DB = "SQL_SERVER" Then
Imports System.Data.SqlClient
#End If
Imports System.Text

Imports CALNENIX.API.Base.Validation
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace WebInfo

    ''' <summary>
    ''' List of segment-control view rows, restricted to the user's organization and unit plus rows
    ''' owned by '[ALL]'.
    ''' </summary>
    <Serializable()> _
    Public Class WebCustomerSegmentControlViewList
        Inherits API.Generated.WebInfo.WebCustomerSegmentControlViewList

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
        ''' Override this to retrieve the WebCustomerSegmentControlView view
        ''' </summary>
        ''' <param name="SearchObj">SearchObject for this view</param>
        ''' Interface Section:Public
        ''' <remarks></remarks>
        Public Overrides Sub Fill(ByVal SearchObj As Core.SearchObject)
            ' Includes its own quotes because it is appended straight into the IN list beside the
            ' quoted context value.
            Const ALLOwner As String = "'[ALL]'"

            Dim SearchItem As ISearchProperty
            ' The current CALNENIX app is not supposed to return a list of Segments owned by
            '  other organizations other than the user ones
            Dim wsbFilter As New StringBuilder

            ' Builds, for example, " org_id in ( 'X','[ALL]' )  and org_unit_id in ( 'Y','[ALL]' )
            ' ". Rows owned by the current org and unit or by [ALL] match; rows of every other
            ' organization are excluded.
            With wsbFilter
                .Append(" org_id in ( ")
                .Append(QuoteString(Me.BusinessContext.OrgId) & "," & ALLOwner)
                .Append(" ) ")

                .Append(" and org_unit_id in ( ")
                .Append(QuoteString(Me.BusinessContext.OrgUnitId) & "," & ALLOwner)
                .Append(" ) ")
            End With

            ' The ownership filter is added before the caller's search values, so those values can
            ' only narrow it, never widen it.
            Me.Filter.Add(New FilterItem(wsbFilter.ToString))

            With Me
                For Each SearchItem In SearchObj.Parameters
                    ' Select Case True runs only the first case that holds. A parameter is used
                    ' only if it is marked for the query, has a non-empty value and was not
                    ' auto-added.
                    Select Case True
                        Case Not SearchItem.UseInQuery : 'do nothing; skip this item
                        Case (SearchItem.Value = ""), SearchItem.AutoAdded
                            'do nothing
                        Case Else
                            .Filter.Add(SearchItem.PropertyName, SearchItem.Operator, SearchItem.Value)
                    End Select
                Next
            End With

            MyBase.Fill(True)
        End Sub
        'Override Fill subroutine to add custom changes prior to executing the base implementation

    End Class
    ''' <summary>
    ''' Roster counterpart of the segment-control list, with the same ownership filter and the same
    ''' search-parameter handling.
    ''' </summary>
    <Serializable()> _
    Public Class WebCustomerSegmentEmployeeRosterViewList
        Inherits API.Generated.WebInfo.WebCustomerSegmentEmployeeRosterViewList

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
        ''' Override this to retrieve the WebCustomerSegmentEmployeeRosterView view
        ''' </summary>
        ''' <param name="SearchObj">SearchObject for this view</param>
        ''' Interface Section:Public
        ''' <remarks></remarks>
        Public Overrides Sub Fill(ByVal SearchObj As Core.SearchObject)
            ' Includes its own quotes because it is appended straight into the IN list beside the
            ' quoted context value.
            Const ALLOwner As String = "'[ALL]'"

            Dim SearchItem As ISearchProperty
            ' The current CALNENIX app is not supposed to return a list of Segments owned by
            '  other organizations other than the user ones
            Dim wsbFilter As New StringBuilder

            With wsbFilter
                .Append(" org_id in ( ")
                .Append(QuoteString(Me.BusinessContext.OrgId) & "," & ALLOwner)
                .Append(" ) ")

                .Append(" and org_unit_id in ( ")
                .Append(QuoteString(Me.BusinessContext.OrgUnitId) & "," & ALLOwner)
                .Append(" ) ")
            End With

            ' The ownership filter is added before the caller's search values, so those values can
            ' only narrow it, never widen it.
            Me.Filter.Add(New FilterItem(wsbFilter.ToString))

            With Me
                For Each SearchItem In SearchObj.Parameters
                    ' Only parameters marked for the query, with a non-empty value and not
                    ' auto-added, become filter items.
                    Select Case True
                        Case Not SearchItem.UseInQuery : 'do nothing; skip this item
                        Case (SearchItem.Value = ""), SearchItem.AutoAdded
                            'do nothing
                        Case Else
                            .Filter.Add(SearchItem.PropertyName, SearchItem.Operator, SearchItem.Value)
                    End Select
                Next
            End With

            MyBase.Fill(True)
        End Sub
        'Override Fill subroutine to add custom changes prior to executing the base implementation

    End Class
End Namespace

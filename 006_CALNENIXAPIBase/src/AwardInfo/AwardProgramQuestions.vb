' Loads the questions of an award program and orders them. Fill runs the base load and then sorts
' the loaded questions by SortOrder ascending, replacing any earlier sort settings.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.CustomerInfo

Namespace AwardInfo
    ''' <summary>
    ''' A collection of <see cref="AwardProgramQuestions">Award questions</see> objects.
    ''' </summary>
    <Serializable()>
    Public Class AwardProgramQuestions
        Inherits API.Generated.AwardInfo.AwardProgramQuestions

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(Name As String, ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub


        ''' <summary>
        ''' Orders Questions object by SortOrder
        ''' </summary>
        Public Overrides Sub Fill(IgnoreContext As Boolean, ForceFromDatabase As Boolean, Optional Append As Boolean = False)
            ' An upper bound of 0 gives a single slot, so SortOrder is the only sort key.
            Dim oSortPropertyInfoList(0) As ISortPropertyInfo
            ' Ascending order puts a question with SortOrder 1 before one with SortOrder 2.
            oSortPropertyInfoList(0) = New SortPropertyInfo("SortOrder", Enumerations.SortDirection.ASC)

            MyBase.Fill(IgnoreContext, ForceFromDatabase, Append)
            ' Clearing the existing sort properties first means only SortOrder decides the final
            ' order.
            SortProperties.Clear()
            Sort(oSortPropertyInfoList)
        End Sub

    End Class
End Namespace

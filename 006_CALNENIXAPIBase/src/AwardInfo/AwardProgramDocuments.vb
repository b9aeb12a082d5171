' Loads the documents of an award program and then reorders them. Fill calls the base load first
' and then sorts the loaded items by RequiredFlag descending and Description ascending.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Extensions
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.CustomerInfo

Namespace AwardInfo
    ''' <summary>
    ''' A collection of Award Program Documents objects.
    ''' </summary>
    <Serializable()>
    Public Class AwardProgramDocuments
        Inherits API.Generated.AwardInfo.AwardProgramDocuments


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
        ''' Orders AwardProgramDocument object by RequiredFlag
        ''' </summary>
        Public Overrides Sub Fill(IgnoreContext As Boolean, ForceFromDatabase As Boolean, Optional Append As Boolean = False)
            ' An upper bound of 1 gives two slots, one for each sort key.
            Dim oSortPropertyInfoList(1) As ISortPropertyInfo
            ' Descending RequiredFlag puts items with the higher flag value first; items with
            ' equal flags are then ordered by Description from A to Z.
            oSortPropertyInfoList(0) = New SortPropertyInfo("RequiredFlag", Enumerations.SortDirection.DESC)
            oSortPropertyInfoList(1) = New SortPropertyInfo("Description", Enumerations.SortDirection.ASC)

            MyBase.Fill(IgnoreContext, ForceFromDatabase, Append)
            ' Existing sort properties are cleared so that only the two keys built above decide
            ' the order.
            SortProperties.Clear()
            Sort(oSortPropertyInfoList)
        End Sub

    End Class

End Namespace

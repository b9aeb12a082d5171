' Extends the generated web product view list with three filters that pick loaded views by their
' featured and promotional flags. Each filter asks the base class for a new collection of the same
' list type, walks the current list in order and adds the matching view objects to it. The caller
' gets a separate list whose order follows this one. Nothing is reloaded, so this list must
' already hold its rows for any filter to find matches.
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
    Public Class CalmedorWebProductViewList
        Inherits API.Generated.WebInfo.CalmedorWebProductViewList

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
        ''' Each of these methods filters only the rows already loaded and returns a new list from
        ''' GetCollection, empty when nothing matches.
        ''' </summary>
        Public Overrides Function GetPromotionalProducts() As API.WebInfo.ICalmedorWebProductViewList
            ' The result list comes from GetCollection, keyed by the WebInfo namespace and the
            ' literal type name, and is then cast to the interface. The same call appears in all
            ' three filters, so changing that name string means changing it in each of them.
            Dim thisList As [ICalmedorWebProductViewList] = _
                DirectCast(MyBase.GetCollection(NamespaceEnum.WebInfo, "CalmedorWebProductViewList"), [ICalmedorWebProductViewList])

            For Each thisview As [ICalmedorWebProductView] In Me
                If thisview.IsPromotional Then
                    thisList.Add(thisview)
                End If
            Next

            Return thisList
        End Function

        Public Overrides Function GetFeaturedProducts() As API.WebInfo.ICalmedorWebProductViewList
            Dim thisList As [ICalmedorWebProductViewList] = _
                DirectCast(MyBase.GetCollection(NamespaceEnum.WebInfo, "CalmedorWebProductViewList"), [ICalmedorWebProductViewList])

            For Each thisview As [ICalmedorWebProductView] In Me
                ' Works like the promotional filter but tests IsFeatured, so a view that is both
                ' featured and promotional appears in the results of both filters.
                If thisview.IsFeatured Then
                    thisList.Add(thisview)
                End If
            Next

            Return thisList
        End Function

        Public Overrides Function GetFeaturedAndPromotionalProducts() As API.WebInfo.ICalmedorWebProductViewList
            Dim thisList As [ICalmedorWebProductViewList] = _
                DirectCast(MyBase.GetCollection(NamespaceEnum.WebInfo, "CalmedorWebProductViewList"), [ICalmedorWebProductViewList])

            For Each thisview As [ICalmedorWebProductView] In Me
                ' A product that is both featured and promotional is added once, not twice.
                If thisview.IsFeatured Or thisview.IsPromotional Then
                    thisList.Add(thisview)
                End If
            Next

            Return thisList
        End Function

    End Class

End Namespace

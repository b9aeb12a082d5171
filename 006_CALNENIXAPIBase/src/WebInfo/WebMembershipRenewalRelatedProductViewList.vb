' Extends the generated renewal related-product view list so that each fill is narrowed two ways:
' by the list's name and by the best rate structure of its parent alternative view. It also turns
' the rows the user selected into order product entries. Fill applies the filters first and then
' delegates to the base fill.
#If TARGET_DB = "SQL_SERVER" Then
Imports System.Data.SqlClient
#End If
Imports System.Text

Imports CALNENIX.API.Base.Validation
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace WebInfo

    <Serializable()> _
    Public Class WebMembershipRenewalRelatedProductViewList
        Inherits API.Generated.WebInfo.WebMembershipRenewalRelatedProductViewList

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
        Public Overrides Sub Fill(IgnoreContext As Boolean, ForceFromDatabase As Boolean, Optional Append As Boolean = False)
            AddAdditionalFilter()
            MyBase.Fill(IgnoreContext, ForceFromDatabase, Append)
        End Sub

        Private Sub AddAdditionalFilter()
            Dim sb As New System.Text.StringBuilder
            Dim parentView As IWebMembershipRenewalProdAltView
            Dim proudctName As String

            proudctName = Me.Name.ToUpper

            ' The list's name is upper-cased, so the match ignores case. RelatedSubscriptions
            ' keeps only rows whose subsystem is SUB, RelatedMiscProducts keeps every row whose
            ' subsystem is not SUB, and any other name adds no subsystem filter.
            Select Case proudctName
                Case "RELATEDSUBSCRIPTIONS"
                    Me.Filter.Add(NameOf(IWebMembershipRenewalRelatedProductView.Subsystem), "SUB")
                Case "RELATEDMISCPRODUCTS"
                    Me.Filter.Add(NameOf(IWebMembershipRenewalRelatedProductView.Subsystem), QueryOperatorEnum.NotEquals, "SUB")
                Case Else
            End Select

            ' When the parent is not a renewal alternative view, no rate-structure filter is
            ' added.
            If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IWebMembershipRenewalProdAltView Then
                parentView = DirectCast(Me.ParentObject, IWebMembershipRenewalProdAltView)
                Me.Filter.Add(NameOf(IWebMembershipRenewalRelatedProductView.RateStructure), parentView.BestRateStructure)
            End If
        End Sub

        Public Function GetSelectedRelatedProducts(OrderNo As String) As List(Of SelectedProduct)
            Dim sp As SelectedProduct
            Dim selectedList As New List(Of SelectedProduct)
            ' Each selected row becomes a SelectedProduct whose main product carries the row's
            ' product id, rate structure, rate code, order line number, short name and formatted
            ' default price, stamped with the caller's order number. Unselected rows are skipped,
            ' so the result is empty when nothing is selected.
            For i As Integer = 0 To Me.Count - 1
                If Me(i).IsSelected Then
                    sp = New SelectedProduct
                    sp.MainProduct = New ProductDetails(Me(i).ProductId, Me(i).RateStructureString, Me(i).RateCodeLookup.Code,
                                                        OrderNo, Me(i).OrderLineNo, Me(i).ShortName, Me(i).DefaultPriceFormatted)
                    selectedList.Add(sp)
                End If
            Next
            Return selectedList
        End Function

    End Class

End Namespace

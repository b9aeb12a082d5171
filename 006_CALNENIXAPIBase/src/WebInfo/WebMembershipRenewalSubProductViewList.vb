' Extends the generated renewal subproduct view list so that each fill is narrowed by a record
' type chosen from the list's name. It is also narrowed by the rate structures qualified on the
' alternative view two levels up. Selected rows are converted into product details for an order.
' Fill applies these filters before delegating to the base fill.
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
    Public Class WebMembershipRenewalSubProductViewList
        Inherits API.Generated.WebInfo.WebMembershipRenewalSubProductViewList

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
            ' product name is a qualifier to what type of subproducts it should gather
            Dim sb As New System.Text.StringBuilder
            Dim parentView As IWebMembershipRenewalProdAltView
            Dim proudctName As String
            Dim parentList As ArrayList
            Dim rateStructureString As String

            proudctName = Me.Name.ToUpper

            ' The upper-cased name maps Chapters to record type CHAPTER, Sigs to SIG and Donations
            ' to DONATION. Any other name adds no record-type filter.
            Select Case proudctName
                Case "CHAPTERS"
                    Me.Filter.Add(NameOf(IWebMembershipRenewalSubProductView.RecordTypeCode), "CHAPTER")
                Case "SIGS"
                    Me.Filter.Add(NameOf(IWebMembershipRenewalSubProductView.RecordTypeCode), "SIG")
                Case "DONATIONS"
                    Me.Filter.Add(NameOf(IWebMembershipRenewalSubProductView.RecordTypeCode), "DONATION")
                Case Else
            End Select

            ' Rate structures are read from the grandparent only when the parent is a price view
            ' and that price view's own parent is an alternative view. Otherwise the builder stays
            ' empty.
            If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IWebMembershipRenewalProdPriceView AndAlso Me.ParentObject.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject.ParentObject Is IWebMembershipRenewalProdAltView Then
                parentView = DirectCast(Me.ParentObject.ParentObject, IWebMembershipRenewalProdAltView)
                parentList = parentView.QualifiedRateStructures

                ' This blocks avoids list being prosessed with nothing provided
                For Each rateStructureString In parentList
                    If sb.Length > 0 Then sb.Append(",")
                    sb.Append(Replace(rateStructureString, "'", "''"))
                Next
            End If
            ' Unlike the price list, this list always adds the rate-structure filter, even when
            ' the parent chain does not match. An empty result falls back to LIST so the function
            ' never receives an empty literal. For example, entries X and Y give the argument
            ' 'X,Y'.
            If sb.Length = 0 Then sb.Append("LIST")
            ' this filter is also applied but handles when no data provided

            Me.Filter.Add(New FilterItem("RATE_STRUCTURE = dbo.udf_GetAvailableRateStructureForProduct(PRODUCT_ID,RATE_CODE,CURRENCY_CODE," & "'" & sb.ToString & "'" & ")"))
        End Sub

        Public Function GetSelectedProducts(OrderNo As String) As List(Of ProductDetails)
            Dim pd As ProductDetails
            Dim selectedList As New List(Of ProductDetails)
            ' Only rows flagged as selected are converted. They use the rate code string and the
            ' formatted "your price" rather than the default price, and carry the order number
            ' supplied by the caller.
            For i As Integer = 0 To Me.Count - 1
                If Me(i).IsSelected Then
                    pd = New ProductDetails(Me(i).ProductId, Me(i).RateStructureString, Me(i).RateCodeString,
                                            OrderNo, Me(i).OrderLineNo, Me(i).ShortName, Me(i).YourPriceFormatted)
                    selectedList.Add(pd)
                End If
            Next
            Return selectedList
        End Function
    End Class

End Namespace

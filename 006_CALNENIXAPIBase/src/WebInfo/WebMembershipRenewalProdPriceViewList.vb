' Extends the generated membership-renewal price view list in two ways. Each fill is narrowed to
' the rate structures that the parent alternative view qualifies, and the list reports which
' loaded price the user has selected. Fill adds the extra filter before delegating to the base
' fill, so the filter is in place when the base runs. SelectedPrice only scans items already in
' the list.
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
    Public Class WebMembershipRenewalProdPriceViewList
        Inherits API.Generated.WebInfo.WebMembershipRenewalProdPriceViewList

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
            Dim parentList As ArrayList
            Dim rateStructureString As String

            ' The rate-structure filter is added only when this list sits under a renewal
            ' alternative view. Otherwise the base fill runs with whatever filters it already has.
            If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IWebMembershipRenewalProdAltView Then
                parentView = DirectCast(Me.ParentObject, IWebMembershipRenewalProdAltView)
                parentList = parentView.QualifiedRateStructures

                ' This blocks avoids list being prosessed with nothing provided
                For Each rateStructureString In parentList
                    If sb.Length > 0 Then sb.Append(",")
                    ' Each entry has its single quotes doubled and is joined to the others with
                    ' commas. For example, entries A and O'B give A,O''B, which is then wrapped as
                    ' one SQL string literal passed to the database function.
                    sb.Append(Replace(rateStructureString, "'", "''"))
                Next
                ' When the parent supplies no entries, the placeholder LIST is passed so the
                ' function argument is never an empty literal.
                If sb.Length = 0 Then sb.Append("LIST")

                Me.Filter.Add(New FilterItem("RATE_STRUCTURE = dbo.udf_GetAvailableRateStructureForProduct(PRODUCT_ID,RATE_CODE,CURRENCY_CODE," & "'" & sb.ToString & "'" & ")"))
            End If
        End Sub

        Public Overrides ReadOnly Property SelectedPrice As String
            Get
                ' Out of all available prices return only selected
                Return GetSelectedPrice()
            End Get
        End Property

        Private Function GetSelectedPrice() As String
            Dim selectedPriceString As String = String.Empty
            ' Returns the UniqueKey of the first item flagged as selected, or an empty string when
            ' no item is selected.
            For Each thisView As IWebMembershipRenewalProdPriceView In Me.Items
                If thisView.IsSelected Then
                    selectedPriceString = DirectCast(thisView, IBusinessObject).UniqueKey
                    Exit For
                End If
            Next
            Return selectedPriceString
        End Function
    End Class

End Namespace

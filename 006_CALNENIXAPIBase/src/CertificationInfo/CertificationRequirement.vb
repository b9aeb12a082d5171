' Manages one requirement of a certification: numbering new requirements, keeping its validity
' window ordered, and moving it up or down among requirements that share its certification code in
' the container. SetDefaults takes the next RequirementId and SortOrder from GetNextID and the
' validity dates from the parent certification. The validity setters assert InvalidDateIssue when
' the end date falls before the start date. The move methods swap SortOrder with the item holding
' the adjacent number rather than renumbering the whole list.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CertificationInfo


Namespace CertificationInfo
    <Serializable()>
    Public Class CertificationRequirement
        Inherits Generated.CertificationInfo.CertificationRequirement

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()

        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)

        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)

        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)

        End Sub

        Public Overrides Sub Validate()
            ' The cached RequirementId code entries are dropped before base validation runs, so
            ' later lookups of that code list are rebuilt rather than served from the cache.
            [Global].App.CodeCache.Clear("RequirementId")
            MyBase.Validate()
        End Sub

        Public Overrides Property ValidFromDate As Date
            Get
                Return MyBase.ValidFromDate
            End Get
            Set(ByVal Value As Date)
                MyBase.ValidFromDate = Value
                ' The start date is flagged only when both dates are set (New Date() means unset)
                ' and the end date comes before the start, for example from the 10th to the 5th.
                ' Otherwise the issue is asserted False.
                If MyBase.ValidFromDate <> New Date() AndAlso MyBase.ValidToDate <> New Date() AndAlso MyBase.ValidToDate < MyBase.ValidFromDate Then
                    InvalidDateIssue.Assert(True, Me, "ValidFromDate")
                Else
                    InvalidDateIssue.Assert(False, Me, "ValidFromDate")
                End If
            End Set
        End Property

        Public Overrides Property ValidToDate As Date
            Get
                Return MyBase.ValidToDate
            End Get
            Set(ByVal Value As Date)
                MyBase.ValidToDate = Value
                ' An unset start date is the minimum date, so any end date that is set passes.
                If MyBase.ValidToDate <> New Date() AndAlso MyBase.ValidToDate < MyBase.ValidFromDate Then
                    InvalidDateIssue.Assert(True, Me, "ValidToDate")
                Else
                    InvalidDateIssue.Assert(False, Me, "ValidToDate")
                End If
            End Set
        End Property


        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            ' The requirement id is a numeric string one above the highest numeric id among the
            ' siblings that share this certification code.
            MyBase.RequirementId = (GetNextID("RequirementId")).ToString
            MyBase.SortOrder = GetNextID("SortOrder")
            ' The parent must be the certification. Its enrollment expiration becomes the end date
            ' only when it is set; otherwise the base default stays.
            MyBase.ValidFromDate = DirectCast(ParentObject, ICertification).EffectiveDate
            If DirectCast(ParentObject, ICertification).EnrollmentExpirationDate <> New Date() Then
                MyBase.ValidToDate = DirectCast(ParentObject, ICertification).EnrollmentExpirationDate
            End If
        End Sub
        Public Overrides Sub MoveSortOrderUp(Optional ByVal ChangeSortNumber As Integer = -1)
            Dim nItemSortNumber As Integer = 0
            Dim nSourceSortNumber As Integer = SortOrder
            Dim strCertificationCode As String = CertificationCodeString
            ' The ChangeSortNumber argument is always replaced by the position just above.
            ' Example: an item at 3 moves to 2, and the item at 2 moves to 3. Both numbers are
            ' captured before the loop because this item's own SortOrder changes while the loop
            ' runs.
            ChangeSortNumber = SortOrder - 1
            Dim i As Integer
            Dim oCollection As ICertificationRequirements = Me.Container
            ' Position 1 is already first, so there is nothing to swap.
            If SortOrder = 1 Then
                Exit Sub
            End If
            For i = 0 To oCollection.Count - 1
                Dim oItem As ICertificationRequirement = oCollection(i)
                If strCertificationCode = oItem.CertificationCodeString Then
                    ' Each item's number is read before either change is made, so an item moved by
                    ' the first test cannot also match the second.
                    nItemSortNumber = oItem.SortOrder
                    If nItemSortNumber = ChangeSortNumber Then
                        oItem.SortOrder = oItem.SortOrder + 1
                    End If
                    If nItemSortNumber = nSourceSortNumber Then
                        oItem.SortOrder = oItem.SortOrder - 1
                    End If
                End If
                oItem = Nothing
            Next
        End Sub

        Public Overrides Sub MoveSortOrderDown(Optional ByVal ChangeSortNumber As Integer = -1)
            Dim nItemSortNumber As Integer = 0
            Dim nSourceSortNumber As Integer = SortOrder
            Dim strCertificationCode As String = CertificationCodeString
            ' This mirrors MoveSortOrderUp: an item at 2 moves to 3, and the item at 3 moves to 2.
            ChangeSortNumber = SortOrder + 1
            Dim i As Integer
            Dim oCollection As ICertificationRequirements = Me.Container
            ' The last position is taken to be the container's Count, which includes requirements
            ' of every certification code held in the container.
            If oCollection.Count = SortOrder Then
                Exit Sub
            End If
            For i = 0 To oCollection.Count - 1
                Dim oItem As ICertificationRequirement = oCollection(i)
                If strCertificationCode = oItem.CertificationCodeString Then
                    nItemSortNumber = oItem.SortOrder
                    If nItemSortNumber = ChangeSortNumber Then
                        oItem.SortOrder = oItem.SortOrder - 1
                    End If
                    If nItemSortNumber = nSourceSortNumber Then
                        oItem.SortOrder = oItem.SortOrder + 1
                    End If
                End If
                oItem = Nothing
            Next
        End Sub

        ''' <summary>
        ''' Returns one above the highest value among the other items with the same certification
        ''' code, skipping this item by its UniqueKey. An empty container gives 1, and so does a
        ''' container holding only this item.
        ''' </summary>
        Private Function GetNextID(ByVal field As String) As Integer
            Dim nHighest As Integer = 0
            Dim i As Integer

            Dim strCertificationCode As String = CertificationCodeString


            Dim oCollection As ICertificationRequirements = Me.Container
            If oCollection.Count > 0 Then
                For i = 0 To oCollection.Count - 1
                    Dim oItem As ICertificationRequirement = oCollection(i)

                    If ((strCertificationCode = oItem.CertificationCodeString) AndAlso _
                        (Me.UniqueKey <> oItem.UniqueKey)) Then
                        Select Case field
                            Case "RequirementId"
                                ' Non-numeric requirement ids are ignored, so ids 1, 2 and A7 give
                                ' a next id of 3.
                                If (IsNumeric(oItem.RequirementId) AndAlso (CDbl(oItem.RequirementId) > nHighest)) Then
                                    nHighest = CInt(oItem.RequirementId)
                                End If

                            Case "SortOrder"
                                If (oItem.SortOrder > nHighest) Then
                                    nHighest = CInt(oItem.SortOrder)
                                End If

                        End Select
                    End If

                    oItem = Nothing
                Next
                Return (nHighest + 1)
            Else
                Return 1
            End If
        End Function
    End Class
End Namespace

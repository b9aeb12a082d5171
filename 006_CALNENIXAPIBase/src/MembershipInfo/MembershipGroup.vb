' Extends the generated membership business objects with validation rules and creation helpers.
' Both group collections keep one primary group. A lone entry is made primary on its own, a
' missing primary raises an issue, and an Existing primary flagged alongside a newly added one
' raises a warning; once that warning is answered, the next validation applies the chosen primary.
' The postal-link and rate-subscription collections create rows with AddNew and turn plain code
' strings into code objects through each property's List lookup. Rate subscriptions are validated
' as a whole: issues are cleared, rows are sorted by begin date, and rows that share rate code,
' rate structure and sub-product must have ordered, non-overlapping date ranges. The count object
' derives its total from its active and pro forma counts.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace MembershipInfo
#Region " Business Object "


    ''' <summary>
    ''' Group details collection that enforces the one-primary rule at validation time. Each
    ''' constructor only forwards to the matching base constructor, and the serialization
    ''' constructor lets the base restore state on deserialization.
    ''' </summary>
    <Serializable()> _
    Public Class MembershipGroupDetails
        Inherits CALNENIX.API.Generated.MembershipInfo.MembershipGroupDetails

#Region " Constructors "
        Private _ExistingGroupDetailsFetched As Boolean
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
#End Region

#Region "Methods"
        'Start PBS-14319
        'Added logic to evaluate Primary flag for this object
        Protected Overrides Function Validate() As Boolean

            ' Base checks run first, then the primary-flag rule. The result is False whatever was
            ' found, so the outcome is carried by ValidationIssues, not by the return value.
            MyBase.Validate()
            ValidatePrimaryFlag()
            Return False

        End Function
        ''' <summary>
        ''' An outstanding multiple-primary issue takes precedence: while it exists, neither the
        ''' missing-primary check nor the conflict check runs. Without it, a missing primary adds
        ''' PrimaryGroupNotDefinedIssue, while a defined primary clears that issue and then looks
        ''' for a conflicting pair.
        ''' </summary>
        Private Sub ValidatePrimaryFlag()

            Dim key As String

            ' The key suffix "Details" keeps this collection's multiple-primary issue apart from
            ' the one MembershipGroups registers under "MemberGroup".
            key = MultiplePrimaryMemberGroupIssue.GetKey("Details")

            If Me.ValidationIssues.Contains(key) Then

                Dim issue As MultiplePrimaryMemberGroupIssue
                issue = DirectCast(ValidationIssues(key), MultiplePrimaryMemberGroupIssue)
                ' Once answered, the detail named by the response is set primary (its PrimaryFlag
                ' setter clears every other detail) and the issue is dropped. Until answered, the
                ' issue stays and no other check runs.
                If issue.Severity = IssueSeverityEnum.Warning AndAlso issue.Responded Then
                    ' The response reference is compared with each detail's MemberGroupString. A
                    ' reference that matches no detail still lets the issue be removed, with no
                    ' flag changed.
                    Dim strKey As String = CStr(issue.Response.Reference)
                    For Each groupDetail As IMembershipGroupDetail In Me
                        If Utilities.StringsEqual(groupDetail.MemberGroupString, strKey) Then
                            groupDetail.PrimaryFlag = True
                            Exit For
                        End If
                    Next
                    ' After the issue is removed, the missing-primary and conflict checks run only
                    ' on the next Validate call, not in this one.
                    ValidationIssues.Remove(key)
                    Exit Sub
                End If

            Else

                ' The key is fetched here only so a stale missing-primary issue can be removed
                ' once a primary exists.
                key = PrimaryGroupNotDefinedIssue.GetKey()

                ' this is required to evaluate the first Group
                If Not IsPrimaryGroupDefined() Then
                    ValidationIssues.add(New PrimaryGroupNotDefinedIssue())
                Else
                    If Me.ValidationIssues.Contains(key) Then
                        ValidationIssues.Remove(key)
                    End If
                    ValidateForMultiplePrimaryGroup()
                End If
            End If

        End Sub
        ''' <summary>
        ''' Returns True at the first flagged entry. With no flagged entry and exactly one entry,
        ''' the loop variable still holds that entry after the loop, so it is made primary as a side
        ''' effect and True is returned. An empty collection, or several unflagged entries, falls
        ''' through to the Boolean default False.
        ''' </summary>
        Private Function IsPrimaryGroupDefined() As Boolean

            Dim groupDetail As IMembershipGroupDetail = Nothing

            For Each groupDetail In Me
                If groupDetail.PrimaryFlag Then
                    Return True
                End If
            Next

            If Count = 1 Then
                groupDetail.PrimaryFlag = True
                Return True
            End If

        End Function
        ''' <summary>
        ''' Reports a conflict only when the flagged entries include at least one in Existing state
        ''' and at least one in any other state. For example, A Existing and flagged plus B newly
        ''' added and flagged yields an issue naming A and B. If both flagged entries are new, no
        ''' issue is raised. With three or more flagged, each variable keeps the last matching entry
        ''' in collection order.
        ''' </summary>
        Private Sub ValidateForMultiplePrimaryGroup()
            Dim intCount As Integer
            Dim groupDetail As IMembershipGroupDetail
            Dim existingPrimary As String = Nothing
            Dim newPrimary As String = Nothing
            For Each groupDetail In Me
                If groupDetail.PrimaryFlag Then
                    intCount += 1
                End If
            Next
            If intCount > 1 Then
                For Each groupDetail In Me
                    If groupDetail.PrimaryFlag Then
                        If (groupDetail.ObjectState = BusinessObjectState.Existing) Then
                            existingPrimary = groupDetail.MemberGroupString
                        Else
                            newPrimary = groupDetail.MemberGroupString
                        End If
                    End If
                Next
            End If
            If existingPrimary IsNot Nothing AndAlso newPrimary IsNot Nothing Then
                ValidationIssues.Add(New MultiplePrimaryMemberGroupIssue(existingPrimary, newPrimary, "Details"))
            End If
        End Sub

#End Region
    End Class

#End Region

#Region " Business Object Collection "

    ''' <summary>
    ''' Member group collection with the same one-primary rule as the details collection, plus a
    ''' guard on removal.
    ''' </summary>
    <Serializable()> _
    Public Class MembershipGroups
        Inherits CALNENIX.API.Generated.MembershipInfo.MembershipGroups

#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Only this constructor loads data while the object is being built; the other constructors
        ''' leave the collection unfilled.
        ''' </summary>
        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
            FillMemberGroupsForOrganization()

        End Sub
        Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

#Region " Methods "
        ''' <summary>
        ''' Filter values come from BusinessContext, not from the OrgId and OrgUnitId given to the
        ''' constructor. The fill mode requests every member group of the organization.
        ''' </summary>
        Private Sub FillMemberGroupsForOrganization()
            Filter.Add("OrganizationId", BusinessContext.OrgId)
            Filter.Add("OrganizationUnitId", BusinessContext.OrgUnitId)
            FillMode = CollectionFillModeEnum.AllOrganizationMemberGroups
            Fill()
        End Sub
        'Added logic to evaluate Primary flag for this object
        Protected Overrides Function Validate() As Boolean
            ' Same order and always-False result as the details collection.
            MyBase.Validate()
            ValidatePrimaryFlag()
            Return False

        End Function

#Region " Enforce One Primary "

        ''' <summary>
        ''' Same flow as the details version, but an answered response sets every group's flag
        ''' explicitly: True for the group whose MemberGroup matches the reference and False for all
        ''' others. If the reference matches nothing, no group is left primary.
        ''' </summary>
        Private Sub ValidatePrimaryFlag()

            Dim key As String

            key = MultiplePrimaryMemberGroupIssue.GetKey("MemberGroup")

            If Me.ValidationIssues.Contains(key) Then

                Dim issue As MultiplePrimaryMemberGroupIssue
                issue = DirectCast(ValidationIssues(key), MultiplePrimaryMemberGroupIssue)
                If issue.Severity = IssueSeverityEnum.Warning AndAlso issue.Responded Then
                    Dim strKey As String = CStr(issue.Response.Reference)
                    For Each MemberGroup As IMembershipGroup In Me
                        If Utilities.StringsEqual(MemberGroup.MemberGroup, strKey) Then
                            MemberGroup.PrimaryFlag = True
                        Else
                            MemberGroup.PrimaryFlag = False
                        End If
                    Next
                    ValidationIssues.Remove(key)
                    Exit Sub
                End If

            Else

                ' this is required to evaluate the first Group.
                Dim isPrimaryGroupSelected As Boolean = IsPrimaryGroupDefined()
                ' Unlike the details version, this code does not add or remove the missing-primary
                ' issue itself. It passes the condition (True when no primary exists) and the
                ' collection to Assert on every pass.
                PrimaryGroupNotDefinedIssue.Assert(Not isPrimaryGroupSelected, Me)

                If isPrimaryGroupSelected Then
                    ValidateForMultiplePrimaryGroup()
                End If
            End If

        End Sub

        ''' <summary>
        ''' Same rule as the details version: a single unflagged entry, still held by the loop
        ''' variable after the loop, becomes primary. An empty or multi-entry collection with no
        ''' flag returns False.
        ''' </summary>
        Private Function IsPrimaryGroupDefined() As Boolean

            Dim MemberGroup As IMembershipGroup = Nothing

            For Each MemberGroup In Me
                If MemberGroup.PrimaryFlag Then
                    Return True
                End If
            Next

            If Count = 1 Then
                MemberGroup.PrimaryFlag = True
                Return True
            End If

        End Function

        ''' <summary>
        ''' Mirrors the details conflict check, using the MemberGroup string as the identity given
        ''' to the issue.
        ''' </summary>
        Private Sub ValidateForMultiplePrimaryGroup()
            Dim intCount As Integer
            Dim MemberGroup As IMembershipGroup
            Dim existingPrimary As String = Nothing
            Dim newPrimary As String = Nothing
            For Each MemberGroup In Me
                If MemberGroup.PrimaryFlag Then
                    intCount = intCount + 1
                End If
            Next

            If intCount > 1 Then
                For Each MemberGroup In Me
                    If MemberGroup.PrimaryFlag Then
                        If (MemberGroup.ObjectState = BusinessObjectState.Existing) Then
                            existingPrimary = MemberGroup.MemberGroup
                        Else
                            newPrimary = MemberGroup.MemberGroup
                        End If
                    End If
                Next
            End If
            If existingPrimary IsNot Nothing AndAlso newPrimary IsNot Nothing Then
                ValidationIssues.Add(New MultiplePrimaryMemberGroupIssue(existingPrimary, newPrimary, "MemberGroup"))
            End If
        End Sub

#End Region

        ''' <summary>
        ''' When the group still has products, the removal is ignored: the item stays in the
        ''' collection and no error is raised.
        ''' </summary>
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            If Not Me(index).IsProductsExistsForMemberGroup Then
                MyBase.RemoveItem(index)
            End If
        End Sub
#End Region



    End Class

#End Region

#Region " Business Object "

    ''' <summary>
    ''' Postal link collection that adds a helper for creating links keyed by country plus either a
    ''' state or a postal range.
    ''' </summary>
    <Serializable()>
    Public Class MembershipProductPostalLinks
        Inherits CALNENIX.API.Generated.MembershipInfo.MembershipProductPostalLinks


#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
#End Region

#Region "Create"

        ''' <summary>
        ''' Create a new postal link record
        ''' </summary>
        ''' <param name="ProductId">Membership product id</param>
        ''' <param name="CountryCode">Country code or string representation</param>
        ''' <param name="StateCode">State code or string representation</param>
        ''' <param name="PostalCodeFrom">Postal code range start value</param>
        ''' <param name="PostalCodeTo">Postal code range end value</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function CreatePostalLink(ByVal ProductId As Long,
                                                   ByVal CountryCode As String,
                                                   Optional ByVal StateCode As String = Nothing,
                                                   Optional ByVal PostalCodeFrom As String = Nothing,
                                                   Optional ByVal PostalCodeTo As String = Nothing) _
                                                   As IMembershipProductPostalLink
            ' A link needs either a state or both ends of a postal range; otherwise Nothing is
            ' returned and no row is added. For example, a country code alone returns Nothing,
            ' while a country code with both PostalCodeFrom and PostalCodeTo adds a row even
            ' without a state.
            If StateCode Is Nothing AndAlso
                         (PostalCodeFrom Is Nothing OrElse PostalCodeTo Is Nothing) Then
                Return Nothing
            End If
            Dim postalLink As IMembershipProductPostalLink

            ' AddNew appends the row before any field is set, so an exception inside the With
            ' block leaves a partly filled row in the collection.
            postalLink = AddNew()

            With postalLink
                .ProductId = ProductId
                ' Each code property turns the given string into its code object through that
                ' property's own List, so the result depends on what that list holds.
                .CountryCode = .CountryCode.List(CountryCode).ToCodeObject
                .State = .State.List(StateCode).ToCodeObject
                .PostalCodeFrom = PostalCodeFrom
                .PostalCodeTo = PostalCodeTo
            End With

            Return postalLink


        End Function
#End Region
    End Class

#End Region

#Region " Business Object Collection "

    ''' <summary>
    ''' Product collection that only forwards its constructors to the generated base.
    ''' </summary>
    <Serializable()>
    Public Class MembershipProducts
        Inherits CALNENIX.API.Generated.MembershipInfo.MembershipProducts

#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

    End Class

#End Region

#Region " Business Object "

    ''' <summary>
    ''' Rate subscription collection whose validation treats rows as date-ranged history grouped by
    ''' rate code, rate structure and sub-product.
    ''' </summary>
    <Serializable()>
    Public Class MembershipRateSubscriptions
        Inherits CALNENIX.API.Generated.MembershipInfo.MembershipRateSubscriptions

#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

#Region "Methods"
        ''' <summary>
        ''' Builds a separate collection obtained from GetCollection and adds each row whose
        ''' ActiveFlag is set. The result is empty when no row is active, and this collection is
        ''' left unchanged.
        ''' </summary>
        Public Overrides Function GetCurrentMembershipRateSubscriptions() As IMembershipRateSubscriptions
            Dim CurrentMembershipRateSubscriptions As IMembershipRateSubscriptions =
                DirectCast(GetCollection(NamespaceEnum.MembershipInfo, "MembershipRateSubscriptions"), _
                                   IMembershipRateSubscriptions)
            For i As Integer = 0 To Count - 1
                If Item(i).ActiveFlag Then
                    CurrentMembershipRateSubscriptions.Add(Item(i))
                End If
            Next

            Return CurrentMembershipRateSubscriptions


        End Function

        Public Overrides Function CreateMembershipSubscription(ByVal MemberProductID As Long, ByVal MemberRateStructure As String, ByVal MemberRateCode As String, ByVal SubscriptionParentProduct As String, ByVal SubscriptionProductCode As String, ByVal SubscriptionRateStructure As String, ByVal SubscriptionRateCode As String, Optional ByVal IncludeAssociates As Boolean = False) As IMembershipRateSubscription

            ' The sub-product is looked up in a read-only Products collection, filtered by parent
            ' product and product code, using the all-products fill mode.
            Dim SubscriptionProducts As CALNENIX.API.ProductInfo.IProducts = DirectCast(GetCollectionReadOnly(NamespaceEnum.ProductInfo, "Products"), CALNENIX.API.ProductInfo.IProducts)
            SubscriptionProducts.FillMode = CollectionFillModeEnum.AllProducts
            SubscriptionProducts.Filter.Add("ParentProduct", SubscriptionParentProduct)
            SubscriptionProducts.Filter.Add("ProductCode", SubscriptionProductCode)
            SubscriptionProducts.Fill()

            ' With no match, InvalidParameterIssue is recorded and Nothing is returned without
            ' adding a row. A later successful call removes that issue.
            If SubscriptionProducts.Count = 0 Then
                ValidationIssues.Add(New SubscriptionInfo.InvalidParameterIssue("SubscriptionProduct", _
                                                                                                    "CreateMembershipSubscription"))
                Return Nothing
            Else
                Dim key As String = SubscriptionInfo.InvalidParameterIssue.GetKey
                If Me.ValidationIssues.Contains(key) Then
                    ValidationIssues.Remove(key)
                End If
            End If

            Dim MembershipRateSubscription As IMembershipRateSubscription

            MembershipRateSubscription = AddNew()

            With MembershipRateSubscription
                .ProductId = MemberProductID
                .RateStructure = .RateStructure.List(MemberRateStructure).ToCodeObject
                .RateCode = .RateCode.List(MemberRateCode).ToCodeObject
                ' When several products match, the first filled row supplies SubProductId.
                .SubProductId = SubscriptionProducts(0).ProductId
                .SubRateStructure = .SubRateStructure.List(SubscriptionRateStructure).
                                                       ToCodeObject
                .SubRateCode = .SubRateCode.List(SubscriptionRateCode).ToCodeObject
                .AssociatesFlag = IncludeAssociates

            End With

            Return MembershipRateSubscription


        End Function

        ''' <summary>
        ''' Two rows match when rate code, rate structure and sub-product id agree, each compared as
        ''' a string. ProductId and the row ID are not part of this key.
        ''' </summary>
        Private Function IsKeyMatch(ByVal MBRRateSubscription As IMembershipRateSubscription, ByVal MBRRateSubscriptionToCompare As IMembershipRateSubscription) As Boolean
            If Not ((Utilities.StringsEqual(MBRRateSubscription.RateCodeString, MBRRateSubscriptionToCompare.RateCodeString)) AndAlso
                       (Utilities.StringsEqual(MBRRateSubscription.RateStructureString, MBRRateSubscriptionToCompare.RateStructureString)) AndAlso
                       (Utilities.StringsEqual(CStr(MBRRateSubscription.SubProductId), CStr(MBRRateSubscriptionToCompare.SubProductId)))) Then
                Return False
            End If
            Return True

        End Function

        ''' <summary>
        ''' Builds one comma-joined string per distinct combination of ID, rate code, rate structure
        ''' and sub-product, for example "12,R1,S1,500". Because the ID leads the string, two rows
        ''' collapse into one entry only when all four parts are equal. ValidateDates later ignores
        ''' the first part.
        ''' </summary>
        Private Function GetKeyList() As ArrayList

            Dim key As String
            Dim lst As New ArrayList

            For Each mbrRateSubscription As IMembershipRateSubscription In Me


                key = mbrRateSubscription.MembershipRateSubscriptionID & "," &
                      mbrRateSubscription.RateCodeString & "," &
                      mbrRateSubscription.RateStructureString & "," & _
                      mbrRateSubscription.SubProductId

                If lst.Count = 0 OrElse Not lst.
                            Contains(key) Then
                    lst.Add(key)
                End If
            Next

            Return lst


        End Function

        ''' <summary>
        ''' Scans forward only. After sorting, this finds the next row with the same key in
        ''' begin-date order, and -1 means the row is the last of its key.
        ''' </summary>
        Private Function GetNextSubscriptionWithKeyMatch(ByVal index As Integer) As Integer
            For i As Integer = index + 1 To Count - 1
                If IsKeyMatch(Item(index), Item(i)) Then
                    Return i
                End If
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Checks one row against its own end date and against the next row that shares its key.
        ''' Each failing rule asserts its issue on this row and returns False at once, so a row
        ''' reports at most one date issue per call. Otherwise True is returned, because response is
        ''' never changed from False.
        ''' </summary>
        Private Function IsDateValid(ByVal MBRRateSubscription As IMembershipRateSubscription, ByVal CurrentIndex As Integer) As Boolean


            Dim response As Boolean = False

            Dim MBRRateSubscriptionNext As IMembershipRateSubscription = Nothing

            ' An unset end date skips the end-before-begin check and leaves the range open.
            If Not MBRRateSubscription.EffectiveEndDate = Nothing Then

                If (MBRRateSubscription.EffectiveEndDate < MBRRateSubscription.EffectiveBeginDate) Then
                    InvalidEndDateIssue.Assert(True, MBRRateSubscription)
                    Return False
                End If

            End If

            ' Later-row checks run only when a later row shares this row's key, so the last row
            ' for a key is not compared with any following row.
            Dim index As Integer = GetNextSubscriptionWithKeyMatch(CurrentIndex)
            If index > -1 Then

                If (MBRRateSubscription.ObjectState = BusinessObjectState.Deleted) Then
                    '' condition can be true only when object is first marked for delete and then un-deleted.
                    '' Below code makes sure that previous record that was marked 
                    '' modified during delete operation is changed to original state
                    MBRRateSubscription.SetEndDateForPreviousRecord()
                End If

                MBRRateSubscriptionNext = Item(index)
                If (MBRRateSubscriptionNext.ObjectState = BusinessObjectState.Deleted AndAlso GetNextSubscriptionWithKeyMatch(index) = -1) Then
                    ''condition can be true only when object is first marked for delete and then un-deleted. 
                    ''if Other object is the last object that is marked for delete state, then its next record (going from  bottom to up) state is also
                    ''modified during the delete operation. Below code makes sure that previous record that was marked 
                    ''modified during delete operation is changed to original state
                    MBRRateSubscriptionNext.SetEndDateForPreviousRecord()
                End If

                ' Sorting places equal begin dates next to each other, and two rows of one key may
                ' not start on the same date.
                If MBRRateSubscription.EffectiveBeginDate = MBRRateSubscriptionNext.EffectiveBeginDate Then
                    InvalidIdenticalBeginDatesIssue.Assert(True, MBRRateSubscription)
                    Return False
                End If


                ' Only one row of a key may be open-ended. Two consecutive rows with unset end
                ' dates fail here, before the overlap rule is reached.
                If (MBRRateSubscription.EffectiveEndDate = Nothing AndAlso MBRRateSubscriptionNext.EffectiveEndDate = Nothing) Then

                    InvalidNullEndDateIssue.Assert(True, MBRRateSubscription)
                    Return False

                ElseIf MBRRateSubscription.EffectiveEndDate > MBRRateSubscriptionNext.EffectiveBeginDate OrElse _
                    (MBRRateSubscription.EffectiveEndDate = Nothing AndAlso
                    MBRRateSubscription.EffectiveBeginDate < MBRRateSubscriptionNext.EffectiveBeginDate) Then


                    ' Overlap rule: a row must end no later than the next row of its key begins.
                    ' Ending on the exact day the next row begins passes, because the comparison
                    ' is strict. An open-ended row followed by a later-starting row also fails,
                    ' since its open range covers the successor. For example, a row ending ten
                    ' days after its successor begins asserts InvalidBeginDateIssue2.
                    InvalidBeginDateIssue2.Assert(True, MBRRateSubscription)
                    Return False

                End If
            End If
            Return Not response
        End Function

        ''' <summary>
        ''' Keys are collected first. The collection is then sorted by begin date ascending, so the
        ''' forward scan in IsDateValid meets rows of the same key in date order.
        ''' </summary>
        Private Sub ValidateDates()

            Dim i As Integer
            Dim lstStatus As New ArrayList

            lstStatus = GetKeyList()
            ''sort the list
            ''sort it first based on effective begin date 
            Dim strProperty As String = "EffectiveBeginDate"
            ' Sort reorders this collection itself, so item positions change as a side effect of
            ' validation.
            Me.Sort(strProperty, System.ComponentModel.ListSortDirection.Ascending)


            For k As Integer = 0 To lstStatus.Count - 1

                ' arr(1), arr(2) and arr(3) hold the rate code, rate structure and sub-product id;
                ' arr(0), the ID, is not used.
                Dim arr() As String = Split(CStr(lstStatus(k)), ",")
                For j As Integer = 0 To Count - 1
                    Dim mbrRateSubscription As IMembershipRateSubscription = Item(j)
                    If Utilities.StringsEqual(mbrRateSubscription.RateCodeString, arr(1)) AndAlso
                                    Utilities.StringsEqual(mbrRateSubscription.RateStructureString, arr(2)) Then
                        ' Rows with a different sub-product are passed over, and matching rows go
                        ' to IsDateValid. The first False ends the whole pass, so rows and keys
                        ' after it are not checked. Rows sharing one combination are checked again
                        ' for each key-list entry with that combination.
                        If Not Utilities.StringsEqual(mbrRateSubscription.SubProductId.ToString, arr(3)) OrElse
                                    IsDateValid(Item(j), j) Then

                        Else
                            Exit Sub
                        End If
                    End If
                Next
            Next

        End Sub

        ''' <summary>
        ''' Clearing every issue first also discards issues asserted before this call, including any
        ''' unanswered ones. The date pass then runs before the base checks, and the result is False
        ''' whatever was found.
        ''' </summary>
        Protected Overrides Function Validate() As Boolean
            '' needed to do this to call ValidateDates every time because validateDates is a collection level validation so
            '' sometimes when the validation were calls for individual object, the business logic were breaking.
            ValidationIssues.removeAll()
            ValidateDates()
            MyBase.Validate()
            Return False

        End Function
#End Region
    End Class


#End Region

#Region " Business Object "

    ''' <summary>
    ''' Membership count object with a derived total.
    ''' </summary>
    <Serializable()>
    Public Class MembershipCount
        Inherits CALNENIX.API.Generated.MembershipInfo.MembershipCount
#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

#End Region

#Region " Properties "

        Public Overrides ReadOnly Property TotalCount As Integer
            Get
                ' The total is computed on each read, not stored: ActiveCount plus ProformaCount,
                ' so 7 and 3 give 10. A sum outside the Integer range raises an overflow
                ' exception.
                Return CInt(ActiveCount + ProformaCount)
            End Get
        End Property

#End Region
    End Class
#End Region
End Namespace

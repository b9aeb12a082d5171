' Keeps a customer's qualification master records ordered by product and then qualification date,
' newest first, and controls which of them can be edited. Fill sorts the collection and applies
' the read-only rules, Validate sorts before base validation, and a successful save applies the
' rules again. Within each product, only the first record in that order stays editable and the
' rest are locked. A fixed set of identifying fields is locked on every record.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.SubscriptionInfo

Namespace SubscriptionInfo
    <Serializable()> _
    Public Class SubscriptionQualMasters
        Inherits Generated.SubscriptionInfo.SubscriptionQualMasters

#Region "Constructors"
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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
#End Region

#Region "Public Methods"
        Public Overrides Sub Fill()
            MyBase.Fill()
            'Sort the Result set based on Product and Qualification Date.
            SortCollection()
            'Set Qualification Grid Read Only
            SetReadOnlyAll()
        End Sub
#End Region

#Region "Private Methods"
        ''' <summary>
        ''' This Function Validates the Customer Qualification Details list 
        ''' </summary>
        Protected Overrides Function Validate() As Boolean
            'Sort the Result set based on Product and Qualification Date.
            SortCollection()
            Return MyBase.Validate()
        End Function

        ''' <summary>
        ''' Function to Sort the Qualification Master Result set based on Product and Qualification Date.
        ''' </summary>
        Private Sub SortCollection()
            'Sort the Result set based on Qualification Date.
            Dim sortList(1) As ISortPropertyInfo
            sortList(0) = New SortPropertyInfo("ProductId", Enumerations.SortDirection.Descending)
            sortList(1) = New SortPropertyInfo("QualificationDate", Enumerations.SortDirection.Descending)
            Sort(sortList)
        End Sub
#End Region

        Public Overrides Sub SetReadOnlyAll()

            ' The list uses the same two descending keys as SortCollection, so records of one
            ' product arrive together with their latest qualification first.
            Dim QualList As List(Of IBusinessObject) = GetSortedQualificationData()

            ' prevProductId starts at 0, so a first record whose ProductId is 0 counts as a repeat
            ' and is locked.
            Dim prevProductId As Long
            Dim CurrentProductId As Long
            For QualRecord As Integer = 0 To QualList.Count - 1

                CurrentProductId = DirectCast(QualList(QualRecord), ISubscriptionQualMaster).ProductId

                ' Example: ProductId 7 with three qualifications, then ProductId 4 with one, gives
                ' editable, locked, locked, editable.
                If prevProductId = CurrentProductId Then
                    SetReadOnlyObject(True, DirectCast(QualList(QualRecord), ISubscriptionQualMaster))
                Else
                    prevProductId = CurrentProductId
                    SetReadOnlyObject(False, DirectCast(QualList(QualRecord), ISubscriptionQualMaster))
                End If

            Next

        End Sub

        Public Overrides Sub SetReadOnlyObject(ByVal blnValue As Boolean, ByVal subscriptionQualMaster As ISubscriptionQualMaster)


            'Read the Values Property
            For valueProp As Integer = 0 To subscriptionQualMaster.Schema.ValueProperties.Count - 1
                ' Setting ReadOnly by name for every value and code property in the schema locks
                ' or unlocks the whole record at once.
                subscriptionQualMaster.ReadOnly(subscriptionQualMaster.Schema.ValueProperties(valueProp).Name) = blnValue
            Next

            'Read the Code Property    
            For codeProp As Integer = 0 To subscriptionQualMaster.Schema.CodeProperties.Count - 1
                subscriptionQualMaster.ReadOnly(subscriptionQualMaster.Schema.CodeProperties(codeProp).Name) = blnValue
            Next

            ' These identifying fields are locked after the loops, so they stay read-only even on
            ' the editable record of each product.
            subscriptionQualMaster.ReadOnly("AuditAgencyCode") = True
            subscriptionQualMaster.ReadOnly("ParentProduct") = True
            subscriptionQualMaster.ReadOnly("ProductCode") = True
            subscriptionQualMaster.ReadOnly("OrganizationId") = True
            subscriptionQualMaster.ReadOnly("OrganizationUnitId") = True

        End Sub

        Public Overrides Function GetSortedQualificationData() As List(Of IBusinessObject)
            Dim sortList(1) As ISortPropertyInfo
            sortList(0) = New SortPropertyInfo("ProductId", Enumerations.SortDirection.Descending)
            sortList(1) = New SortPropertyInfo("QualificationDate", Enumerations.SortDirection.Descending)
            Return GetSortedList(sortList)
        End Function

        Private Sub SubscriptionQualMasters_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
            If SaveSuccessful Then
                ' After a successful save, the rules are applied again over the current records. A
                ' failed save leaves the read-only flags untouched.
                SetReadOnlyAll()
            End If
        End Sub

    End Class
End Namespace

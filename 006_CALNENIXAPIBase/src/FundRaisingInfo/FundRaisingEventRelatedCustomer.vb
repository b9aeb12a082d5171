Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports System.Collections

Namespace FundRaisingInfo
<Serializable()>
Public Class FundRaisingEventRelatedCustomer
    Inherits Generated.FundRaisingInfo.FundRaisingEventRelatedCustomer

#Region " Methods "
    ''' <summary>
    ''' Checks the customer id pair, then checks for a duplicate relationship.
    ''' </summary>
    Public Overrides Sub Validate()
        Dim relationshipFound As Object = Nothing
        Dim isDuplicateRelated As Boolean = False

        MyBase.Validate()

        'Bug Id: 17247- Fundraising
        CALNENIX.API.Base.CustomerInfo.CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)

        'bug 30781: Fundraising - Added Relationship for existing and newly added customer displaying error message. ProductstoPurposes error messages should display when adding an additional record to the database.
        DuplicateRelationIssue.Assert(False, Me)
        ' The duplicate issue was cleared just above. The stored-record lookup runs only when the
        ' relationship type is new, or the type or customer pair differs from the values loaded
        ' with the row. Because of this, re-validating an unchanged saved row does not flag the
        ' row as its own duplicate.
        relationshipFound = Me.GetOriginalPropertyValue(NameOf(RelationshipTypeCode))
        Dim originalMasterId As Object = Me.GetOriginalPropertyValue(NameOf(MasterCustomerId))
        Dim originalSubId As Object = Me.GetOriginalPropertyValue(NameOf(SubCustomerId))
        If (relationshipFound Is Nothing OrElse Not String.Equals(relationshipFound.ToString(), RelationshipTypeCodeString) _
            OrElse (originalMasterId IsNot Nothing AndAlso Not String.Equals(originalMasterId.ToString(), MasterCustomerId)) _
            OrElse (originalSubId IsNot Nothing AndAlso Not String.Equals(originalSubId.ToString(), SubCustomerId.ToString()))) AndAlso IsRelationAlreadyExist() Then
            isDuplicateRelated = True
        End If
        DuplicateRelationIssue.Assert(isDuplicateRelated, Me)
    End Sub
    ''' <summary>
    ''' Setting the master customer also defaults the address to the related customer's primary
    ''' address.
    ''' </summary>
    Public Overrides Property MasterCustomerId As String
        Get
            Return MyBase.MasterCustomerId
        End Get
        Set(value As String)
            MyBase.MasterCustomerId = value
            ' This runs after the base value is stored. If there is no related customer or no
            ' primary address, nothing changes.
            DefaultPrimaryAddress()
        End Set
    End Property
    ''' <summary>
    ''' Setting the address id copies the address type from the matching address detail. If there is
    ''' no match, the current type is kept.
    ''' </summary>
    Public Overrides Property CustomerAddressId() As Int64
        Get
            Return MyBase.CustomerAddressId
        End Get
        Set(ByVal Value As Int64)
            MyBase.CustomerAddressId = Value
            '3/16/2015 - Bug(28931)Issue Observed: Default the Related Consolidated Billing Address Type based on the Supplemental947
            Dim objProperties As New Specialized.ListDictionary
            Dim oCustomerAddressDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail = Nothing
            With objProperties
                .Add("MasterCustomerId", MasterCustomerId)
                .Add("SubCustomerId", SubCustomerId)
                .Add("CustomerAddressId", Value)
            End With
            ' The lookup key is the current customer pair plus the new address id.
            oCustomerAddressDetail = CType(RelatedCustomerAddressInfo.Details.FindObject(objProperties), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            If oCustomerAddressDetail IsNot Nothing Then
                CustomerAddressTypeCode.Code = oCustomerAddressDetail.AddressTypeCode.Code
            End If
            '----------------------------End of Code Change Bug(28931)---------------
        End Set
    End Property
    ''' <summary>
    ''' Setting CustomerAddressId goes through the setter above. The type is then set again from the
    ''' primary address, so the primary address's type is the one that wins.
    ''' </summary>
    Private Sub DefaultPrimaryAddress()
        If RelatedCustomer IsNot Nothing AndAlso RelatedCustomer.PrimaryAddress IsNot Nothing Then
            CustomerAddressId = RelatedCustomer.PrimaryAddress.CustomerAddressId
            CustomerAddressTypeCode.Code = RelatedCustomer.PrimaryAddress.AddressTypeCode.Code
        End If
    End Sub

    'Bug 30781: Fundraising - Added Relationship for existing and newly added customer displaying error message. ProductstoPurposes error messages should display when adding an additional record to the database.
    Private Function IsRelationAlreadyExist() As Boolean

        ' A duplicate is a record in FND_EVENT_RELATED_CUSTOMER with the same event detail,
        ' customer pair and relationship type.
        Dim dic As New Hashtable
        dic.Add("FND_EVENT_DETAIL_ID", FundRaisingEventDetailId)
        dic.Add("MASTER_CUSTOMER_ID", MasterCustomerId)
        dic.Add("SUB_CUSTOMER_ID", SubCustomerId)
        dic.Add("RELATIONSHIP_TYPE_CODE", RelationshipTypeCodeString)
        Return FundRaisingCommon.IsRecordExist("FND_EVENT_RELATED_CUSTOMER", dic, Nothing)

    End Function

#End Region
#Region " Constructors "

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Default constructor for use when deserializing and for Null object setup.
    ''' </summary>
    '-----------------------------------------------------------------------------------
    Public Sub New(ByVal info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    '-----------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor used by CollectionBase to add new object to collection.
    ''' </summary>
    ''' <param name="Container">The containing Collection.</param>
    '-----------------------------------------------------------------------------------
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor used by CollectionBase.Fill() to add object to collection.
    ''' </summary>
    ''' <param name="Container">The containing Collection.</param>
    ''' <param name="Row">The DataRow from which to fill property data.</param>
    '-----------------------------------------------------------------------------------
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    '-----------------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor used for Null Object setup.
    ''' </summary>
    ''' <param name="Schema">A ISchema instance used for Null Object setup.</param>
    '-----------------------------------------------------------------------------------
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region
End Class

End Namespace

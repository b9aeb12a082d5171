' Adds contract copying to the generated advertising contract collection. CopyContract creates a
' contract in this collection through AddNew and fills it from two sources: customer and rate
' values supplied by the caller, and frequency, tear sheet, comment and commitment values read
' from a source contract. Three flags then decide whether the three private helpers copy the
' source's media, sales reps and contacts into the new contract's child lists. Each helper walks a
' source list and adds one new child per copied entry. The helpers add children only to the new
' contract's lists.
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.BaseObjects
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace AdvertisingInfo

    ''' <summary>
    ''' Only the copy logic lives here. Item creation through AddNew and the save and load behaviour
    ''' come from the generated base class this one inherits.
    ''' </summary>
    <Serializable()> _
    Public Class AdvertisingContracts
        Inherits Generated.AdvertisingInfo.AdvertisingContracts
        ''' <summary>
        ''' Initializes a new instance of <see cref="AdvertisingContracts">AdvertisingContracts</see>
        ''' </summary>
        ''' <param name="info">The SerializationInfo</param>
        ''' <param name="context">The StreamingContext</param>
        ''' <remarks>This deserialization constructor is required for .NET binary serialization support</remarks>
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        '''  Initializes a new instance of <see cref="AdvertisingContracts">AdvertisingContracts</see>
        ''' </summary>
        ''' <remarks>This constructor creates a new independent (root level) collection</remarks>
        Public Sub New()
            ' Initialize the object
            MyBase.New()
        End Sub

        ''' <summary>
        '''  Initializes a new instance of <see cref="AdvertisingContracts">AdvertisingContracts</see>
        ''' </summary>
        ''' <param name="OrgId">the identity of the parent organization (for an association object) or empty string (for a root collection object)</param>
        ''' <param name="OrgUnitId">the identity of the parent organization unit (for an association object) or empty string (for a root collection object)</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Initialize the object
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        '''  Initializes a new instance of <see cref="AdvertisingContracts">AdvertisingContracts</see>
        ''' </summary>
        ''' <param name="Name">the Member Name of the object in the parent object</param>
        ''' <param name="ParentObject">the Parent Object</param>
        ''' <remarks>This constructor creates a new dependent (aggregate) collection</remarks>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' Initialize the object
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' Returns the newly added contract. If oSourceContract is Nothing, it returns Nothing and
        ''' adds nothing to the collection. Advertiser, agency and bill-to ids come from the
        ''' arguments rather than the source, so the copy can name different customers than the
        ''' contract it was copied from.
        ''' </summary>
        Public Overrides Function CopyContract(ByVal oSourceContract As IAdvertisingContract, _
            ByVal boolCopySalesReps As Boolean, _
            ByVal boolCopyContacts As Boolean, _
            ByVal boolCopyMedia As Boolean, _
            ByVal strAdvertiserMasterCustomerId As String, _
            ByVal intAdvertiserSubCustomerId As Integer, _
            ByVal strAgencyMasterCustomerId As String, _
            ByVal intAgencySubCustomerId As Integer, _
            ByVal strBillToMasterCustomerId As String, _
            ByVal intBillToSubCustomerId As Integer, _
            ByVal strRateStructure As String, _
            ByVal strRateCode As String, _
            ByVal strRateCardYear As String, _
            ByVal strWebRateCode As String, _
            ByVal strContractClass As String, _
            ByVal lngContractId As Long) As IAdvertisingContract

            Dim oNewContract As IAdvertisingContract = Nothing

            If oSourceContract IsNot Nothing Then
                ' AddNew both creates the contract and adds it to this collection before any field
                ' is set. Fields not assigned below keep whatever AddNew gave them.
                oNewContract = Me.AddNew

                With oNewContract
                    ' A zero or negative id keeps the ContractId from AddNew. For example, passing
                    ' 0 leaves the default, while passing 1234 sets ContractId to 1234.
                    If lngContractId > 0 Then .ContractId = lngContractId
                    .AdvertiserMasterCustomerId = strAdvertiserMasterCustomerId
                    .AdvertiserSubCustomerId = intAdvertiserSubCustomerId
                    .BillMasterCustomerId = strBillToMasterCustomerId
                    .BillSubCustomerId = intBillToSubCustomerId
                    .AgencyMasterCustomerId = strAgencyMasterCustomerId
                    .AgencySubCustomerId = intAgencySubCustomerId
                    .OverrideAgencyDiscountPercent = oSourceContract.OverrideAgencyDiscountPercent
                    ' The five optional code arguments (contract class, rate structure, rate code,
                    ' rate card year and web rate code) are applied only when they are not Nothing
                    ' and not blank according to Utilities.StringsEqual. Otherwise the new
                    ' contract keeps its default code.
                    If Not Utilities.StringsEqual("", strContractClass) AndAlso strContractClass IsNot Nothing Then .ContractClassCode.Code = strContractClass
                    ' The source's status is not copied. Every copy starts as ACTIVE, with its
                    ' status date taken from [Global].App.ServerDateTime.
                    .ContractStatusCode.Code = "ACTIVE"
                    .ContractStatusDate = [Global].App.ServerDateTime
                    If Not Utilities.StringsEqual("", strRateStructure) AndAlso strRateStructure IsNot Nothing Then .RateStructure.Code = strRateStructure
                    If Not Utilities.StringsEqual("", strRateCode) AndAlso strRateCode IsNot Nothing Then .RateCode.Code = strRateCode
                    .FrequencyCommitment = oSourceContract.FrequencyCommitment
                    ' The frequency rule is copied by its code string into the new contract's own
                    ' code object. The source's code object is not assigned.
                    .FrequencyRuleCode.Code = oSourceContract.FrequencyRuleCodeString
                    If Not Utilities.StringsEqual("", strRateCardYear) AndAlso strRateCardYear IsNot Nothing Then .RateCardYearCode.Code = strRateCardYear
                    If Not Utilities.StringsEqual("", strWebRateCode) AndAlso strWebRateCode IsNot Nothing Then .WebRateCode.Code = strWebRateCode
                    .TearSheetAdvertiserQuantity = oSourceContract.TearSheetAdvertiserQuantity
                    .TearSheetAgencyQuantity = oSourceContract.TearSheetAgencyQuantity
                    .Comments = oSourceContract.Comments
                    .AdvertiserCommitmentQty = oSourceContract.AdvertiserCommitmentQty
                End With
                ' The three child-copy flags are independent, so any combination is allowed. Each
                ' helper only appends to the new contract's lists, which at that point hold
                ' whatever AddNew created.
                If boolCopyMedia = True Then
                    CopyContractMedia(oNewContract, oSourceContract.MediaList)
                End If

                If boolCopySalesReps = True Then
                    CopyContractSalesRep(oNewContract, oSourceContract.SalesReps)
                End If

                If boolCopyContacts = True Then
                    CopyContractContact(oNewContract, oSourceContract.Contacts)
                End If

            End If

            Return oNewContract

        End Function

        ''' <summary>
        ''' Adds one media entry per qualifying source entry, copying only MediaCode and
        ''' MediaDescription. Entries whose Media reference is Nothing, or whose Media has
        ''' AutoAddToNewContractFlag set, are skipped.
        ''' </summary>
        Private Sub CopyContractMedia(ByVal oContract As IAdvertisingContract, ByVal oMediaList As IAdvertisingContractMediaList)
            Dim oNewMedia As IAdvertisingContractMedia = Nothing
            Dim oMedia As IAdvertisingContractMedia
            For Each oMedia In oMediaList
                ' The IsNot Nothing test must come first. AndAlso short-circuits, so
                ' AutoAddToNewContractFlag is never read from a missing Media object.
                If oMedia.Media IsNot Nothing AndAlso Not oMedia.Media.AutoAddToNewContractFlag Then
                    oNewMedia = oContract.MediaList.AddNew
                    With oNewMedia
                        .MediaCode = oMedia.MediaCode
                        .MediaDescription = oMedia.MediaDescription
                    End With
                End If
            Next oMedia
        End Sub

        ''' <summary>
        ''' Copies every source contact without filtering, including PrimaryContactFlag, so a source
        ''' with one primary contact produces a copy with one primary contact. The contact type goes
        ''' through the code string, not the source's code object.
        ''' </summary>
        Private Sub CopyContractContact(ByVal oContract As IAdvertisingContract, ByVal oContacts As IAdvertisingContractContacts)
            Dim oNewContact As IAdvertisingContractContact = Nothing
            Dim oContact As IAdvertisingContractContact
            For Each oContact In oContacts
                oNewContact = oContract.Contacts.AddNew
                With oNewContact
                    .ContactTypeCode.Code = oContact.ContactTypeCodeString
                    .ContactName = oContact.ContactName
                    .ContactPhone = oContact.ContactPhone
                    .ContactFax = oContact.ContactFax
                    .ContactEmailAddress = oContact.ContactEmailAddress
                    .ContactAddress = oContact.ContactAddress
                    .PrimaryContactFlag = oContact.PrimaryContactFlag
                End With
            Next oContact
        End Sub

        ''' <summary>
        ''' Copies every source sales rep with six fields: AdvertisingContractSalesRepCustomerId,
        ''' Comments, EndDate, OrderSalesRepCustomerId, SalesRepMasterCustomerId and
        ''' SalesRepSubCustomerId. Fields outside these six keep their AddNew defaults.
        ''' </summary>
        Private Sub CopyContractSalesRep(ByVal oContract As IAdvertisingContract, ByVal oSalesReps As IAdvertisingContractSalesReps)
            Dim oNewSalesRep As IAdvertisingContractSalesRep = Nothing
            Dim oSalesRep As IAdvertisingContractSalesRep
            For Each oSalesRep In oSalesReps
                oNewSalesRep = oContract.SalesReps.AddNew
                With oNewSalesRep
                    .AdvertisingContractSalesRepCustomerId = oSalesRep.AdvertisingContractSalesRepCustomerId
                    .Comments = oSalesRep.Comments
                    .EndDate = oSalesRep.EndDate
                    .OrderSalesRepCustomerId = oSalesRep.OrderSalesRepCustomerId
                    .SalesRepMasterCustomerId = oSalesRep.SalesRepMasterCustomerId
                    .SalesRepSubCustomerId = oSalesRep.SalesRepSubCustomerId
                End With
            Next oSalesRep
        End Sub

    End Class

End Namespace

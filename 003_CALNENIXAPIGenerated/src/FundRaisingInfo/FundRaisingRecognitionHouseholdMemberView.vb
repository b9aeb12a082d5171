' A read-only entity over one household member's fund raising recognition record, where each
' interface property returns what the inherited Getter yields for a field of the same name,
' converted to the declared type. Constructors pass a container collection, a data row, a schema
' or serialization data straight to the BusinessObject base, which holds the stored values.
' ContainerType ties the entity to its list class. The shared PropertyDescriptors builds a
' bindable descriptor set in a fixed order for data binding. Three extra String properties read
' the same code fields as their ICode counterparts but pass True to Getter.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports System.ComponentModel

Namespace FundRaisingInfo

    ''' <summary>
    ''' Represents a(n) FundRaisingRecognitionHouseholdMemberView entity.
    ''' </summary>
    <Serializable()>
    <Description("Fund Raising Recognition Household Member View")>
    Public Class FundRaisingRecognitionHouseholdMemberView
        Inherits CALNENIX.API.Core.BusinessObject
        Implements IFundRaisingRecognitionHouseholdMemberView

        ' Constructors
        Public Sub New()
            ' Parameterless constructor that leaves all initialization to the base class.
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' Nothing is cast to DataRow so the call binds to the base overload taking a container
            ' and a row, giving an entity tied to a collection but with no row yet.
            MyBase.New(Container, CType(Nothing, System.Data.DataRow))
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            ' Wraps an existing row inside the given container, and later property reads go
            ' through Getter against that base state.
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            ' Builds the entity from a schema instead of from a container and row.
            MyBase.New(Schema)
        End Sub
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Serialization constructor matching the Serializable attribute; info and context go
            ' unchanged to the base so it can restore its state on deserialization.
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Names the list class as this entity's collection type, so any code asking the
                ' base for ContainerType gets FundRaisingRecognitionHouseholdMemberViewList.
                Return GetType(FundRaisingRecognitionHouseholdMemberViewList)
            End Get
        End Property

        ' Interface properties
        Public Overridable ReadOnly Property CustomerHouseholdMemberId() As Long Implements IFundRaisingRecognitionHouseholdMemberView.CustomerHouseholdMemberId
            Get
                ' None of these properties has a setter, and each returns whatever Getter gives
                ' for a literal field name, so that string must match the name the base stores; a
                ' misspelling is not caught at compile time.
                Return Getter("CustomerHouseholdMemberId")
            End Get
        End Property

        Public Overridable ReadOnly Property CustomerHouseholdId() As String Implements IFundRaisingRecognitionHouseholdMemberView.CustomerHouseholdId
            Get
                Return Getter("CustomerHouseholdId")
            End Get
        End Property

        Public Overridable ReadOnly Property LastFirstName() As String Implements IFundRaisingRecognitionHouseholdMemberView.LastFirstName
            Get
                Return Getter("LastFirstName")
            End Get
        End Property

        Public Overridable ReadOnly Property CustomerRecognitionId() As Long Implements IFundRaisingRecognitionHouseholdMemberView.CustomerRecognitionId
            Get
                Return Getter("CustomerRecognitionId")
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationId() As String Implements IFundRaisingRecognitionHouseholdMemberView.OrganizationId
            Get
                Return Getter("OrganizationId")
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IFundRaisingRecognitionHouseholdMemberView.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
        End Property

        Public Overridable ReadOnly Property RecognitionStructure() As CALNENIX.API.Core.ICode Implements IFundRaisingRecognitionHouseholdMemberView.RecognitionStructure
            Get
                Return Getter("RecognitionStructure")
            End Get
        End Property

        Public ReadOnly Property RecognitionStructureString() As String
            Get
                ' Reads the same RecognitionStructure field as the ICode property above, but
                ' passes True as Getter's second argument and returns a String; this property is
                ' not part of the interface.
                Return Getter("RecognitionStructure", True)
            End Get
        End Property

        Public Overridable ReadOnly Property CustomerTypeCode() As CALNENIX.API.Core.ICode Implements IFundRaisingRecognitionHouseholdMemberView.CustomerTypeCode
            Get
                Return Getter("CustomerTypeCode")
            End Get
        End Property

        Public ReadOnly Property CustomerTypeCodeString() As String
            Get
                ' Same pattern as RecognitionStructureString, applied to the CustomerTypeCode
                ' field.
                Return Getter("CustomerTypeCode", True)
            End Get
        End Property

        Public Overridable ReadOnly Property RecognitionLevelCode() As CALNENIX.API.Core.ICode Implements IFundRaisingRecognitionHouseholdMemberView.RecognitionLevelCode
            Get
                Return Getter("RecognitionLevelCode")
            End Get
        End Property

        Public ReadOnly Property RecognitionLevelCodeString() As String
            Get
                ' Same pattern again, applied to the RecognitionLevelCode field.
                Return Getter("RecognitionLevelCode", True)
            End Get
        End Property

        Public Overridable ReadOnly Property MasterCustomerId() As String Implements IFundRaisingRecognitionHouseholdMemberView.MasterCustomerId
            Get
                Return Getter("MasterCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property SubCustomerId() As System.Int32 Implements IFundRaisingRecognitionHouseholdMemberView.SubCustomerId
            Get
                Return Getter("SubCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property Campaign() As String Implements IFundRaisingRecognitionHouseholdMemberView.Campaign
            Get
                Return Getter("Campaign")
            End Get
        End Property

        Public Overridable ReadOnly Property Fund() As String Implements IFundRaisingRecognitionHouseholdMemberView.Fund
            Get
                Return Getter("Fund")
            End Get
        End Property

        Public Overridable ReadOnly Property DonationAmount() As Decimal Implements IFundRaisingRecognitionHouseholdMemberView.DonationAmount
            Get
                Return Getter("DonationAmount")
            End Get
        End Property

        Public Overridable ReadOnly Property AwardDate() As Date Implements IFundRaisingRecognitionHouseholdMemberView.AwardDate
            Get
                Return Getter("AwardDate")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingRecognitionHouseholdMemberView.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingRecognitionHouseholdMemberView.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign Implements IFundRaisingRecognitionHouseholdMemberView.CampaignInfo
            Get
                ' The related-object properties such as CampaignInfo, FundInfo and
                ' RecognitionStructureInfo are read through Getter like plain fields and are not
                ' among the names ordered in PropertyDescriptors.
                Return Getter("CampaignInfo")
            End Get
        End Property

        Public Overridable ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund Implements IFundRaisingRecognitionHouseholdMemberView.FundInfo
            Get
                Return Getter("FundInfo")
            End Get
        End Property

        Public Overridable ReadOnly Property RecognitionStructureInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure Implements IFundRaisingRecognitionHouseholdMemberView.RecognitionStructureInfo
            Get
                Return Getter("RecognitionStructureInfo")
            End Get
        End Property

        ''' <summary>
        ''' Shadows hides any base member of the same name, so a call made through this class uses
        ''' this ordering, and being Shared it needs no instance.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim descriptors As System.ComponentModel.PropertyDescriptorCollection
            ' A Visual Basic array bound is the upper index, so (16) gives 17 slots, indices 0 to
            ' 16, one per name below; adding a name means raising this bound.
            Dim propertyNames(16) As String
            Dim attributes(0) As Attribute

            ' The single attribute passed to GetProperties as its filter argument, asking for
            ' properties marked bindable.
            attributes(0) = New BindableAttribute(True)
            ' The order of these assignments sets the order of the returned descriptors, so moving
            ' a name here moves its column in any bound view.
            propertyNames(0) = "CustomerHouseholdMemberId"
            propertyNames(1) = "CustomerHouseholdId"
            propertyNames(2) = "LastFirstName"
            propertyNames(3) = "CustomerRecognitionId"
            propertyNames(4) = "OrganizationId"
            propertyNames(5) = "OrganizationUnitId"
            propertyNames(6) = "RecognitionStructure"
            propertyNames(7) = "CustomerTypeCode"
            propertyNames(8) = "RecognitionLevelCode"
            propertyNames(9) = "MasterCustomerId"
            propertyNames(10) = "SubCustomerId"
            propertyNames(11) = "Campaign"
            propertyNames(12) = "Fund"
            propertyNames(13) = "DonationAmount"
            propertyNames(14) = "AwardDate"
            propertyNames(15) = "AddedBy"
            propertyNames(16) = "AddedOn"

            ' Descriptors are taken from the API type that App maps to the interface, through
            ' App.TypeCache, and not directly from this class.
            descriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IFundRaisingRecognitionHouseholdMemberView)), attributes)
            ' PropertyDescriptorCollection.Sort with a string array returns a new collection with
            ' these 17 names first, in array order, and any other descriptors after them in
            ' alphabetical order; for example, CampaignInfo and FundInfo would follow AddedOn in
            ' that order if the filter kept them.
            Return descriptors.Sort(propertyNames)
        End Function

    End Class

End Namespace

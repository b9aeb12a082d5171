' Exposes one household recognition record as a serializable, data-bindable business object. Every
' property reads and writes a named slot through the inherited Getter and Setter rather than
' through fields of its own. Each code-valued property (recognition structure, customer type,
' recognition level) has a String twin. The twin reads the same slot through Getter with a second
' argument of True, and writes by looking the text up in the code's List, so both forms share one
' stored value. Audit columns, the concurrency id and the three related-object properties have
' getters only. The shared PropertyDescriptors gives binding tools a fixed column order, and
' ContainerType names the collection class for these items.
Imports System.ComponentModel
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
    ''' <summary>
    ''' The Description text is what component-model designers show for this type; Serializable
    ''' pairs with the info/context constructor below.
    ''' </summary>
    <Serializable(), System.ComponentModel.Description("Fund Raising Household Recognition")> _
    Public Class FundRaisingHouseholdRecognition
        Inherits Core.BusinessObject
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingHouseholdRecognition

        ''' <summary>
        ''' Allows the type to be created without arguments, for example through reflection, with
        ''' all setup left to the base defaults.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' This and the next two overloads hand a container, a container plus an existing DataRow,
        ''' or a schema straight to the base class; none adds logic of its own here.
        ''' </summary>
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' The runtime serializer uses this constructor when rebuilding an ISerializable object,
        ''' and all state is restored by the base class.
        ''' </summary>
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Names the collection class that holds these items; changing it pairs the item with a
        ''' different list type.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(FundRaisingHouseholdRecognitions)
            End Get
        End Property

#Region " Business Properties and Methods "
#Region " Custom Methods "

        ''' <summary>
        ''' Shadows the base class's shared method, so a call made through this type gets this
        ''' ordering. The descriptors come from the API type registered for
        ''' IFundRaisingHouseholdRecognition, so a class registered in place of this one is what
        ''' gets described.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim attributeList(0) As Attribute
            Dim properties As System.ComponentModel.PropertyDescriptorCollection
            ' Sixteen names, indexes 0 to 15. PropertyDescriptorCollection.Sort puts these first
            ' in exactly this order and appends any other returned descriptors alphabetically. So
            ' RecognitionStructureString or CampaignInfo would come after ConcurrencyId if the
            ' filter returns them.
            Dim propList(15) As String
            propList(0) = "FundRaisingHouseholdRecognitionId"
            propList(1) = "OrganizationId"
            propList(2) = "OrganizationUnitId"
            propList(3) = "RecognitionStructure"
            propList(4) = "CustomerTypeCode"
            propList(5) = "RecognitionLevelCode"
            propList(6) = "CustomerHouseholdId"
            propList(7) = "Campaign"
            propList(8) = "Fund"
            propList(9) = "DonationAmount"
            propList(10) = "AwardDate"
            propList(11) = "AddedBy"
            propList(12) = "AddedOn"
            propList(13) = "ChangedBy"
            propList(14) = "ChangedOn"
            propList(15) = "ConcurrencyId"
            attributeList(0) = New System.ComponentModel.BindableAttribute(True)
            ' The one-element attribute array is passed as the filter, so only members matching
            ' Bindable(True) are requested from the type cache.
            properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingHouseholdRecognition)), attributeList)
            Return properties.Sort(propList)
        End Function
#End Region
#Region " Base Property Overrides "

#End Region
        <Browsable(True)>
        Public Overridable Property FundRaisingHouseholdRecognitionId As Long Implements IFundRaisingHouseholdRecognition.FundRaisingHouseholdRecognitionId
            Get
                ' Values live in the base class's named store. If Getter yields Nothing, the CType
                ' gives 0 here, and DateTime.MinValue for the DateTime properties below, rather
                ' than throwing.
                Return CType(Getter("FundRaisingHouseholdRecognitionId"), Long)
            End Get
            Set
                ' Setter stores under the same literal that the getter reads; if the two strings
                ' differ, reads and writes go to different slots.
                Setter("FundRaisingHouseholdRecognitionId", Value)
            End Set
        End Property


        <Browsable(True)>
        Public Overridable Property OrganizationId As String Implements IFundRaisingHouseholdRecognition.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set
                Setter("OrganizationId", Value)
            End Set
        End Property


        <Browsable(True)>
        Public Overridable Property OrganizationUnitId As String Implements IFundRaisingHouseholdRecognition.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set
                Setter("OrganizationUnitId", Value)
            End Set
        End Property


        ''' <summary>
        ''' Stored as a code object; RecognitionStructureString below reads and writes this same
        ''' slot.
        ''' </summary>
        <Browsable(True)>
        Public Overridable Property RecognitionStructure As Core.ICode Implements IFundRaisingHouseholdRecognition.RecognitionStructure
            Get
                Return CType(Getter("RecognitionStructure"), Core.ICode)
            End Get
            Set
                Setter("RecognitionStructure", Value)
            End Set
        End Property


        <Browsable(True)>
        Public Property RecognitionStructureString As String Implements IFundRaisingHouseholdRecognition.RecognitionStructureString
            Get
                ' Passing True as Getter's second argument and casting to String returns text for
                ' the stored code instead of the code object.
                Return CType(Getter("RecognitionStructure", True), String)
            End Get
            Set
                ' The new code is found by indexing the List of the code object currently stored
                ' with the text, then assigned through RecognitionStructure so its Setter runs.
                ' The lookup relies on the getter returning a code object first.
                ' CustomerTypeCodeString and RecognitionLevelCodeString follow the same pattern.
                RecognitionStructure = RecognitionStructure.List(Value).ToCodeObject
            End Set
        End Property

        <Browsable(True)>
        Public Overridable Property CustomerTypeCode As Core.ICode Implements IFundRaisingHouseholdRecognition.CustomerTypeCode
            Get
                Return CType(Getter("CustomerTypeCode"), Core.ICode)
            End Get
            Set
                Setter("CustomerTypeCode", Value)
            End Set
        End Property


        <Browsable(True)>
        Public Property CustomerTypeCodeString As String Implements IFundRaisingHouseholdRecognition.CustomerTypeCodeString
            Get
                Return CType(Getter("CustomerTypeCode", True), String)
            End Get
            Set
                CustomerTypeCode = CustomerTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        <Browsable(True)>
        Public Overridable Property RecognitionLevelCode As Core.ICode Implements IFundRaisingHouseholdRecognition.RecognitionLevelCode
            Get
                Return CType(Getter("RecognitionLevelCode"), Core.ICode)
            End Get
            Set
                Setter("RecognitionLevelCode", Value)
            End Set
        End Property


        <Browsable(True)>
        Public Property RecognitionLevelCodeString As String Implements IFundRaisingHouseholdRecognition.RecognitionLevelCodeString
            Get
                Return CType(Getter("RecognitionLevelCode", True), String)
            End Get
            Set
                RecognitionLevelCode = RecognitionLevelCode.List(Value).ToCodeObject
            End Set
        End Property

        <Browsable(True)>
        Public Overridable Property CustomerHouseholdId As String Implements IFundRaisingHouseholdRecognition.CustomerHouseholdId
            Get
                Return CType(Getter("CustomerHouseholdId"), String)
            End Get
            Set
                Setter("CustomerHouseholdId", Value)
            End Set
        End Property


        <Browsable(True)>
        Public Overridable Property Campaign As String Implements IFundRaisingHouseholdRecognition.Campaign
            Get
                Return CType(Getter("Campaign"), String)
            End Get
            Set
                Setter("Campaign", Value)
            End Set
        End Property


        <Browsable(True)>
        Public Overridable Property Fund As String Implements IFundRaisingHouseholdRecognition.Fund
            Get
                Return CType(Getter("Fund"), String)
            End Get
            Set
                Setter("Fund", Value)
            End Set
        End Property


        <Browsable(True)>
        Public Overridable Property DonationAmount As Decimal Implements IFundRaisingHouseholdRecognition.DonationAmount
            Get
                ' Decimal keeps the donation exact; an unset value reads back as 0.
                Return CType(Getter("DonationAmount"), Decimal)
            End Get
            Set
                Setter("DonationAmount", Value)
            End Set
        End Property


        ''' <summary>
        ''' Because the value is a plain DateTime, an unset award date cannot be told apart from
        ''' DateTime.MinValue once cast.
        ''' </summary>
        <Browsable(True)>
        Public Overridable Property AwardDate As DateTime Implements IFundRaisingHouseholdRecognition.AwardDate
            Get
                Return CType(Getter("AwardDate"), DateTime)
            End Get
            Set
                Setter("AwardDate", Value)
            End Set
        End Property


        ''' <summary>
        ''' Audit fields and ConcurrencyId have getters only, so nothing in this class can change
        ''' them; their values arrive through the base class's store.
        ''' </summary>
        <Browsable(True)>
        Public Overridable ReadOnly Property AddedBy As String Implements IFundRaisingHouseholdRecognition.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        <Browsable(True)>
        Public Overridable ReadOnly Property AddedOn As DateTime Implements IFundRaisingHouseholdRecognition.AddedOn
            Get
                Return CType(Getter("AddedOn"), DateTime)
            End Get
        End Property

        <Browsable(True)>
        Public Overridable ReadOnly Property ChangedBy As String Implements IFundRaisingHouseholdRecognition.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        <Browsable(True)>
        Public Overridable ReadOnly Property ChangedOn As DateTime Implements IFundRaisingHouseholdRecognition.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), DateTime)
            End Get
        End Property

        <Browsable(True)>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements IFundRaisingHouseholdRecognition.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Related records are read by name just like plain values. Their names are not in
        ''' propList, so PropertyDescriptors orders them after the sixteen listed names if they are
        ''' returned at all.
        ''' </summary>
        <Browsable(True)>
        Public Overridable ReadOnly Property [CampaignInfo] As IFundRaisingCampaign Implements IFundRaisingHouseholdRecognition.CampaignInfo
            Get
                Return CType(Getter("CampaignInfo"), IFundRaisingCampaign)
            End Get
        End Property

        <Browsable(True)>
        Public Overridable ReadOnly Property [FundInfo] As IFundRaisingFund Implements IFundRaisingHouseholdRecognition.FundInfo
            Get
                Return CType(Getter("FundInfo"), IFundRaisingFund)
            End Get
        End Property

        <Browsable(True)>
        Public Overridable ReadOnly Property [RecognitionStructureInfo] As IFundRaisingRecognitionStructure Implements IFundRaisingHouseholdRecognition.RecognitionStructureInfo
            Get
                Return CType(Getter("RecognitionStructureInfo"), IFundRaisingRecognitionStructure)
            End Get
        End Property

#End Region
    End Class
End Namespace

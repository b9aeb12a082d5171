' Presents one read-only row of the household-member disinterest view. Each property has only a
' getter, which fetches its value by name from the base class Getter and casts it. The keys match
' the property names in the schema built by FundRaisingFundingDisinterestHouseholdMemberViewList,
' which ContainerType names as this object's collection. The shared PropertyDescriptors method
' supplies the bindable properties in a fixed order, and the list's PropertyDescriptors method can
' find and invoke it through reflection.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

    ''' <summary>
    ''' A Fund Raising Funding Disinterest Household Member View object
    ''' </summary>
    <Serializable()> _
   <Description("Fund Raising Funding Disinterest Household Member View")> _
    Public Class FundRaisingFundingDisinterestHouseholdMemberView
        Inherits BusinessObject
        Implements IFundRaisingFundingDisinterestHouseholdMemberView

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ' NOTE: Don't use this constructor.  If you need to construct by row only, pass in Nothing for the Container.
        ' This is here only because MyClass.New(Container) won't work when Container is already IBusinessObjectCollection
        ' and reverts back here.
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        Public Overrides ReadOnly Property ContainerType() As Type Implements IBusinessObject.ContainerType
            Get
                ' Links this object to the list type whose InitializeSchema defines the fields
                ' read here.
                Return GetType(FundRaisingFundingDisinterestHouseholdMemberViewList)
            End Get
        End Property

        <Description("CustomerHouseholdMemberId")> _
        Public Overridable ReadOnly Property CustomerHouseholdMemberId() As Long Implements IFundRaisingFundingDisinterestHouseholdMemberView.CustomerHouseholdMemberId
            Get
                ' Each key must equal a Name in the list's schema. For example,
                ' CustomerHouseholdMemberId maps to column CUS_HH_MEMBER_ID there, with a maximum
                ' of 999999999999.
                Return CType(Getter("CustomerHouseholdMemberId"), Long)
            End Get
        End Property
        <Description("CustomerHouseholdId")> _
        Public Overridable ReadOnly Property CustomerHouseholdId() As String Implements IFundRaisingFundingDisinterestHouseholdMemberView.CustomerHouseholdId
            Get
                Return CType(Getter("CustomerHouseholdId"), String)
            End Get
        End Property
        <Description("LastFirstName")> _
        Public Overridable ReadOnly Property LastFirstName() As String Implements IFundRaisingFundingDisinterestHouseholdMemberView.LastFirstName
            Get
                Return CType(Getter("LastFirstName"), String)
            End Get
        End Property
        <Description("FundRaisingCustomerDisinterestId")> _
        Public Overridable ReadOnly Property FundRaisingCustomerDisinterestId() As Long Implements IFundRaisingFundingDisinterestHouseholdMemberView.FundRaisingCustomerDisinterestId
            Get
                Return CType(Getter("FundRaisingCustomerDisinterestId"), Long)
            End Get
        End Property
        <Description("MasterCustomerId")> _
        Public Overridable ReadOnly Property MasterCustomerId() As String Implements IFundRaisingFundingDisinterestHouseholdMemberView.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get
        End Property
        <Description("SubCustomerId")> _
        Public Overridable ReadOnly Property SubCustomerId() As Integer Implements IFundRaisingFundingDisinterestHouseholdMemberView.SubCustomerId
            Get
                ' SubCustomerId is an Integer, unlike the Long ids; the schema caps it at 999.
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
        End Property
        <Description("FundingDisinterestCode")> _
        Public Overridable ReadOnly Property FundingDisinterestCode() As ICode Implements IFundRaisingFundingDisinterestHouseholdMemberView.FundingDisinterestCode
            Get
                ' The schema entry behind this key is a CodePropertyInfo of type AppCode, with the
                ' Type parameter set to FUNDING_DISINTEREST.
                Return CType(Getter("FundingDisinterestCode"), ICode)
            End Get
        End Property
        <Description("FundingDisinterestCodeString")> _
        Public ReadOnly Property FundingDisinterestCodeString() As String Implements IFundRaisingFundingDisinterestHouseholdMemberView.FundingDisinterestCodeString
            Get
                ' Reads the FundingDisinterestCode key with the extra True argument to give a
                ' string form. This property has no schema entry of its own and, unlike its
                ' neighbours, is not Overridable.
                Return CType(Getter("FundingDisinterestCode", True), String)
            End Get
        End Property

        <Description("Comments")> _
        Public Overridable ReadOnly Property Comments() As String Implements IFundRaisingFundingDisinterestHouseholdMemberView.Comments
            Get
                Return CType(Getter("Comments"), String)
            End Get
        End Property

        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

            ' Eight names in display order. FundingDisinterestCodeString is absent, so if it
            ' passes the bindable filter, Sort places it after these, in alphabetical order.
            Dim Sort() As String = {"CustomerHouseholdMemberId", "CustomerHouseholdId", "LastFirstName", _
                        "FundRaisingCustomerDisinterestId", "MasterCustomerId", "SubCustomerId", "FundingDisinterestCode", "Comments"}

            Dim MyAttributes(0) As Attribute
            MyAttributes(0) = New ComponentModel.BindableAttribute(True)
            PropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingFundingDisinterestHouseholdMemberView)), MyAttributes)

            ' Sort returns a new collection, so the sorted result must be returned instead of the
            ' value assigned above.
            Return PropertyDescriptors.Sort(Sort)

        End Function

    End Class

End Namespace

Namespace AwardInfo
  ''' <summary>
  ''' Award Program
  ''' </summary>
  <Serializable(), System.ComponentModel.Description("Award Program")>
  Public Class AwardProgram
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.AwardInfo.IAwardProgram
    ''' <summary>
    ''' These fields hold values kept on the object itself, not in the field store that Getter and
    ''' Setter use. None of them appears in the PropertyDescriptors list. Being Friend, they can
    ''' also be set directly by code in this assembly without going through the property setters.
    ''' </summary>
    Friend _NominationsReceived As Int32
    Friend _CustomersCollection As CALNENIX.API.CustomerInfo.ICustomers
    ''' <summary>
    ''' This starts as an empty string, so the getter returns Nothing only after a caller assigns
    ''' Nothing.
    ''' </summary>
    Friend _NewCustomerMasterCustomerId As String = String.Empty
    ''' <summary>
    ''' This reads 0 until a caller assigns a value.
    ''' </summary>
    Friend _NewCustomerSubCustomerId As Int32
    Friend _ReviewerType As CALNENIX.API.Core.ICode
    Friend _TotalNominees As Int32
    Friend _ReviewStageCodeListForIndividual As CALNENIX.API.Core.ICodeList
    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
      ' The typed Nothing makes the second argument a DataRow. The call therefore binds to the
      ' same base constructor the next overload uses with a real row.
      MyBase.New(Container, CType(Nothing, System.Data.DataRow))
    End Sub
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Constructor.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      ' This (SerializationInfo, StreamingContext) signature is the one the runtime looks for when
      ' deserializing a type that supplies custom serialization. The class is marked Serializable,
      ' so keep these exact parameter types.
      MyBase.New(info, context)
    End Sub
    ''' <summary>
    '''   The Type of Container
    ''' </summary>
    ''' <value>AwardPrograms</value>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' This names the collection type that holds these objects and must stay in step with the
        ' AwardPrograms class.
        Return GetType(AwardPrograms)
      End Get
    End Property
    ''' <summary>
    ''' Organization Id
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.AwardInfo.IAwardProgram.OrganizationId
      Get
        ' If the store holds Nothing, CType leaves it as Nothing, so callers of string properties
        ' must allow for it.
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set
        Setter("OrganizationId", Value)
      End Set
    End Property
    ''' <summary>
    ''' Organization Unit Id
    ''' </summary>
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.AwardInfo.IAwardProgram.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set
        Setter("OrganizationUnitId", Value)
      End Set
    End Property
    ''' <summary>
    ''' Award Identifier
    ''' </summary>
    Public Overridable Property AwardId() As Long Implements CALNENIX.API.AwardInfo.IAwardProgram.AwardId
      Get
        ' If the store holds Nothing, CType to Long yields 0, so an unset identifier reads as 0
        ' instead of failing.
        Return CType(Getter("AwardId"), Long)
      End Get
      Set
        Setter("AwardId", Value)
      End Set
    End Property
    ''' <summary>
    ''' Award Code
    ''' </summary>
    Public Overridable Property AwardCode() As String Implements CALNENIX.API.AwardInfo.IAwardProgram.AwardCode
      Get
        Return CType(Getter("AwardCode"), String)
      End Get
      Set
        Setter("AwardCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Name of Award
    ''' </summary>
    Public Overridable Property AwardName() As String Implements CALNENIX.API.AwardInfo.IAwardProgram.AwardName
      Get
        Return CType(Getter("AwardName"), String)
      End Get
      Set
        Setter("AwardName", Value)
      End Set
    End Property
    ''' <summary>
    ''' Description of Award
    ''' </summary>
    Public Overridable Property AwardDescription() As String Implements CALNENIX.API.AwardInfo.IAwardProgram.AwardDescription
      Get
        Return CType(Getter("AwardDescription"), String)
      End Get
      Set
        Setter("AwardDescription", Value)
      End Set
    End Property
    ''' <summary>
    ''' Category of Award
    ''' </summary>
    Public Overridable Property AwardCategoryCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AwardInfo.IAwardProgram.AwardCategoryCode
      Get
        Return CType(Getter("AwardCategoryCode"), CALNENIX.API.Core.ICode)
      End Get
      Set
        Setter("AwardCategoryCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Category of Award
    ''' </summary>
    Public Property AwardCategoryCodeString() As String
      Get
        ' This reads the same stored AwardCategoryCode field as the typed property, so setting
        ' either property changes what both return.
        Return CType(Getter("AwardCategoryCode", True), String)
      End Get
      Set
        ' The lookup goes through the current code object's List, so AwardCategoryCode must not be
        ' Nothing when this setter runs. Otherwise the member access raises a
        ' NullReferenceException. The result is assigned through the typed property, so it is
        ' stored exactly as a direct assignment would be.
        AwardCategoryCode = AwardCategoryCode.List(Value).ToCodeObject
      End Set
    End Property
    ''' <summary>
    ''' Award intended for this year.
    ''' </summary>
    Public Overridable Property AwardYear() As Int32 Implements CALNENIX.API.AwardInfo.IAwardProgram.AwardYear
      Get
        Return CType(Getter("AwardYear"), Int32)
      End Get
      Set
        Setter("AwardYear", Value)
      End Set
    End Property
    ''' <summary>
    ''' Indicates Active Award
    ''' </summary>
    Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.AwardInfo.IAwardProgram.ActiveFlag
      Get
        ' If the store holds Nothing, CType to Boolean yields False, so an unset flag and a False
        ' flag look the same to callers.
        Return CType(Getter("ActiveFlag"), Boolean)
      End Get
      Set
        Setter("ActiveFlag", Value)
      End Set
    End Property
    ''' <summary>
    ''' Oversight Committee Id
    ''' </summary>
    Public Overridable Property OversightCommitteeId() As String Implements CALNENIX.API.AwardInfo.IAwardProgram.OversightCommitteeId
      Get
        Return CType(Getter("OversightCommitteeId"), String)
      End Get
      Set
        Setter("OversightCommitteeId", Value)
      End Set
    End Property
    ''' <summary>
    ''' Oversight Committee Sub Id
    ''' </summary>
    Public Overridable Property OversightCommitteeSubId() As Int32 Implements CALNENIX.API.AwardInfo.IAwardProgram.OversightCommitteeSubId
      Get
        Return CType(Getter("OversightCommitteeSubId"), Int32)
      End Get
      Set
        Setter("OversightCommitteeSubId", Value)
      End Set
    End Property
    ''' <summary>
    ''' Staff Contact Id
    ''' </summary>
    Public Overridable Property StaffContactId() As String Implements CALNENIX.API.AwardInfo.IAwardProgram.StaffContactId
      Get
        Return CType(Getter("StaffContactId"), String)
      End Get
      Set
        Setter("StaffContactId", Value)
      End Set
    End Property
    ''' <summary>
    ''' Indicates Nominations are Required
    ''' </summary>
    Public Overridable Property NominationRequiredFlag() As Boolean Implements CALNENIX.API.AwardInfo.IAwardProgram.NominationRequiredFlag
      Get
        Return CType(Getter("NominationRequiredFlag"), Boolean)
      End Get
      Set
        Setter("NominationRequiredFlag", Value)
      End Set
    End Property
    ''' <summary>
    ''' Indicates if Nominees can Self-Nominate
    ''' </summary>
    Public Overridable Property CanSelfNominateFlag() As Boolean Implements CALNENIX.API.AwardInfo.IAwardProgram.CanSelfNominateFlag
      Get
        Return CType(Getter("CanSelfNominateFlag"), Boolean)
      End Get
      Set
        Setter("CanSelfNominateFlag", Value)
      End Set
    End Property
    ''' <summary>
    ''' Indicates if Award is Sponsored
    ''' </summary>
    Public Overridable Property SponsoredAwardFlag() As Boolean Implements CALNENIX.API.AwardInfo.IAwardProgram.SponsoredAwardFlag
      Get
        Return CType(Getter("SponsoredAwardFlag"), Boolean)
      End Get
      Set
        Setter("SponsoredAwardFlag", Value)
      End Set
    End Property
    ''' <summary>
    ''' Nomination Begin Date
    ''' </summary>
    Public Overridable Property NominationBeginDate() As DateTime Implements CALNENIX.API.AwardInfo.IAwardProgram.NominationBeginDate
      Get
        ' If the store holds Nothing, CType to DateTime yields DateTime.MinValue. To detect an
        ' unset date, compare against that value, not Nothing.
        Return CType(Getter("NominationBeginDate"), DateTime)
      End Get
      Set
        Setter("NominationBeginDate", Value)
      End Set
    End Property
    ''' <summary>
    ''' End Date for Nominations
    ''' </summary>
    Public Overridable Property NominationEndDate() As DateTime Implements CALNENIX.API.AwardInfo.IAwardProgram.NominationEndDate
      Get
        Return CType(Getter("NominationEndDate"), DateTime)
      End Get
      Set
        Setter("NominationEndDate", Value)
      End Set
    End Property
    ''' <summary>
    ''' Indicates Nominations are Web Enabled
    ''' </summary>
    Public Overridable Property WebEnabledFlag() As Boolean Implements CALNENIX.API.AwardInfo.IAwardProgram.WebEnabledFlag
      Get
        Return CType(Getter("WebEnabledFlag"), Boolean)
      End Get
      Set
        Setter("WebEnabledFlag", Value)
      End Set
    End Property
    ''' <summary>
    ''' Date Award Starts displaying on Web
    ''' </summary>
    Public Overridable Property WebDisplayBeginDate() As DateTime Implements CALNENIX.API.AwardInfo.IAwardProgram.WebDisplayBeginDate
      Get
        Return CType(Getter("WebDisplayBeginDate"), DateTime)
      End Get
      Set
        Setter("WebDisplayBeginDate", Value)
      End Set
    End Property
    ''' <summary>
    ''' Date Award Stops displaying on Web
    ''' </summary>
    Public Overridable Property WebDisplayEndDate() As DateTime Implements CALNENIX.API.AwardInfo.IAwardProgram.WebDisplayEndDate
      Get
        Return CType(Getter("WebDisplayEndDate"), DateTime)
      End Get
      Set
        Setter("WebDisplayEndDate", Value)
      End Set
    End Property
    ''' <summary>
    ''' Date Decision is Final
    ''' </summary>
    Public Overridable Property DecisionDate() As DateTime Implements CALNENIX.API.AwardInfo.IAwardProgram.DecisionDate
      Get
        Return CType(Getter("DecisionDate"), DateTime)
      End Get
      Set
        Setter("DecisionDate", Value)
      End Set
    End Property
    ''' <summary>
    ''' Max Number of Nominees
    ''' </summary>
    Public Overridable Property MaximumNominees() As Int32 Implements CALNENIX.API.AwardInfo.IAwardProgram.MaximumNominees
      Get
        Return CType(Getter("MaximumNominees"), Int32)
      End Get
      Set
        Setter("MaximumNominees", Value)
      End Set
    End Property
    ''' <summary>
    ''' Comments for Award
    ''' </summary>
    Public Overridable Property AwardComments() As String Implements CALNENIX.API.AwardInfo.IAwardProgram.AwardComments
      Get
        Return CType(Getter("AwardComments"), String)
      End Get
      Set
        Setter("AwardComments", Value)
      End Set
    End Property
    ''' <summary>
    ''' Added By User Id
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AwardInfo.IAwardProgram.AddedBy
      Get
        ' There is no setter, so AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId can
        ' change only through the field store, never through this class's properties.
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property
    ''' <summary>
    ''' Date Record was added
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.AwardInfo.IAwardProgram.AddedOn
      Get
        Return CType(Getter("AddedOn"), DateTime)
      End Get
    End Property
    ''' <summary>
    ''' Last User to Change Record
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AwardInfo.IAwardProgram.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property
    ''' <summary>
    ''' Date Last Changed
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.AwardInfo.IAwardProgram.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), DateTime)
      End Get
    End Property
    ''' <summary>
    ''' Concurrency Identifier
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AwardInfo.IAwardProgram.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property
    ''' <summary>
    ''' Conditions that are required to be met for this Award Category Code
    ''' </summary>
    Public Overridable ReadOnly Property Conditions() As CALNENIX.API.AwardInfo.IAwardProgramConditions Implements CALNENIX.API.AwardInfo.IAwardProgram.Conditions
      Get
        ' The related lists have getters only, so this class never replaces a collection object.
        ' Callers work with the instance Getter returns.
        Return CType(Getter("Conditions"), CALNENIX.API.AwardInfo.IAwardProgramConditions)
      End Get
    End Property
    ''' <summary>
    ''' Questions that make up the Award Program
    ''' </summary>
    Public Overridable ReadOnly Property Questions() As CALNENIX.API.AwardInfo.IAwardProgramQuestions Implements CALNENIX.API.AwardInfo.IAwardProgram.Questions
      Get
        Return CType(Getter("Questions"), CALNENIX.API.AwardInfo.IAwardProgramQuestions)
      End Get
    End Property
    ''' <summary>
    ''' Associated Documents
    ''' </summary>
    Public Overridable ReadOnly Property Documents() As CALNENIX.API.AwardInfo.IAwardProgramDocuments Implements CALNENIX.API.AwardInfo.IAwardProgram.Documents
      Get
        Return CType(Getter("Documents"), CALNENIX.API.AwardInfo.IAwardProgramDocuments)
      End Get
    End Property
    ''' <summary>
    ''' Reviewers on the Award
    ''' </summary>
    Public Overridable ReadOnly Property Reviewers() As CALNENIX.API.AwardInfo.IAwardProgramReviewers Implements CALNENIX.API.AwardInfo.IAwardProgram.Reviewers
      Get
        Return CType(Getter("Reviewers"), CALNENIX.API.AwardInfo.IAwardProgramReviewers)
      End Get
    End Property
    Public Overridable ReadOnly Property Recognitions() As CALNENIX.API.AwardInfo.IAwardProgramRecognitions Implements CALNENIX.API.AwardInfo.IAwardProgram.Recognitions
      Get
        Return CType(Getter("Recognitions"), CALNENIX.API.AwardInfo.IAwardProgramRecognitions)
      End Get
    End Property
    Public Overridable ReadOnly Property Sponsors() As CALNENIX.API.AwardInfo.IAwardProgramSponsors Implements CALNENIX.API.AwardInfo.IAwardProgram.Sponsors
      Get
        Return CType(Getter("Sponsors"), CALNENIX.API.AwardInfo.IAwardProgramSponsors)
      End Get
    End Property
    ''' <summary>
    ''' This view is used to allow ad-hoc joins when building the nomination UI grid
    ''' </summary>
    Public Overridable ReadOnly Property NomineeNominationViewList() As CALNENIX.API.AwardInfo.IAwardNomineeNominationViewList Implements CALNENIX.API.AwardInfo.IAwardProgram.NomineeNominationViewList
      Get
        Return CType(Getter("NomineeNominationViewList"), CALNENIX.API.AwardInfo.IAwardNomineeNominationViewList)
      End Get
    End Property
    ''' <summary>
    ''' Nominee
    ''' </summary>
    Public Overridable ReadOnly Property Nominees() As CALNENIX.API.AwardInfo.IAwardNominees Implements CALNENIX.API.AwardInfo.IAwardProgram.Nominees
      Get
        Return CType(Getter("Nominees"), CALNENIX.API.AwardInfo.IAwardNominees)
      End Get
    End Property
    ''' <summary>
    ''' This is backed by a plain field, not the store, and is not in the bindable list. It holds
    ''' whatever the last caller assigned and reads 0 until then.
    ''' </summary>
    Public Overridable Property NominationsReceived() As Int32 Implements CALNENIX.API.AwardInfo.IAwardProgram.NominationsReceived
      Get
        Return _NominationsReceived
      End Get
      Set
        _NominationsReceived = Value
      End Set
    End Property
    ''' <summary>
    ''' Staff Contact
    ''' </summary>
    Public Overridable ReadOnly Property StaffContact() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser Implements CALNENIX.API.AwardInfo.IAwardProgram.StaffContact
      Get
        Return CType(Getter("StaffContact"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
      End Get
    End Property
    ''' <summary>
    ''' Customer
    ''' </summary>
    Public Overridable ReadOnly Property OversightCommittee() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AwardInfo.IAwardProgram.OversightCommittee
      Get
        Return CType(Getter("OversightCommittee"), CALNENIX.API.CustomerInfo.ICustomer)
      End Get
    End Property
    ''' <summary>
    ''' This is backed by a plain field, so it is Nothing until a caller assigns a collection.
    ''' </summary>
    Public Overridable Property CustomersCollection() As CALNENIX.API.CustomerInfo.ICustomers Implements CALNENIX.API.AwardInfo.IAwardProgram.CustomersCollection
      Get
        Return _CustomersCollection
      End Get
      Set
        _CustomersCollection = Value
      End Set
    End Property
    ''' <summary>
    ''' NewCustomerMasterCustomerId and NewCustomerSubCustomerId are separate fields. Setting one
    ''' never changes the other, so callers must set them as a pair.
    ''' </summary>
    Public Overridable Property NewCustomerMasterCustomerId() As String Implements CALNENIX.API.AwardInfo.IAwardProgram.NewCustomerMasterCustomerId
      Get
        Return _NewCustomerMasterCustomerId
      End Get
      Set
        _NewCustomerMasterCustomerId = Value
      End Set
    End Property
    Public Overridable Property NewCustomerSubCustomerId() As Int32 Implements CALNENIX.API.AwardInfo.IAwardProgram.NewCustomerSubCustomerId
      Get
        Return _NewCustomerSubCustomerId
      End Get
      Set
        _NewCustomerSubCustomerId = Value
      End Set
    End Property
    ''' <summary>
    ''' Award Program Id (Automatically Generated based on Award)
    ''' </summary>
    Public Overridable Property AwardProgramId() As Long Implements CALNENIX.API.AwardInfo.IAwardProgram.AwardProgramId
      Get
        Return CType(Getter("AwardProgramId"), Long)
      End Get
      Set
        Setter("AwardProgramId", Value)
      End Set
    End Property
    ''' <summary>
    ''' The date the award is given to the nominee.
    ''' </summary>
    Public Overridable Property AwardDate() As DateTime Implements CALNENIX.API.AwardInfo.IAwardProgram.AwardDate
      Get
        Return CType(Getter("AwardDate"), DateTime)
      End Get
      Set
        Setter("AwardDate", Value)
      End Set
    End Property
    ''' <summary>
    ''' This is a 1:M with award category (main) code.  It provides the ability to add sub-codes to the Award Categories for more detail.
    ''' </summary>
    Public Overridable Property AwardCategorySubCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AwardInfo.IAwardProgram.AwardCategorySubCode
      Get
        Return CType(Getter("AwardCategorySubCode"), CALNENIX.API.Core.ICode)
      End Get
      Set
        Setter("AwardCategorySubCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' This is a 1:M with award category (main) code.  It provides the ability to add sub-codes to the Award Categories for more detail.
    ''' </summary>
    Public Property AwardCategorySubCodeString() As String
      Get
        ' This shares the stored AwardCategorySubCode field with the typed property.
        Return CType(Getter("AwardCategorySubCode", True), String)
      End Get
      Set
        ' Same rule as AwardCategoryCodeString: AwardCategorySubCode must already hold a code
        ' object, since its List is used for the lookup.
        AwardCategorySubCode = AwardCategorySubCode.List(Value).ToCodeObject
      End Set
    End Property
    ''' <summary>
    ''' Determines the ultimate winner of an award, whether its a member, or an organization. 
    ''' </summary>
    Public Overridable Property AwardWinnerTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AwardInfo.IAwardProgram.AwardWinnerTypeCode
      Get
        Return CType(Getter("AwardWinnerTypeCode"), CALNENIX.API.Core.ICode)
      End Get
      Set
        Setter("AwardWinnerTypeCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Determines the ultimate winner of an award, whether its a member, or an organization. 
    ''' </summary>
    Public Property AwardWinnerTypeCodeString() As String
      Get
        ' This shares the stored AwardWinnerTypeCode field with the typed property.
        Return CType(Getter("AwardWinnerTypeCode", True), String)
      End Get
      Set
        ' Same rule: AwardWinnerTypeCode must not be Nothing here, since its List is used for the
        ' lookup.
        AwardWinnerTypeCode = AwardWinnerTypeCode.List(Value).ToCodeObject
      End Set
    End Property
    ''' <summary>
    ''' Indicates that the nominee must be a member.
    ''' </summary>
    Public Overridable Property NomineeMustBeMemberFlag() As Boolean Implements CALNENIX.API.AwardInfo.IAwardProgram.NomineeMustBeMemberFlag
      Get
        Return CType(Getter("NomineeMustBeMemberFlag"), Boolean)
      End Get
      Set
        Setter("NomineeMustBeMemberFlag", Value)
      End Set
    End Property
    ''' <summary>
    ''' Date when the review stage is complete.
    ''' </summary>
    Public Overridable Property InterimDecisionDate() As DateTime Implements CALNENIX.API.AwardInfo.IAwardProgram.InterimDecisionDate
      Get
        Return CType(Getter("InterimDecisionDate"), DateTime)
      End Get
      Set
        Setter("InterimDecisionDate", Value)
      End Set
    End Property
    ''' <summary>
    ''' This stored proc is used for Award Programs, so that a custom stored proc can run a validation for a specific award type.
    ''' </summary>
    Public Overridable Property NomineeValidationStoredProcedure() As String Implements CALNENIX.API.AwardInfo.IAwardProgram.NomineeValidationStoredProcedure
      Get
        Return CType(Getter("NomineeValidationStoredProcedure"), String)
      End Get
      Set
        Setter("NomineeValidationStoredProcedure", Value)
      End Set
    End Property
    ''' <summary>
    ''' Indicates payment is required when setting up an Award Program.
    ''' </summary>
    Public Overridable Property PaymentRequiredFlag() As Boolean Implements CALNENIX.API.AwardInfo.IAwardProgram.PaymentRequiredFlag
      Get
        Return CType(Getter("PaymentRequiredFlag"), Boolean)
      End Get
      Set
        Setter("PaymentRequiredFlag", Value)
      End Set
    End Property
    ''' <summary>
    ''' Stores the product Id indicating what product relates to the specific award program.
    ''' </summary>
    Public Overridable Property ProductId() As Long Implements CALNENIX.API.AwardInfo.IAwardProgram.ProductId
      Get
        Return CType(Getter("ProductId"), Long)
      End Get
      Set
        Setter("ProductId", Value)
      End Set
    End Property
    ''' <summary>
    ''' Indicates that if a point of contact is used for the award program, it will display on the web.
    ''' </summary>
    Public Overridable Property UsePointOfContactFlag() As Boolean Implements CALNENIX.API.AwardInfo.IAwardProgram.UsePointOfContactFlag
      Get
        Return CType(Getter("UsePointOfContactFlag"), Boolean)
      End Get
      Set
        Setter("UsePointOfContactFlag", Value)
      End Set
    End Property
    ''' <summary>
    ''' This is an HTML field that will contain static information that is formattable with a rich text editor.
    ''' </summary>
    Public Overridable Property NominatorInstructions() As String Implements CALNENIX.API.AwardInfo.IAwardProgram.NominatorInstructions
      Get
        Return CType(Getter("NominatorInstructions"), String)
      End Get
      Set
        Setter("NominatorInstructions", Value)
      End Set
    End Property
    ''' <summary>
    ''' This is an HTML field that will contain static information that is formattable with a rich text editor.
    ''' </summary>
    Public Overridable Property NominatorDraftInstructions() As String Implements CALNENIX.API.AwardInfo.IAwardProgram.NominatorDraftInstructions
      Get
        Return CType(Getter("NominatorDraftInstructions"), String)
      End Get
      Set
        Setter("NominatorDraftInstructions", Value)
      End Set
    End Property
    ''' <summary>
    ''' This is an HTML field that will contain static information that is formattable with a rich text editor.
    ''' </summary>
    Public Overridable Property ReviewerInstructions() As String Implements CALNENIX.API.AwardInfo.IAwardProgram.ReviewerInstructions
      Get
        Return CType(Getter("ReviewerInstructions"), String)
      End Get
      Set
        Setter("ReviewerInstructions", Value)
      End Set
    End Property
    ''' <summary>
    ''' Conditions are configurable phrases at the bottom of a nomination that the nominator must check to proceed with the nomination.
    ''' </summary>
    Public Overridable Property ConditionHeader() As String Implements CALNENIX.API.AwardInfo.IAwardProgram.ConditionHeader
      Get
        Return CType(Getter("ConditionHeader"), String)
      End Get
      Set
        Setter("ConditionHeader", Value)
      End Set
    End Property
    ''' <summary>
    ''' ReviewerType is held in a field, not the store, and starts as Nothing. Unlike the stored
    ''' code properties, it has no String companion.
    ''' </summary>
    Public Overridable Property ReviewerType() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AwardInfo.IAwardProgram.ReviewerType
      Get
        Return _ReviewerType
      End Get
      Set
        _ReviewerType = Value
      End Set
    End Property
    ''' <summary>
    ''' Total Number of Nominees found based on Award
    ''' </summary>
    Public Overridable Property TotalNominees() As Int32 Implements CALNENIX.API.AwardInfo.IAwardProgram.TotalNominees
      Get
        ' This is not computed here. It holds whatever count a caller assigned, reads 0 until
        ' then, and is separate from GetNomineesCount.
        Return _TotalNominees
      End Get
      Set
        _TotalNominees = Value
      End Set
    End Property
    ''' <summary>
    ''' Associated Award Program Master
    ''' </summary>
    Public Overridable ReadOnly Property AwardProgramMaster() As CALNENIX.API.AwardInfo.IAwardProgramMaster Implements CALNENIX.API.AwardInfo.IAwardProgram.AwardProgramMaster
      Get
        Return CType(Getter("AwardProgramMaster"), CALNENIX.API.AwardInfo.IAwardProgramMaster)
      End Get
    End Property
    ''' <summary>
    ''' This is the Nomination Fee Product that is to be assessed.
    ''' </summary>
    Public Overridable ReadOnly Property NominationFeeProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.AwardInfo.IAwardProgram.NominationFeeProductInfo
      Get
        Return CType(Getter("NominationFeeProductInfo"), CALNENIX.API.ProductInfo.IProduct)
      End Get
    End Property
    ''' <summary>
    ''' Review Process List
    ''' </summary>
    Public Overridable ReadOnly Property ReviewProcessList() As CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcessList Implements CALNENIX.API.AwardInfo.IAwardProgram.ReviewProcessList
      Get
        Return CType(Getter("ReviewProcessList"), CALNENIX.API.AwardInfo.IAwardProgramAwardReviewProcessList)
      End Get
    End Property
    ''' <summary>
    ''' Indicates that the nominee can be a previous winner of this award program.
    ''' </summary>
    Public Overridable Property NomineeCanBePreviousWinnerFlag() As Boolean Implements CALNENIX.API.AwardInfo.IAwardProgram.NomineeCanBePreviousWinnerFlag
      Get
        Return CType(Getter("NomineeCanBePreviousWinnerFlag"), Boolean)
      End Get
      Set
        Setter("NomineeCanBePreviousWinnerFlag", Value)
      End Set
    End Property
    ''' <summary>
    ''' There is no setter, so only code that can reach the Friend field can change this. It returns
    ''' Nothing until that happens.
    ''' </summary>
    Public Overridable ReadOnly Property ReviewStageCodeListForIndividual() As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.AwardInfo.IAwardProgram.ReviewStageCodeListForIndividual
      Get
        Return _ReviewStageCodeListForIndividual
      End Get
    End Property
    ''' <summary>
    ''' Nominee Recognition Link
    ''' </summary>
    Public Overridable ReadOnly Property NomineeRecognitions() As CALNENIX.API.AwardInfo.IAwardNomineeRecognitions Implements CALNENIX.API.AwardInfo.IAwardProgram.NomineeRecognitions
      Get
        Return CType(Getter("NomineeRecognitions"), CALNENIX.API.AwardInfo.IAwardNomineeRecognitions)
      End Get
    End Property
    ''' <summary>
    ''' Award Scoring Questions
    ''' </summary>
    Public Overridable ReadOnly Property AwardScoringQuestions() As CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestions Implements CALNENIX.API.AwardInfo.IAwardProgram.AwardScoringQuestions
      Get
        Return CType(Getter("AwardScoringQuestions"), CALNENIX.API.AwardInfo.IAwardProgramAwardScoringQuestions)
      End Get
    End Property
    ''' <summary>
    ''' File Link
    ''' </summary>
    Public Overridable ReadOnly Property Files() As CALNENIX.API.AwardInfo.IAwardProgramFiles Implements CALNENIX.API.AwardInfo.IAwardProgram.Files
      Get
        Return CType(Getter("Files"), CALNENIX.API.AwardInfo.IAwardProgramFiles)
      End Get
    End Property
    ''' <summary>
    ''' Link Link
    ''' </summary>
    Public Overridable ReadOnly Property Links() As CALNENIX.API.AwardInfo.IAwardProgramLinks Implements CALNENIX.API.AwardInfo.IAwardProgram.Links
      Get
        Return CType(Getter("Links"), CALNENIX.API.AwardInfo.IAwardProgramLinks)
      End Get
    End Property
    ''' <summary>
    '''  AddAwardedToAndSave is not implemeted in the generated layer.  Please use the base layer method.
    ''' </summary>
    Public Overridable Overloads Sub AddAwardedToAndSave(NomineeCustomerId As String, NomineeSubCustomerId As Int32, RecognitionLevel As String, NomineeId As Long) Implements CALNENIX.API.AwardInfo.IAwardProgram.AddAwardedToAndSave
      ' At this level these members always throw NotImplementedException. They are Overridable so
      ' a derived type can supply the behaviour. Any call that reaches this implementation fails,
      ' including a call made through IAwardProgram.
      Throw New System.NotImplementedException(" AddAwardedToAndSave is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
    ''' <summary>
    '''  AddAwardedToAndSave is not implemeted in the generated layer.  Please use the base layer method.
    ''' </summary>
    Public Overridable Overloads Sub AddAwardedToAndSave(NomineeCustomerId As String, NomineeSubCustomerId As Int32, RecognitionLevel As String) Implements CALNENIX.API.AwardInfo.IAwardProgram.AddAwardedToAndSave
      ' This overload omits NomineeId and throws the same way.
      Throw New System.NotImplementedException(" AddAwardedToAndSave is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
    ''' <summary>
    '''  CreateNewNomination is not implemeted in the generated layer.  Please use the base layer method.
    ''' </summary>
    Public Overridable Overloads Function CreateNewNomination(NomineeMasterCustomerId As String, NomineeSubCustomerId As Int32, NominatorMasterCustomerId As String, NominatorSubCustomerId As Int32) As String Implements CALNENIX.API.AwardInfo.IAwardProgram.CreateNewNomination
      ' This is declared to return String, but at this level it never returns.
      Throw New System.NotImplementedException(" CreateNewNomination is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    ''' <summary>
    '''  CanCopyReviewers is not implemeted in the generated layer.  Please use the base layer method.
    ''' </summary>
    Public Overridable Overloads Function CanCopyReviewers(ReviewStageFrom As String, ReviewStageTo As String) As Boolean Implements CALNENIX.API.AwardInfo.IAwardProgram.CanCopyReviewers
      Throw New System.NotImplementedException(" CanCopyReviewers is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    ''' <summary>
    '''  AddReviewerToProcessStage is not implemeted in the generated layer.  Please use the base layer method.
    ''' </summary>
    Public Overridable Overloads Function AddReviewerToProcessStage(TargetReviewStage As String, MasterCustomerId As String, SubCustomerId As Int32) As Boolean Implements CALNENIX.API.AwardInfo.IAwardProgram.AddReviewerToProcessStage
      Throw New System.NotImplementedException(" AddReviewerToProcessStage is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    ''' <summary>
    '''  GetNomineesCount is not implemeted in the generated layer.  Please use the base layer method.
    ''' </summary>
    Public Overridable Overloads Function GetNomineesCount() As Int32 Implements CALNENIX.API.AwardInfo.IAwardProgram.GetNomineesCount
      Throw New System.NotImplementedException(" GetNomineesCount is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    ''' <summary>
    ''' Property Descriptors
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' VB declares the upper bound, not the length, so Properties(42) holds 43 names at indexes 0
      ' through 42. Adding a field to the list means raising this bound and appending the next
      ' index.
      Dim Properties(42) As String
      ' One element, index 0, for the single Bindable filter set below.
      Dim Attributes(0) As Attribute
      Dim MyPropertyDescriptorCollection As System.ComponentModel.PropertyDescriptorCollection
      ' The order of these assignments is the order Sort puts first in the returned collection, so
      ' it fixes the display order of the fields.
      Properties(0) = "OrganizationId"
      Properties(1) = "OrganizationUnitId"
      Properties(2) = "AwardId"
      Properties(3) = "AwardCode"
      Properties(4) = "AwardName"
      Properties(5) = "AwardDescription"
      Properties(6) = "AwardCategoryCode"
      Properties(7) = "AwardYear"
      Properties(8) = "ActiveFlag"
      Properties(9) = "OversightCommitteeId"
      Properties(10) = "OversightCommitteeSubId"
      Properties(11) = "StaffContactId"
      Properties(12) = "NominationRequiredFlag"
      Properties(13) = "CanSelfNominateFlag"
      Properties(14) = "SponsoredAwardFlag"
      Properties(15) = "NominationBeginDate"
      Properties(16) = "NominationEndDate"
      Properties(17) = "WebEnabledFlag"
      Properties(18) = "WebDisplayBeginDate"
      Properties(19) = "WebDisplayEndDate"
      Properties(20) = "DecisionDate"
      Properties(21) = "MaximumNominees"
      Properties(22) = "AwardComments"
      Properties(23) = "AddedBy"
      Properties(24) = "AddedOn"
      Properties(25) = "ChangedBy"
      Properties(26) = "ChangedOn"
      Properties(27) = "ConcurrencyId"
      ' Array index decides position, not the order the properties are declared in. That is why
      ' AwardProgramId follows ConcurrencyId here.
      Properties(28) = "AwardProgramId"
      Properties(29) = "AwardDate"
      Properties(30) = "AwardCategorySubCode"
      Properties(31) = "AwardWinnerTypeCode"
      Properties(32) = "NomineeMustBeMemberFlag"
      Properties(33) = "InterimDecisionDate"
      Properties(34) = "NomineeValidationStoredProcedure"
      Properties(35) = "PaymentRequiredFlag"
      Properties(36) = "ProductId"
      Properties(37) = "UsePointOfContactFlag"
      Properties(38) = "NominatorInstructions"
      Properties(39) = "NominatorDraftInstructions"
      Properties(40) = "ReviewerInstructions"
      Properties(41) = "ConditionHeader"
      Properties(42) = "NomineeCanBePreviousWinnerFlag"
      ' The lookup below is filtered on Bindable(True).
      Attributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' Descriptors come from the type GetAPITypeForInterface returns for IAwardProgram, not from
      ' AwardProgram directly.
      MyPropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardProgram)), Attributes)
      ' PropertyDescriptorCollection.Sort with a name array returns a new collection. The named
      ' properties come first, in array order, and any others follow in the default alphabetical
      ' order. For example, with A and C listed and B and D not listed, the result is A, C, B, D.
      Return MyPropertyDescriptorCollection.Sort(Properties)
    End Function
  End Class
End Namespace

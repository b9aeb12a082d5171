' Exposes one application question record as a typed object whose properties read and write named
' fields through the Getter and Setter helpers, with the field name as the key. Each code-valued
' field comes in a pair: an ICode property that stores the whole code object, and a String
' companion that reads the same field in text form and, when set, looks the text up in the current
' code's list. The constructors only forward to the base class, for an empty object, one owned by
' a container, one wrapping a DataRow, one built on a schema, or one being deserialized.
' PropertyDescriptors hands data-bound views the bindable properties in a fixed display order.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core

Namespace ApplicationInfo

    ''' <summary>
    ''' The Serializable attribute and the (info, context) constructor let instances pass through
    ''' .NET runtime serialization, and the Description attribute gives component-model tools a
    ''' readable caption.
    ''' </summary>
    <Serializable()>
    <System.ComponentModel.Description("Application Question")>
    Public Class ApplicationQuestion
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Wraps an existing DataRow together with the container it belongs to, and leaves all
        ''' loading work to the base constructor.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' This is the deserialization constructor of the ISerializable pattern, and the field
        ''' values are restored from info by the base.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Names ApplicationQuestions as the collection type that holds this kind of item.
                Return GetType(ApplicationQuestions)
            End Get
        End Property

#Region " Questions' properties "

        ''' <summary>
        ''' Gets or sets the Application Question Id.
        ''' </summary>
        Public Overridable Property ApplicationQuestionId As Long Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.ApplicationQuestionId
            Get
                ' Getter returns an untyped value and CType converts it to Long, so a Nothing
                ' value reads as 0 and a value that cannot be converted raises
                ' InvalidCastException.
                Return CType(Getter("ApplicationQuestionId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ApplicationQuestionId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Application Question Code.
        ''' </summary>
        Public Overridable Property ApplicationQuestionCode As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.ApplicationQuestionCode
            Get
                Return CType(Getter("ApplicationQuestionCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ApplicationQuestionCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Identifies the owning organization. 
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Identifies the owning unit. 
        ''' </summary>
        Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Text of the Question. 
        ''' </summary>
        Public Overridable Property QuestionText() As String Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.QuestionText
            Get
                Return CType(Getter("QuestionText"), String)
            End Get
            Set(ByVal Value As String)
                Setter("QuestionText", Value)
            End Set
        End Property

        Public Overridable Property SortOrder() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.SortOrder
            Get
                ' SortOrder is read the same way as the Id, as a Long, so a Nothing value reads as
                ' 0.
                Return CType(Getter("SortOrder"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("SortOrder", Value)
            End Set
        End Property

        ''' <summary>
        ''' Defines the question category for filtering questions pertaining to 
        ''' administrative properties
        ''' </summary>
        Public Overridable Property QuestionCategoryCode() As ICode Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.QuestionCategoryCode
            Get
                ' The stored value is cast to ICode, and the setter keeps the whole code object
                ' rather than its text.
                Return CType(Getter("QuestionCategoryCode"), ICode)
            End Get
            Set(ByVal value As ICode)
                Setter("QuestionCategoryCode", value)
            End Set
        End Property

        Public Property QuestionCategoryCodeString() As String Implements IApplicationQuestion.QuestionCategoryCodeString
            Get
                ' Passing True as the second Getter argument and casting the result to String
                ' gives the text form of the QuestionCategoryCode field, not the ICode object.
                Return CType(Getter("QuestionCategoryCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Looks Value up in the List of the code currently held and stores that entry's
                ' code object. The property must already hold a code before a string is assigned,
                ' because that code's List drives the lookup. What happens with text that is not
                ' in the list is decided by List.Item.
                QuestionCategoryCode = QuestionCategoryCode.List.Item(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Defines the answer data type.
        ''' </summary>
        Public Overridable Property AnswerTypeCode() As ICode Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.AnswerTypeCode
            Get
                Return CType(Getter("AnswerTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AnswerTypeCode", Value)
            End Set
        End Property

        Public Property AnswerTypeCodeString() As String Implements IApplicationQuestion.AnswerTypeCodeString
            Get
                Return CType(Getter("AnswerTypeCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Uses the same lookup as QuestionCategoryCodeString, here against the list of the
                ' current AnswerTypeCode, which must therefore not be Nothing.
                AnswerTypeCode = AnswerTypeCode.List.Item(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Used to specify validation rules for answer but not applicable to text answers. 
        ''' </summary>
        Public Overridable Property AnswerValidationCode() As ICode Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.AnswerValidationCode
            Get
                Return CType(Getter("AnswerValidationCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AnswerValidationCode", Value)
            End Set
        End Property

        Public Property AnswerValidationCodeString() As String Implements IApplicationQuestion.AnswerValidationCodeString
            Get
                Return CType(Getter("AnswerValidationCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Looks the text up in the list of the current AnswerValidationCode, so a
                ' validation code has to be set before its string form can be assigned.
                AnswerValidationCode = AnswerValidationCode.List.Item(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Date on which the question becomes active.
        ''' </summary>
        Public Overridable Property StartDate() As Date _
            Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.StartDate
            Get
                ' CType turns a Nothing value into Date.MinValue, so an unset start date cannot be
                ' told apart from that date through this property.
                Return CType(Getter("StartDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("StartDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Date on which the question will no longer be used. 
        ''' </summary>
        Public Overridable Property EndDate() As Date _
            Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.EndDate
            Get
                ' Like StartDate, a Nothing value here reads as Date.MinValue.
                Return CType(Getter("EndDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("EndDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Active flag indicates if the question is intended to be used in a specific application.
        ''' </summary>
        Public Overridable ReadOnly Property ActiveFlag() As Boolean _
            Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.ActiveFlag
            Get
                ' The flag has no setter, so code using this class cannot change it through the
                ' property.
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
        End Property

        ''' <summary>
        ''' Answer Required Flag indicates if the (user) answer is required for the (user) to proceed.
        ''' </summary>
        Public Overridable Property AnswerRequiredFlag() As Boolean _
            Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.AnswerRequiredFlag
            Get
                Return CType(Getter("AnswerRequiredFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("AnswerRequiredFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Property indicating the default answer Subcode. 
        ''' </summary>
        Public Overridable Property DefaultAnswerSubcode() As ICode Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.DefaultAnswerSubcode
            Get
                Return CType(Getter("DefaultAnswerSubcode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("DefaultAnswerSubcode", Value)
            End Set
        End Property

        Public Property DefaultAnswerSubcodeString() As String Implements IApplicationQuestion.DefaultAnswerSubcodeString
            Get
                Return CType(Getter("DefaultAnswerSubcode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Looks the text up in the list of the current DefaultAnswerSubcode, which must
                ' already hold a code.
                DefaultAnswerSubcode = DefaultAnswerSubcode.List.Item(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Multiple Response Flag indicates if the user may select more than one answer.
        ''' </summary>
        Public Overridable Property AllowMultipleAnswersFlag() As Boolean _
            Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.AllowMultipleAnswersFlag
            Get
                Return CType(Getter("AllowMultipleAnswersFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("AllowMultipleAnswersFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' User who created the record.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String _
            Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.AddedBy
            Get
                ' The audit fields from AddedBy through ConcurrencyId have getters only, so
                ' callers can read them but not assign them through this class.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Date on which the record was created.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As Date _
            Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' User who last modified the record.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedBy() As String _
            Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Date on which the record was last modified.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedOn() As Date _
            Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Concurrency Id for tracking.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As String Implements IApplicationQuestion.ConcurrencyId
            Get
                ' ConcurrencyId is exposed as a String and is cast from whatever Getter returns.
                Return CType(Getter("ConcurrencyId"), String)
            End Get
        End Property

        ''' <summary>
        '''Subsystem Code
        ''' </summary>
        Public Overridable Property Subsystem() As ICode Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.Subsystem
            Get
                Return CType(Getter("Subsystem"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("Subsystem", Value)
            End Set
        End Property

        Public Property SubsystemString() As String Implements IApplicationQuestion.SubsystemString
            Get
                Return CType(Getter("Subsystem", True), String)
            End Get
            Set(ByVal Value As String)
                ' Looks the text up in the list of the current Subsystem code, so Subsystem must
                ' be set first.
                Subsystem = Subsystem.List.Item(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable ReadOnly Property QuestionProduct() As CALNENIX.API.ApplicationInfo.IApplicationProductQuestions Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.QuestionProduct
            Get
                ' Returns the Getter result without an explicit cast, so the conversion to
                ' IApplicationProductQuestions happens implicitly at run time.
                Return Getter("QuestionProduct")
            End Get
        End Property

        ''' <summary>
        ''' Presentation Code. 
        ''' </summary>
        Public Overridable Property PresentationCode() As ICode Implements CALNENIX.API.ApplicationInfo.IApplicationQuestion.PresentationCode
            Get
                Return CType(Getter("PresentationCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("PresentationCode", Value)
            End Set
        End Property

        Public Property PresentationCodeString() As String Implements IApplicationQuestion.PresentationCodeString
            Get
                Return CType(Getter("PresentationCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Looks the text up in the list of the current PresentationCode, which must
                ' already hold a code.
                PresentationCode = PresentationCode.List.Item(Value).ToCodeObject()
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Builds the descriptor set that data binding uses for this type: the properties of the
        ''' API type registered for IApplicationQuestion that carry BindableAttribute(True), ordered
        ''' by the name list below.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' This one-element array is the attribute filter passed to the property lookup.
            Dim roAttr(0) As Attribute

            ' An upper bound of 21 gives 22 slots, one for each name assigned below. Adding a name
            ' at index 22 without raising the bound throws IndexOutOfRangeException.
            Dim sortedProperties(21) As String

            sortedProperties(0) = "ApplicationQuestionId"
            sortedProperties(1) = "ApplicationQuestionCode"
            sortedProperties(2) = "OrganizationId"
            sortedProperties(3) = "OrganizationUnitId"
            sortedProperties(4) = "QuestionText"
            sortedProperties(5) = "SortOrder"
            sortedProperties(6) = "QuestionCategoryCode"
            sortedProperties(7) = "AnswerTypeCode"
            sortedProperties(8) = "AnswerValidationCode"
            sortedProperties(9) = "StartDate"
            sortedProperties(10) = "EndDate"
            sortedProperties(11) = "ActiveFlag"
            sortedProperties(12) = "AnswerRequiredFlag"
            sortedProperties(13) = "DefaultAnswerSubcode"
            sortedProperties(14) = "AllowMultipleAnswersFlag"
            sortedProperties(15) = "AddedBy"
            sortedProperties(16) = "AddedOn"
            sortedProperties(17) = "ChangedBy"
            sortedProperties(18) = "ChangedOn"
            sortedProperties(19) = "ConcurrencyId"
            sortedProperties(20) = "Subsystem"
            sortedProperties(21) = "PresentationCode"

            roAttr(0) = New System.ComponentModel.BindableAttribute(True)

            ' App maps the interface to its concrete API type, and TypeCache returns that type's
            ' properties that match the Bindable filter.
            Dim tProperties As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(
               App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationQuestion)), roAttr)

            ' PropertyDescriptorCollection.Sort puts the listed names first, in array order (for
            ' example ApplicationQuestionId comes first and SortOrder sixth). Any other property
            ' that passed the filter, such as a String companion or QuestionProduct, follows in
            ' the collection's default alphabetical order.
            Return tProperties.Sort(sortedProperties)
        End Function

    End Class

End Namespace

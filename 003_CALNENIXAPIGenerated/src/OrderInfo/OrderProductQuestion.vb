' Represents one order product question as a business object whose typed properties pass a field
' name to the inherited getter and Setter. Code-valued fields each have an ICode property and, for
' four of them, a String companion that reads the text form and writes by looking the text up in
' the current code's list. Audit fields, the concurrency id and the linked fund-raising, product,
' option and answer objects are read-only. PropertyDescriptors gives data-binding callers the
' bindable properties in a fixed order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports Microsoft.VisualBasic

Namespace OrderInfo

    ''' <summary>
    ''' Marks the class serializable; the constructor taking SerializationInfo and StreamingContext
    ''' gives the base class the data it needs to rebuild an instance.
    ''' </summary>
    <Serializable()>
    <Description("Order Product Question")>
    Public Class OrderProductQuestion
        Inherits BusinessObject
        Implements CALNENIX.API.OrderInfo.IOrderProductQuestion

#Region "Constructors"

        ''' <summary>
        ''' Creates a standalone question with no container, leaving setup to BusinessObject.
        ''' </summary>
        Sub New()
            MyBase.new()
        End Sub

        ''' <summary>
        ''' Creates a question attached to the given collection, so the base class can associate it
        ''' with that container.
        ''' </summary>
        Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.new(Container)
        End Sub

        ''' <summary>
        ''' Creates a question that belongs to a container and is populated from an existing
        ''' DataRow, such as a row read from a table.
        ''' </summary>
        Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.new(Container, Row)
        End Sub

        ''' <summary>
        ''' Creates a question from the given schema, leaving its setup to the base class.
        ''' </summary>
        Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; the runtime calls this signature when a serialized instance
        ''' is read back, and the base class restores its state from Info.
        ''' </summary>
        Sub New(ByVal Info As Runtime.Serialization.SerializationInfo, ByVal Context As Runtime.Serialization.StreamingContext)
            MyBase.new(Info, Context)
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Tells the base class which collection type holds instances of this class, so it must
        ''' stay in step with the OrderProductQuestions class.
        ''' </summary>
        Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(OrderProductQuestions)
            End Get

        End Property
        ''' <summary>
        ''' Each typed property passes its own name as the field key; the key string must match what
        ''' the base class knows for the field, or reads and writes will not reach the right value.
        ''' </summary>
        Public Overridable Property OrderProductQuestionId() As Long Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.OrderProductQuestionId
            Get
                Return getter("OrderProductQuestionId")
            End Get
            Set(ByVal Value As Long)
                Setter("OrderProductQuestionId", Value)
            End Set
        End Property
        Public Overridable Property Subsystem() As String Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.Subsystem
            Get
                Return getter("Subsystem")
            End Get
            Set(ByVal Value As String)
                Setter("Subsystem", Value)
            End Set
        End Property
        Public Overridable Property SortOrder() As Integer Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.SortOrder
            Get
                Return getter("SortOrder")
            End Get
            Set(ByVal Value As Integer)
                Setter("SortOrder", Value)
            End Set
        End Property
        Public Overridable Property QuestionDescription() As String Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.QuestionDescription
            Get
                Return getter("QuestionDescription")
            End Get
            Set(ByVal Value As String)
                Setter("QuestionDescription", Value)
            End Set
        End Property
        Public Overridable Property QuestionCategoryCode() As ICode Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.QuestionCategoryCode
            Get
                Return getter("QuestionCategoryCode")
            End Get
            Set(ByVal Value As ICode)
                Setter("QuestionCategoryCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Text form of QuestionCategoryCode; the getter passes True as the second argument to get
        ''' the string rather than the ICode object.
        ''' </summary>
        Public Property QuestionCategoryCodeString() As String
            Get
                Return getter("QuestionCategoryCode", True)
            End Get
            Set(ByVal Value As String)
                ' Looks Value up in the List of the current QuestionCategoryCode and stores the
                ' resulting code object through the typed property, so the write still goes
                ' through Setter; the current code must therefore not be Nothing when this runs.
                QuestionCategoryCode = QuestionCategoryCode.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property QuestionTypeCode() As ICode Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.QuestionTypeCode
            Get
                Return getter("QuestionTypeCode")
            End Get
            Set(ByVal Value As ICode)
                Setter("QuestionTypeCode", Value)
            End Set
        End Property
        Public Property QuestionTypeCodeString() As String
            Get
                ' Same pattern as QuestionCategoryCodeString: the True argument selects the string
                ' form of the stored code.
                Return getter("QuestionTypeCode", True)
            End Get
            Set(ByVal Value As String)
                ' Resolves the text through the current QuestionTypeCode's List, then assigns
                ' through the typed property so the normal Setter path is used.
                QuestionTypeCode = QuestionTypeCode.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property QuestionText() As String Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.QuestionText
            Get
                Return getter("QuestionText")
            End Get
            Set(ByVal Value As String)
                Setter("QuestionText", Value)
            End Set
        End Property
        ''' <summary>
        ''' Stored as a Boolean field; callers that bind to this class see it as a plain check
        ''' value.
        ''' </summary>
        Public Overridable Property RequiredFlag() As Boolean Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.RequiredFlag
            Get
                Return getter("RequiredFlag")
            End Get
            Set(ByVal Value As Boolean)
                Setter("RequiredFlag", Value)
            End Set
        End Property
        ''' <summary>
        ''' StartDate and EndDate are passed through unchanged; no ordering between them is checked
        ''' here.
        ''' </summary>
        Public Overridable Property StartDate() As Date Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.StartDate
            Get
                Return getter("StartDate")
            End Get
            Set(ByVal Value As Date)
                Setter("StartDate", Value)
            End Set
        End Property
        Public Overridable Property EndDate() As Date Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.EndDate
            Get
                Return getter("EndDate")
            End Get
            Set(ByVal Value As Date)
                Setter("EndDate", Value)
            End Set
        End Property
        Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.ActiveFlag
            Get
                Return getter("ActiveFlag")
            End Get
            Set(ByVal Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property
        Public Overridable Property FundRaisingEventMasterId() As Long Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.FundRaisingEventMasterId
            Get
                Return getter("FundRaisingEventMasterId")
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingEventMasterId", Value)
            End Set
        End Property
        Public Overridable Property FundRaisingEventDetailId() As Long Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.FundRaisingEventDetailId
            Get
                Return getter("FundRaisingEventDetailId")
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingEventDetailId", Value)
            End Set
        End Property
        Public Overridable Property FundRaisingEventProductId() As Long Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.FundRaisingEventProductId
            Get
                Return getter("FundRaisingEventProductId")
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingEventProductId", Value)
            End Set
        End Property
        Public Overridable Property ProductId() As Long Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.ProductId
            Get
                Return getter("ProductId")
            End Get
            Set(ByVal Value As Long)
                Setter("ProductId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Audit fields have no setter, so callers can read them but cannot change them through
        ''' this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.AddedBy
            Get
                Return getter("AddedBy")
            End Get
        End Property
        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.AddedOn
            Get
                Return getter("AddedOn")
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.ChangedBy
            Get
                Return getter("ChangedBy")
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.ChangedOn
            Get
                Return getter("ChangedOn")
            End Get
        End Property
        ''' <summary>
        ''' Read-only concurrency value, exposed so callers can see it but not assign it.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.ConcurrencyId
            Get
                Return getter("ConcurrencyId")
            End Get
        End Property
        ''' <summary>
        ''' Linked objects are fetched by name through getter and exposed read-only; to change a
        ''' link, callers set the matching id property instead, such as FundRaisingEventMasterId.
        ''' </summary>
        Public Overridable ReadOnly Property FundRaisingFunctionInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventMaster Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.FundRaisingFunctionInfo
            Get
                Return getter("FundRaisingFunctionInfo")
            End Get
        End Property
        Public Overridable ReadOnly Property FundRaisingEventInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.FundRaisingEventInfo
            Get
                Return getter("FundRaisingEventInfo")
            End Get
        End Property
        Public Overridable ReadOnly Property FundRaisingEventProductInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProduct Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.FundRaisingEventProductInfo
            Get
                Return getter("FundRaisingEventProductInfo")
            End Get
        End Property
        Public Overridable ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.ProductInfo
            Get
                Return getter("ProductInfo")
            End Get
        End Property
        ''' <summary>
        ''' Child collections of options and answers for this question, returned through the
        ''' interface types and with no setter.
        ''' </summary>
        Public Overridable ReadOnly Property OrderProductQuestionOptions() As CALNENIX.API.OrderInfo.IOrderProductQuestionOptions Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.OrderProductQuestionOptions
            Get
                Return getter("OrderProductQuestionOptions")
            End Get
        End Property
        Public Overridable ReadOnly Property OrderProductQuestionAnswers() As CALNENIX.API.OrderInfo.IOrderProductQuestionAnswers Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.OrderProductQuestionAnswers
            Get
                Return getter("OrderProductQuestionAnswers")
            End Get
        End Property
        Public Overridable Property LinkApproach() As ICode Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.LinkApproach
            Get
                Return getter("LinkApproach")
            End Get
            Set(ByVal Value As ICode)
                Setter("LinkApproach", Value)
            End Set
        End Property
        ''' <summary>
        ''' String companion for LinkApproach; reading asks getter for the text form with True.
        ''' </summary>
        Public Property LinkApproachString() As String
            Get
                Return getter("LinkApproach", True)
            End Get
            Set(ByVal Value As String)
                ' Looks the text up in the current LinkApproach's code list and writes the found
                ' code back through the typed property.
                LinkApproach = LinkApproach.List(Value).ToCodeObject
            End Set
        End Property
        Public Overridable Property ResponseDataType() As ICode Implements CALNENIX.API.OrderInfo.IOrderProductQuestion.ResponseDataType
            Get
                Return getter("ResponseDataType")
            End Get
            Set(ByVal Value As ICode)
                Setter("ResponseDataType", Value)
            End Set
        End Property
        Public Property ResponseDataTypeString() As String
            Get
                ' String companion for ResponseDataType, read in text form through getter with
                ' True.
                Return getter("ResponseDataType", True)
            End Get
            Set(ByVal Value As String)
                ' Resolves the text in the current ResponseDataType's List and assigns the code
                ' object through the typed property.
                ResponseDataType = ResponseDataType.List(Value).ToCodeObject
            End Set
        End Property

#End Region

#Region "Property Descriptors"

        ''' <summary>
        ''' Builds the descriptor set used for data binding: it fetches the bindable properties of
        ''' the type App maps to the IOrderProductQuestion interface and returns them in the order
        ''' given by names.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim attrs() As Attribute
            Dim props As PropertyDescriptorCollection
            ' Upper bound 21 gives 22 slots, indexes 0 through 21; adding a name means raising
            ' this bound and filling the new slot.
            Dim names(21) As String
            ' One-element filter array, so only a single attribute is matched.
            ReDim attrs(0)
            names(0) = "OrderProductQuestionId"
            names(1) = "Subsystem"
            names(2) = "SortOrder"
            names(3) = "QuestionDescription"
            names(4) = "QuestionCategoryCode"
            names(5) = "QuestionTypeCode"
            names(6) = "QuestionText"
            names(7) = "RequiredFlag"
            names(8) = "StartDate"
            names(9) = "EndDate"
            names(10) = "ActiveFlag"
            names(11) = "FundRaisingEventMasterId"
            names(12) = "FundRaisingEventDetailId"
            names(13) = "FundRaisingEventProductId"
            names(14) = "ProductId"
            names(15) = "AddedBy"
            names(16) = "AddedOn"
            names(17) = "ChangedBy"
            names(18) = "ChangedOn"
            names(19) = "ConcurrencyId"
            names(20) = "LinkApproach"
            names(21) = "ResponseDataType"
            ' Only properties carrying Bindable(True) pass the filter.
            attrs(0) = New BindableAttribute(True)
            ' Looks up the type App maps to the interface, then asks TypeCache for that type's
            ' properties filtered by attrs.
            props = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderProductQuestion)), attrs)
            ' PropertyDescriptorCollection.Sort places the listed names first in array order, so
            ' OrderProductQuestionId comes first and ResponseDataType twenty-second. Any returned
            ' property not in names, such as QuestionTypeCodeString, follows them in the
            ' collection's default order.
            Return props.Sort(names)
        End Function

#End Region
    End Class
End Namespace

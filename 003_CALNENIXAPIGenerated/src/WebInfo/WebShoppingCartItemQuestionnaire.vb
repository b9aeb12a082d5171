' Holds one questionnaire answer tied to a web shopping cart item as a BusinessObject, with every
' value kept by the base class and reached through Getter and Setter by a string key, not by
' fields in this class. The constructors pass a container collection, an optional DataRow, a
' schema or serialization data straight to the base. Each typed property converts what Getter
' returns with CType, and RateStructureString gives a text view of the RateStructure code. The
' shared PropertyDescriptors function returns the bindable properties in a fixed order.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo

Namespace WebInfo
    ''' <summary>
    ''' The Serializable attribute goes with the SerializationInfo constructor below, which hands
    ''' the saved state back to BusinessObject.
    ''' </summary>
    <Serializable()> _
    <Description("Web Shopping Cart Item Questionnaire")> _
    Public Class WebShoppingCartItemQuestionnaire
        Inherits BusinessObject
        Implements IWebShoppingCartItemQuestionnaire

        ''' <summary>
        ''' All setup is left to the BusinessObject parameterless constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing for the row, so this call attaches the object to the collection without
        ''' any existing DataRow data.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Wraps an existing DataRow, so the property getters read that row's values through the
        ''' base Getter.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema only, with no container or row given here.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; the base class rebuilds the stored values from info.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Tells the base which collection type holds these items.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(WebShoppingCartItemQuestionnaires)
            End Get
        End Property

        ''' <summary>
        ''' Application Question ID
        ''' </summary>
        <Description("Application Question ID")> _
        Public Overridable Property ApplicationQuestionId() As Long Implements IWebShoppingCartItemQuestionnaire.ApplicationQuestionId
            Get
                ' The key string must match the name the base stores the value under; if Getter
                ' returns Nothing, CType gives 0 for a Long.
                Return CType(Getter("ApplicationQuestionId"), Long)
            End Get
            Set(ByVal Value As Long)
                ' Writes through the base Setter with the same key as the getter, so both sides
                ' must be changed together if the key ever changes.
                Setter("ApplicationQuestionId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Web Shopping Cart Item ID
        ''' </summary>
        <Description("Web Shopping Cart Item ID")> _
        Public Overridable Property WebShoppingCartItemId() As Long Implements IWebShoppingCartItemQuestionnaire.WebShoppingCartItemId
            Get
                Return CType(Getter("WebShoppingCartItemId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("WebShoppingCartItemId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Question response sequence
        ''' </summary>
        <Description("Question response sequence")> _
        Public Overridable Property QuestionResponseSeq() As Integer Implements IWebShoppingCartItemQuestionnaire.QuestionResponseSeq
            Get
                ' Integer, unlike the Long ID properties, so a value over Integer.MaxValue would
                ' fail in CType here.
                Return CType(Getter("QuestionResponseSeq"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("QuestionResponseSeq", Value)
            End Set
        End Property

        ''' <summary>
        ''' Product ID
        ''' </summary>
        <Description("Product ID")> _
        Public Overridable Property ProductId() As Long Implements IWebShoppingCartItemQuestionnaire.ProductId
            Get
                Return CType(Getter("ProductId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ProductId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Question Text
        ''' </summary>
        <Description("Question Text")> _
        Public Overridable Property QuestionText() As String Implements IWebShoppingCartItemQuestionnaire.QuestionText
            Get
                ' A Nothing from Getter comes back as Nothing, since CType to String does not
                ' replace it with an empty string.
                Return CType(Getter("QuestionText"), String)
            End Get
            Set(ByVal Value As String)
                Setter("QuestionText", Value)
            End Set
        End Property

        ''' <summary>
        ''' Answer Text
        ''' </summary>
        <Description("Answer Text")> _
        Public Overridable Property AnswerText() As String Implements IWebShoppingCartItemQuestionnaire.AnswerText
            Get
                Return CType(Getter("AnswerText"), String)
            End Get
            Set(ByVal Value As String)
                Setter("AnswerText", Value)
            End Set
        End Property

        ''' <summary>
        ''' Answer Subcode
        ''' </summary>
        <Description("Answer Subcode")> _
        Public Overridable Property AnswerSubcode() As String Implements IWebShoppingCartItemQuestionnaire.AnswerSubcode
            Get
                Return CType(Getter("AnswerSubcode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("AnswerSubcode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Answer Date
        ''' </summary>
        <Description("Answer Date")> _
        Public Overridable Property AnswerDate() As Date Implements IWebShoppingCartItemQuestionnaire.AnswerDate
            Get
                ' If Getter returns Nothing, CType gives the default Date value rather than
                ' raising an error.
                Return CType(Getter("AnswerDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("AnswerDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Customer Response Date
        ''' </summary>
        <Description("Customer Response Date")> _
        Public Overridable Property CustomerResponseDate() As Date Implements IWebShoppingCartItemQuestionnaire.CustomerResponseDate
            Get
                Return CType(Getter("CustomerResponseDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("CustomerResponseDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Unique ID
        ''' </summary>
        <Description("Unique ID")> _
        Public Overridable Property UniqueId() As Long Implements IWebShoppingCartItemQuestionnaire.UniqueId
            Get
                Return CType(Getter("UniqueId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("UniqueId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Rate Structure
        ''' </summary>
        <Description("Rate Structure")> _
        Public Overridable Property RateStructure() As ICode Implements IWebShoppingCartItemQuestionnaire.RateStructure
            Get
                ' The stored value must be an ICode or Nothing; any other object type makes this
                ' CType throw InvalidCastException.
                Return CType(Getter("RateStructure"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("RateStructure", Value)
            End Set
        End Property

        ''' <summary>
        ''' RateStructure
        ''' </summary>
        <Description("Rate Structure (String)")> _
        Public Property RateStructureString() As String
            Get
                ' Reads the same RateStructure key as the property above, but passes True to
                ' Getter and casts the result to String instead of ICode.
                Return CType(Getter("RateStructure", True), String)
            End Get
            Set(ByVal Value As String)
                ' Needs RateStructure to already hold a code object, because its List resolves the
                ' text; the result is assigned through the RateStructure property so the base
                ' Setter records it.
                RateStructure = RateStructure.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Added By
        ''' </summary>
        <Description("Added By")> _
        Public Overridable ReadOnly Property AddedBy() As String Implements IWebShoppingCartItemQuestionnaire.AddedBy
            Get
                ' Read-only like the other audit properties below: there is no setter here, so
                ' these values change only through the base class.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Added On
        ''' </summary>
        <Description("Added On")> _
        Public Overridable ReadOnly Property AddedOn() As Date Implements IWebShoppingCartItemQuestionnaire.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Changed By
        ''' </summary>
        <Description("Changed By")> _
        Public Overridable ReadOnly Property ChangedBy() As String Implements IWebShoppingCartItemQuestionnaire.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Changed On
        ''' </summary>
        <Description("Changed On")> _
        Public Overridable ReadOnly Property ChangedOn() As Date Implements IWebShoppingCartItemQuestionnaire.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Concurrency ID
        ''' </summary>
        <Description("Concurrency ID")> _
        Public Overridable ReadOnly Property ConcurrencyId() As String Implements IWebShoppingCartItemQuestionnaire.ConcurrencyId
            Get
                ' A string, not a number, and read-only, so callers can only pass it back as the
                ' base class stored it.
                Return CType(Getter("ConcurrencyId"), String)
            End Get
        End Property

        ''' <summary>
        ''' Shadows hides the shared PropertyDescriptors of the base class, so callers get this list
        ''' only when they call it on this type by name.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' The names must match property names exactly; PropertyDescriptorCollection.Sort puts
            ' the listed names first in this order and sorts any others alphabetically after them,
            ' so RateStructureString, if returned, would come last.
            Dim DesiredOrder As String() = {"ApplicationQuestionId", "WebShoppingCartItemId", "QuestionResponseSeq", "ProductId", "QuestionText", _
            "AnswerText", "AnswerSubcode", "AnswerDate", "CustomerResponseDate", "UniqueId", _
            "RateStructure", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", _
            "ConcurrencyId"}

            ' Looks up the API type mapped to the interface, keeps only properties marked
            ' Bindable(True), and sorts them by DesiredOrder.
            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IWebShoppingCartItemQuestionnaire)), New Attribute() {New BindableAttribute(True)}).Sort(DesiredOrder)
        End Function

    End Class
End Namespace

Option Strict On
Option Explicit On
Option Infer Off

Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Shared

Namespace OrderInfo
    ''' <summary>
    ''' One answer record. Each value is stored by property name through Getter and Setter, using
    ''' the names in the collection's schema.
    ''' </summary>
    <Serializable>
    <Description("Order Product Question Answer")>
    Public Class OrderProductQuestionAnswer
        Inherits BusinessObject
        Implements IOrderProductQuestionAnswer

        ''' <summary>
        ''' Creates a new instance of the <see cref="OrderProductQuestionAnswer">Order Product Question Answer</see> class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a new instance of the <see cref="OrderProductQuestionAnswer">Order Product Question Answer</see> class.
        ''' </summary>
        ''' <param name="Container">A reference to the <seealso cref="OrderProductQuestionAnswer">Order Product Question Answer</seealso> that is this Order Product Question Answer's container.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' No row is given, so no property values are loaded from data.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Creates a new instance of the <see cref="OrderProductQuestionAnswer">Order Product Question Answer</see> class.
        ''' </summary>
        ''' <param name="Container">A reference to the <seealso cref="OrderProductQuestionAnswer">Order Product Question Answer</seealso> that is this Order Product Question Answer's container.</param>
        ''' <param name="Row">A <seealso cref="System.Data.DataRow" /> object containing values to fill this 
        ''' <B>Order Product Question Answer</B>'s properties.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Creates a new instance of the <see cref="OrderProductQuestionAnswer">Order Product Question Answer</see> class.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo,
                       ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#Region " Class Properties "
        ''' <summary>
        ''' Names the collection class that holds records of this type.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(OrderProductQuestionAnswers)
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the Order Product Question Answer Id.
        ''' </summary>
        ''' <value>The record's key property.</value>
        Public Overridable Property OrderProductQuestionAnswerId() As Long Implements IOrderProductQuestionAnswer.OrderProductQuestionAnswerId
            Get
                ' If Getter returns Nothing, CType gives 0 for this Long rather than raising.
                Return CType(Getter("OrderProductQuestionAnswerId"), Long)
            End Get
            Set(ByVal Value As Long)
                ' The name string must match the schema's property name exactly, including case.
                Setter("OrderProductQuestionAnswerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Order Product Question Id.
        ''' </summary>
        ''' <value>This value property displays the Order Product Question Id.</value>
        Public Overridable Property OrderProductQuestionId() As Long Implements IOrderProductQuestionAnswer.OrderProductQuestionId
            Get
                Return CType(Getter("OrderProductQuestionId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("OrderProductQuestionId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Master Customer Id.
        ''' </summary>
        ''' <value>This value property displays the Master Customer Id.</value>
        Public Overridable Property MasterCustomerId() As String Implements IOrderProductQuestionAnswer.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Sub Customer Id.
        ''' </summary>
        ''' <value>This value property displays the Sub Customer Id.</value>
        Public Overridable Property SubCustomerId() As Integer Implements IOrderProductQuestionAnswer.SubCustomerId
            Get
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Fund Raising Event Registrant Id.
        ''' </summary>
        ''' <value>This value property displays the Fund Raising Event Registrant Id.</value>
        Public Overridable Property FundRaisingEventRegistrantId() As Long Implements IOrderProductQuestionAnswer.FundRaisingEventRegistrantId
            Get
                Return CType(Getter("FundRaisingEventRegistrantId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingEventRegistrantId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Order Number.
        ''' </summary>
        ''' <value>This value property displays the Order Number.</value>
        Public Overridable Property OrderNumber() As String Implements IOrderProductQuestionAnswer.OrderNumber
            Get
                Return CType(Getter("OrderNumber"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrderNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Order Line Number.
        ''' </summary>
        ''' <value>This value property displays the Order Line Number.</value>
        Public Overridable Property OrderLineNumber() As Integer Implements IOrderProductQuestionAnswer.OrderLineNumber
            Get
                Return CType(Getter("OrderLineNumber"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("OrderLineNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Answer.
        ''' </summary>
        ''' <value>This value property displays the Answer.</value>
        Public Overridable Property Answer() As String Implements IOrderProductQuestionAnswer.Answer
            Get
                Return CType(Getter("Answer"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Answer", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the name of the person who created the record.
        ''' </summary>
        ''' <value>This value property displays the name of the person who created the record.</value>
        Public Overridable ReadOnly Property AddedBy() As String Implements IOrderProductQuestionAnswer.AddedBy
            Get
                ' The audit fields and ConcurrencyId have no setter here; none can be assigned
                ' through these properties.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the date the record was added.
        ''' </summary>
        ''' <value>This value property displays the date the record was added.</value>
        Public Overridable ReadOnly Property AddedOn() As Date Implements IOrderProductQuestionAnswer.AddedOn
            Get
                ' A Nothing value converts to Date.MinValue, not to an empty date.
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the name of the person who last modified the record.
        ''' </summary>
        ''' <value>This value property displays the name of the person who last modified the record.</value>
        Public Overridable ReadOnly Property ChangedBy() As String Implements IOrderProductQuestionAnswer.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the date the record was last modified.
        ''' </summary>
        ''' <value>This value property displays the date the record was last modified.</value>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements IOrderProductQuestionAnswer.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Gets or sets the concurrency ID.
        ''' </summary>
        ''' <value>This value property displays the concurrency ID.</value>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IOrderProductQuestionAnswer.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

#Region "Parent Interface Properties"
        ''' <summary>
        ''' Gets or sets Order Product Question Information.
        ''' </summary>
        ''' <value>This list property displays the Order Product Question Information.</value>
        Public Overridable ReadOnly Property OrderProductQuestionInfo() As IOrderProductQuestion Implements IOrderProductQuestionAnswer.OrderProductQuestionInfo
            Get
                ' The schema allows at most one parent question, so this is a single question or
                ' Nothing.
                Return CType(Getter("OrderProductQuestionInfo"), IOrderProductQuestion)
            End Get
        End Property
#End Region

#End Region

        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim attributeFilter(0) As Attribute
            ' VB arrays are sized by upper bound, so this holds 13 names at indexes 0 to 12.
            Dim propNames(12) As String

            propNames(0) = "OrderProductQuestionAnswerId"
            propNames(1) = "OrderProductQuestionId"
            propNames(2) = "MasterCustomerId"
            propNames(3) = "SubCustomerId"
            propNames(4) = "FundRaisingEventRegistrantId"
            propNames(5) = "OrderNumber"
            propNames(6) = "OrderLineNumber"
            propNames(7) = "Answer"
            propNames(8) = "AddedBy"
            propNames(9) = "AddedOn"
            propNames(10) = "ChangedBy"
            propNames(11) = "ChangedOn"
            propNames(12) = "ConcurrencyId"

            ' Only properties marked Bindable(True) are returned.
            attributeFilter(0) = New BindableAttribute(True)

            ' Assigns to the function's implicit return variable, used here as a local; the sorted
            ' copy on the next line is what is returned.
            PropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IOrderProductQuestionAnswer)), attributeFilter)

            ' Sort puts the listed names first in this order and any others after them
            ' alphabetically. OrderProductQuestionInfo is not listed, so if it passes the filter
            ' it comes last.
            Return PropertyDescriptors.Sort(propNames)
        End Function

    End Class
End Namespace

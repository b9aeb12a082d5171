' Exposes one customer activity subject record as typed properties over the field store held by
' Core.BusinessObject. Each accessor passes a property name to the inherited Getter or Setter, and
' those names must match the ones the CustomerActivitySubjects schema declares. The audit and
' concurrency fields are read-only here. The two code properties also have string views that read
' the same field and write back through the code setter. PropertyDescriptors supplies the
' bindable, ordered property list that CustomerActivitySubjects.PropertyDescriptors looks up by
' reflection.
Imports CALNENIX.Global

Namespace CustomerInfo
<Serializable(), System.ComponentModel.Description("Customer Activity Subject")>
Public Class CustomerActivitySubject
    Inherits Core.BusinessObject
    Implements API.CustomerInfo.ICustomerActivitySubject

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches the object to a collection with no backing row, passing Nothing for the row.
    ''' </summary>
    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Pairs the object with an existing DataRow of the container.
    ''' </summary>
    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Constructor with the signature the runtime's serialization uses to rebuild the object; all
    ''' restoring is handed to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names CustomerActivitySubjects as the collection type for these items, which is also
            ' the class that builds their schema.
            Return GetType(CustomerActivitySubjects)
        End Get
    End Property

    Public Overridable Property CustomerActivityId As Long Implements API.CustomerInfo.ICustomerActivitySubject.CustomerActivityId
        Get
            Return Getter(Of Long)("CustomerActivityId")
        End Get
        Set(value As Long)
            Setter(Of Long)("CustomerActivityId", value)
        End Set
    End Property

    Public Overridable Property CallTopicCode As API.Core.ICode Implements API.CustomerInfo.ICustomerActivitySubject.CallTopicCode
        Get
            Return Getter(Of API.Core.ICode)("CallTopicCode")
        End Get
        Set(value As API.Core.ICode)
            Setter(Of API.Core.ICode)("CallTopicCode", value)
        End Set
    End Property

    Public Property CallTopicCodeString As String Implements API.CustomerInfo.ICustomerActivitySubject.CallTopicCodeString
        Get
            ' Reads the same "CallTopicCode" field as the code property, through the Getter
            ' overload that takes a second True argument, and returns it as a String.
            Return Getter(Of String)("CallTopicCode", True)
        End Get
        Set(value As String)
            ' Resolves the string through the List of the current code object and converts the
            ' match back to a code object, so CallTopicCode must already hold an object when this
            ' runs; the result is stored through the CallTopicCode setter.
            Me.CallTopicCode = Me.CallTopicCode.List(value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property CallTopicSubcode As API.Core.ICode Implements API.CustomerInfo.ICustomerActivitySubject.CallTopicSubcode
        Get
            Return Getter(Of API.Core.ICode)("CallTopicSubcode")
        End Get
        Set(value As API.Core.ICode)
            Setter(Of API.Core.ICode)("CallTopicSubcode", value)
        End Set
    End Property

    Public Property CallTopicSubcodeString As String Implements API.CustomerInfo.ICustomerActivitySubject.CallTopicSubcodeString
        Get
            Return Getter(Of String)("CallTopicSubcode", True)
        End Get
        Set(value As String)
            ' Same lookup as CallTopicCodeString, using the List of the current subcode object, so
            ' CallTopicSubcode must already hold an object.
            Me.CallTopicSubcode = Me.CallTopicSubcode.List(value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter, so callers cannot
    ''' assign them through this interface.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements API.CustomerInfo.ICustomerActivitySubject.AddedBy
        Get
            Return Getter(Of String)("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As System.DateTime Implements API.CustomerInfo.ICustomerActivitySubject.AddedOn
        Get
            Return Getter(Of System.DateTime)("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements API.CustomerInfo.ICustomerActivitySubject.ChangedBy
        Get
            Return Getter(Of String)("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As System.DateTime Implements API.CustomerInfo.ICustomerActivitySubject.ChangedOn
        Get
            Return Getter(Of System.DateTime)("ChangedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements API.CustomerInfo.ICustomerActivitySubject.ConcurrencyId
        Get
            Return Getter(Of Long)("ConcurrencyId")
        End Get
    End Property

    Public Overridable Property CustomerActivitySubjectId As Long Implements API.CustomerInfo.ICustomerActivitySubject.CustomerActivitySubjectId
        Get
            Return Getter(Of Long)("CustomerActivitySubjectId")
        End Get
        Set(value As Long)
            Setter(Of Long)("CustomerActivitySubjectId", value)
        End Set
    End Property

    ''' <summary>
    ''' Builds the property list that data binding sees for this item type, filtered by attribute
    ''' and put in a fixed order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Visual Basic array bounds are upper indexes, so Attributes(0) has one slot and
        ' PropNames(8) has nine.
        Dim Attributes(0) As Attribute
        Dim PropNames(8) As String

        PropNames(0) = "CustomerActivityId"
        PropNames(1) = "CallTopicCode"
        PropNames(2) = "CallTopicSubcode"
        PropNames(3) = "AddedBy"
        PropNames(4) = "AddedOn"
        PropNames(5) = "ChangedBy"
        PropNames(6) = "ChangedOn"
        PropNames(7) = "ConcurrencyId"
        PropNames(8) = "CustomerActivitySubjectId"

        Attributes(0) = New System.ComponentModel.BindableAttribute(True)

        ' Keeps only properties marked Bindable(True) on the type App resolves for the interface,
        ' then orders them by PropNames; the two String views are not named there, so if the
        ' filter keeps them they come after the nine named ones.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerActivitySubject)), Attributes).Sort(PropNames)
    End Function

End Class
End Namespace

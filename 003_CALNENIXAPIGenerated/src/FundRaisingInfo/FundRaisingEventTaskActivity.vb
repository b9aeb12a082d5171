' Represents one fund-raising event task activity as a BusinessObject whose values are held by the
' base class and reached by name. Each typed property calls Getter or Setter with a string that
' must equal a Name in the schema that FundRaisingEventTaskActivities builds, and ContainerType
' points back to that collection class. Audit, concurrency and parent-task values are exposed
' without setters. The shared PropertyDescriptors returns the bindable properties in a fixed
' order, and it is the kind of static method the collection's PropertyDescriptors looks for by
' reflection.
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace FundRaisingInfo
<Serializable()> _
<Description("Fund Raising Event Task Activity")> _
Public Class FundRaisingEventTaskActivity
    Inherits BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity

    ' Constructors
    Public Sub New()

        MyBase.New()

    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Creates an item that belongs to a container but has no DataRow, passing Nothing for the
        ' row.
        MyBase.New(Container, Nothing)

    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, _
         ByVal Row As DataRow)

        ' Hands both the owning collection and an existing DataRow to the base.
        MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)

    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
         ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

    ' IBusinessObject
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Ties the item to its collection class, whose InitializeSchema defines the names used
            ' by Getter and Setter here.
            Return GetType(FundRaisingEventTaskActivities)
        End Get
    End Property


    ' Identifier Property
    Public Overridable Property FundRaisingEventTaskActivityId() As Long Implements IFundRaisingEventTaskActivity.FundRaisingEventTaskActivityId
        Get
            ' The name string must match the schema's Name exactly; a misspelling is not caught at
            ' compile time.
            Return CType(Me.Getter("FundRaisingEventTaskActivityId"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("FundRaisingEventTaskActivityId", Value)
        End Set
    End Property

    ' Fund Raising Event Task Id
    Public Overridable Property FundRaisingEventTaskId() As Long Implements IFundRaisingEventTaskActivity.FundRaisingEventTaskId
        Get
            Return CType(Me.Getter("FundRaisingEventTaskId"), Long)
        End Get
        Set(ByVal Value As Long)
            Me.Setter("FundRaisingEventTaskId", Value)
        End Set
    End Property


    ' Activity Type Code Property
    Public Overridable Property ActivityTypeCode() As ICode Implements IFundRaisingEventTaskActivity.ActivityTypeCode
        Get
            Return CType(Me.Getter("ActivityTypeCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Me.Setter("ActivityTypeCode", Value)
        End Set
    End Property

    Public Property ActivityTypeCodeString() As String Implements IFundRaisingEventTaskActivity.ActivityTypeCodeString
        Get
            ' Reads the same ActivityTypeCode value through the Getter overload that takes True,
            ' and converts the result with CStr.
            Return CStr(Getter("ActivityTypeCode", True))
        End Get
        Set(ByVal Value As String)
            ' Looks Value up in the code list attached to the current ActivityTypeCode and stores
            ' the matching code object, so a current code must already be present to reach that
            ' list.
            Me.ActivityTypeCode = Me.ActivityTypeCode.List.Item(Value).ToCodeObject
        End Set
    End Property
    ' Activity Date Property
    Public Overridable Property ActivityDate() As Date Implements IFundRaisingEventTaskActivity.ActivityDate
        Get
            Return CType(Me.Getter("ActivityDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Me.Setter("ActivityDate", Value)
        End Set
    End Property

    ' Short Description Property
    Public Overridable Property ShortDescription() As String Implements IFundRaisingEventTaskActivity.ShortDescription
        Get
            Return CType(Me.Getter("ShortDescription"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("ShortDescription", Value)
        End Set
    End Property


    ' Comments Property
    Public Overridable Property Comments() As String Implements IFundRaisingEventTaskActivity.Comments
        Get
            Return CType(Me.Getter("Comments"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("Comments", Value)
        End Set
    End Property
    ' Added By Property
    Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingEventTaskActivity.AddedBy
        Get
            ' No setter here, so callers of this class can read the audit values but not assign
            ' them.
            Return CType(Me.Getter("AddedBy"), String)
        End Get
    End Property


    ' Added On Property
    Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingEventTaskActivity.AddedOn
        Get
            Return CType(Me.Getter("AddedOn"), Date)
        End Get
    End Property

    ' Changed By Property
    Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingEventTaskActivity.ChangedBy
        Get
            Return CType(Me.Getter("ChangedBy"), String)
        End Get
    End Property
    ' Changed On Property
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingEventTaskActivity.ChangedOn
        Get
            Return CType(Me.Getter("ChangedOn"), Date)
        End Get
    End Property


    ' Concurrency Id 
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingEventTaskActivity.ConcurrencyId
        Get
            Return CType(Me.Getter("ConcurrencyId"), Long)
        End Get
    End Property


    Public Overridable ReadOnly Property ParentTask() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTask Implements IFundRaisingEventTaskActivity.ParentTask
        Get
            ' Returns the related task through the relationship named in the schema; ParentTask is
            ' not among the bindable names listed below.
            Return CType(Me.Getter("ParentTask"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventTask)
        End Get
    End Property

    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' arrProps(10) declares 11 slots, indices 0 to 10, one for each name assigned below.
        Dim arrProps(10) As String
        Dim arrAttributes(0) As System.Attribute

        ' Specify which get/set properties should appear
        arrProps(0) = "FundRaisingEventTaskActivityId"
        arrProps(1) = "FundRaisingEventTaskId"
        arrProps(2) = "ActivityTypeCode"
        arrProps(3) = "ActivityDate"
        arrProps(4) = "ShortDescription"
        arrProps(5) = "Comments"
        arrProps(6) = "AddedBy"
        arrProps(7) = "AddedOn"
        arrProps(8) = "ChangedBy"
        arrProps(9) = "ChangedOn"
        arrProps(10) = "ConcurrencyId"

        ' Only properties that carry BindableAttribute(True) are collected.
        arrAttributes(0) = New BindableAttribute(True)

        Dim pdc As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity)), arrAttributes)
        ' Sort places descriptors in arrProps order; any other descriptors that are returned
        ' follow in alphabetical order.
        Return pdc.Sort(arrProps)

    End Function

End Class
End Namespace

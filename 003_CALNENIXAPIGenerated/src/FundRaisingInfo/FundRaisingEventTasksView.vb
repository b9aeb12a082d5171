' Exposes one row of a fund-raising event tasks view as a read-only business object. Each field
' property reads its value by name through the inherited Getter and casts it to the declared type.
' The constructors hand their arguments to BusinessObject, which holds the row state.
' ContainerType ties the item to FundRaisingEventTasksViewList. PropertyDescriptors gives binding
' code the bindable properties in a fixed order.
#Region "Imports statements"

Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX

#End Region

Namespace FundRaisingInfo

#Region "Code"

''' <summary>
''' The class implements IFundRaisingEventTasksView, so callers can reach it through the interface
''' that App.GetAPITypeForInterface resolves in PropertyDescriptors.
''' </summary>
<Serializable(), Description("Fund Raising Event Tasks View")>
Public Class FundRaisingEventTasksView
Inherits BusinessObject
Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksView


#Region " Class Implementation "


    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' Binds the object to its owning collection and to the DataRow that backs every Getter call
    ''' below.
    ''' </summary>
    Public Sub New( _
       ByVal Container As IBusinessObjectCollection, _
       ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor: runtime serialization of this Serializable type expects this
    ''' exact signature, so it must not be removed or changed.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Tells the base class which collection type owns items of this class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(FundRaisingEventTasksViewList)
        End Get
    End Property

#End Region

#Region " Object Data Access "

#Region " Field Properties "

    ''' <summary>
    ''' EventId, SubEventId and TaskId all carry KeyField, so the three values together form the row
    ''' key.
    ''' </summary>
    <Bindable(True), _
     DatabaseField(DatabaseFieldTypeEnum.KeyField), _
     Description("EventId")> _
    Public Overridable ReadOnly Property EventId() As Long Implements IFundRaisingEventTasksView.EventId
        Get
            ' Getter returns the stored value as Object, and CType converts it to Long; the string
            ' must match the field name used in the row data.
            Return CType(Getter("EventId"), Long)
        End Get
    End Property

    <Bindable(True), _
     DatabaseField(DatabaseFieldTypeEnum.KeyField), _
     Description("SubEventId")> _
    Public Overridable ReadOnly Property SubEventId() As Long Implements IFundRaisingEventTasksView.SubEventId
        Get
            Return CType(Getter("SubEventId"), Long)
        End Get
    End Property

    <Bindable(True), _
     DatabaseField(DatabaseFieldTypeEnum.KeyField), _
     Description("TaskId")> _
    Public Overridable ReadOnly Property TaskId() As Long Implements IFundRaisingEventTasksView.TaskId
        Get
            Return CType(Getter("TaskId"), Long)
        End Get
    End Property

    <Bindable(True), _
     DatabaseField(DatabaseFieldTypeEnum.ValueField), _
     Description("EventName")> _
    Public Overridable ReadOnly Property EventName() As String Implements IFundRaisingEventTasksView.EventName
        Get
            Return CType(Getter("EventName"), String)
        End Get
    End Property

    <Bindable(True), _
     DatabaseField(DatabaseFieldTypeEnum.ValueField), _
     Description("TaskName")> _
    Public Overridable ReadOnly Property TaskName() As String Implements IFundRaisingEventTasksView.TaskName
        Get
            Return CType(Getter("TaskName"), String)
        End Get
    End Property

    <Bindable(True), _
     DatabaseField(DatabaseFieldTypeEnum.ValueField), _
     Description("CompletedFlag")> _
    Public Overridable ReadOnly Property CompletedFlag() As Boolean Implements IFundRaisingEventTasksView.CompletedFlag
        Get
            ' The stored value is cast to Boolean, so a task counts as complete only when that
            ' value converts to True.
            Return CType(Getter("CompletedFlag"), Boolean)
        End Get
    End Property

    <Bindable(True), _
       DatabaseField(DatabaseFieldTypeEnum.ValueField), _
       Description("AssignedMasterCustomerId")> _
      Public Overridable ReadOnly Property AssignedMasterCustomerId() As String Implements IFundRaisingEventTasksView.AssignedMasterCustomerId
        Get
            Return CType(Getter("AssignedMasterCustomerId"), String)
        End Get
    End Property

 <Bindable(True), _
   DatabaseField(DatabaseFieldTypeEnum.ValueField), _
   Description("AssignedSubCustomerId")> _
  Public Overridable ReadOnly Property AssignedSubCustomerId() As Integer Implements IFundRaisingEventTasksView.AssignedSubCustomerId
    Get
        Return CType(Getter("AssignedSubCustomerId"), Integer)
    End Get
  End Property

#End Region

#End Region

#Region " Property Descriptors "

    ''' <summary>
    ''' Builds the descriptor set from the type registered for IFundRaisingEventTasksView, not from
    ''' this class directly, so a replacement type registered for the interface is described
    ''' instead.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim pdc As PropertyDescriptorCollection
        Dim a(0) As System.Attribute
        ' An upper bound of 7 gives eight slots, one for each bindable field property.
        Dim sort(7) As String

        sort(0) = "EventId"
        sort(1) = "SubEventId"
        sort(2) = "TaskId"
        sort(3) = "EventName"
        sort(4) = "TaskName"
        sort(5) = "CompletedFlag"
        sort(6) = "AssignedMasterCustomerId"
        sort(7) = "AssignedSubCustomerId"

        ' Passing this attribute as a filter keeps only properties marked Bindable(True), which
        ' here covers all eight field properties.
        a(0) = New System.ComponentModel.BindableAttribute(True)
        pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventTasksView)), a)

        ' PropertyDescriptorCollection.Sort places the named properties first in array order, and
        ' any remaining ones follow alphabetically.
        Return pdc.Sort(sort)

    End Function

#End Region

End Class

#End Region

End Namespace

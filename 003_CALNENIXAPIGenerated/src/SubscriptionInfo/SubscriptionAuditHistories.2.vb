Namespace SubscriptionInfo

Partial Public Class SubscriptionAuditHistories
    Inherits API.Core.BusinessObjectCollection
    Implements API.SubscriptionInfo.ISubscriptionAuditHistories
#Region "Contructors"
    Public Sub New()
        MyBase.New()
    End Sub
    
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    
    Public Sub New(ByVal Name As String, ByRef ParentObject As API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region ' New
#Region "Initialization Methods"
    Protected Overrides Sub InitializeClass()
        ' The default name is set only when none was given, so a name passed to the (Name,
        ' ParentObject) constructor is kept.
        If Name.Length = 0 Then Name = "SubscriptionAuditHistories"
        CALNENIXNamespace = Enumerations.NamespaceEnum.SubscriptionInfo
        _ListInterface = GetType(API.SubscriptionInfo.ISubscriptionAuditHistories)
        ' List and item types are looked up from their interfaces at run time instead of naming
        ' the generated classes directly.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.SubscriptionInfo.ISubscriptionAuditHistory)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region ' Initialization Methods

#Region "Properties"

#End Region ' Properties

#Region "Methods"

#End Region ' Methods
End Class
End Namespace

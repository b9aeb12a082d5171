' Declares a data-bindable, serializable list type for SubscriptionAuditStats objects that
' inherits all its storage and behaviour from BusinessObjectCollection. Each constructor passes
' its arguments unchanged to the matching base constructor and adds no state of its own.
Imports CALNENIX.Enumerations
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.CodeTableManager
Imports CALNENIX.API.LanguageManager
Imports CALNENIX.API.SubscriptionInfo

Namespace SubscriptionInfo
#Region "Collection Class"

  ''' <summary>
  ''' A collection of <see cref="ISubscriptionAuditStats">SubscriptionAuditStats</see> objects.
  ''' </summary>
  <Serializable(), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Bindable(True), _
     System.ComponentModel.Description("A collection of SubscriptionAuditStats objects.")> _
  Partial Public Class SubscriptionAuditStatsList
    Inherits BusinessObjectCollection
    Implements ISubscriptionAuditStatsList

    ''' <summary>
    ''' Creates a list with no organisation scope, name or parent.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the new list to an organisation and organisation unit.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Names the list and attaches it to an owning business object.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Takes the SerializationInfo and StreamingContext pair used by .NET custom deserialization
    ''' and passes both to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#Region " List Interface Methods "
#Region " List Collection Methods "

#End Region
#Region " List Interface Properties "

#End Region
#End Region
#Region " Public Methods and Properties "

#End Region
#Region " Private Methods and Properties "

#End Region
  End Class
#End Region
#Region "Fill Schema"
#End Region
End Namespace

#Region " Imports "
Imports System.Runtime.Serialization

#End Region

Namespace CustomerInfo
  ''' <summary>
  ''' Customer credit info list class
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()>
  Public Class CustomerCreditInfoList
    Inherits Generated.CustomerInfo.CustomerCreditInfoList


#Region " Constructors "

    ' https://stackoverflow.com/questions/6556321/why-should-serializable-classes-have-a-parameterless-constructor-according-to-ms
    ' PROJ-8260 First, a bit of background. Classes that inherit from BusinessObject or EntitlementBase implement the ISerializable interface. 
    'This allows the developer to choose exactly which data members get used during serialization. 
    'By implementing the interface, the class is required to provide an empty constructor, albeit with Protected scope. The purpose of this 
    ' constructor is to allow derived classes to call its base class constructor to initialize the serialized state of the base object. 
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      ' This class declares no state of its own, so the base serialization constructor restores
      ' everything.
      MyBase.New(info, context)

      'New initializations here
    End Sub

    ''' <summary>
    ''' New() constructor.
    ''' </summary>
    ''' <remarks>
    ''' WARNING - Do not modify this procedure, or any other constructors
    ''' </remarks>
    Public Sub New()
      ' This constructor and those below only forward their arguments to the generated base class.
      MyBase.New()
    End Sub

    ''' <summary>
    ''' New() constructor.
    ''' </summary>
    ''' <param name="OrgId">API Org Id</param>
    ''' <param name="OrgUnitId">API OrgUnit Id</param>
    ''' <remarks>
    ''' WARNING - Do not modify this procedure, or any other constructors
    ''' </remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      ' The org and org unit are passed unchanged to the base class.
      MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' New() constructor
    ''' </summary>
    ''' <param name="Name">Name of the object</param>
    ''' <param name="ParentObject">Parent BusinessObject object</param>
    ''' <remarks>
    ''' WARNING - Do not modify this procedure, or any other constructors
    ''' </remarks>
    Public Sub New(ByVal Name As String,
                   ByVal ParentObject As Core.IBusinessObject)

      ' The name and parent object are passed unchanged to the base class.
      MyBase.New(Name, ParentObject)

    End Sub

#End Region

  End Class

End Namespace

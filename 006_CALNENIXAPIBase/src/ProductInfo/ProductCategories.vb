Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.Utilities.Updates
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo
''' <summary>
''' Product category collection. It adds only the constructors that the generated base class
''' requires.
''' </summary>
<Serializable()>
Public Class ProductCategories
    Inherits CALNENIX.API.Generated.ProductInfo.ProductCategories

    ''' <summary>
    ''' Deserialization constructor. The serializer looks for this signature on the type itself, so
    ''' it must stay for the collection to pass between client and server.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Constructs an instance of this class in the format required by the generated code.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        'Just call the generated default constructor.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructs an instance of this class in the format required by the generated code.
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        'Just call the generated constructor.
        MyBase.new(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Constructs an instance of this class in the format required by the generated code.
    ''' </summary>
    ''' <remarks>
    ''' This constructor must be public. It is used when creating a child collection.
    ''' </remarks>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        'Just call the generated default constructor.
        MyBase.New(Name, ParentObject)
    End Sub

End Class
End Namespace

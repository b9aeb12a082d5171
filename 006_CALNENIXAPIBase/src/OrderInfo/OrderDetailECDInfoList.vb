' Gives the generated order-detail ECD list four ways to be built, each passing its arguments
' unchanged to the matching base constructor.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Base.NotificationServiceInfo
Imports CALNENIX.API.Base.Validation
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations


Namespace OrderInfo
''' <summary>
''' Adds nothing to the generated list beyond constructors that pass their arguments straight to the
''' base class.
''' </summary>
<Serializable>
Public Class OrderDetailECDInfoList
    Inherits Generated.OrderInfo.OrderDetailECDInfoList

#Region " Class Variables "

    Dim _oDetail As IOrderDetail

#End Region

#Region " Constructors "

#Region " Public Constructors "
#Region "Base Constructors"

    ''' <summary>
    ''' When deserializing, the formatter calls a constructor with this signature, and this one
    ''' hands the stored info and context to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Takes an organization ID and an org unit ID, in that order.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Names the list and ties it to a parent business object.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

#End Region
#End Region
#End Region

End Class
End Namespace

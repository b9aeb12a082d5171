' Extends the generated membership view, forwarding each constructor to the base and deriving
' IsAssociate from CorporateMasterCustomerID.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.Interfaces

Namespace OrderInfo
  <Serializable()> _
  Public Class OrderMembershipInfoView
    Inherits CALNENIX.API.Generated.OrderInfo.OrderMembershipInfoView

#Region " Constructors "
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, _
                   ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub
#End Region

#Region " Properties "

    ''' <summary>
    ''' Once CorporateMasterCustomerID is non-empty, Yes is kept in this field. Nothing in this
    ''' class sets it back to No.
    ''' </summary>
    Private _Associate As String = "No"

    Public Overrides ReadOnly Property IsAssociate() As String
      Get
        ' Reading the property writes the field. A read with a non-empty id followed by a read
        ' after the id is cleared returns Yes both times, while a first read with an empty id
        ' returns No.
        If Not String.IsNullOrEmpty(CorporateMasterCustomerID) Then
          _Associate = "Yes"
        End If
        Return _Associate
      End Get
    End Property


#End Region

  End Class
End Namespace

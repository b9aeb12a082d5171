' Adds business rules to the generated product-to-customer link record. Building a new row and
' finishing a data load both lock WebEnabled to match the parent product. Some setters ignore
' writes unless Subsystem matches. Customer and product ids go through issue assertions when set.
' Validate fills a blank Subsystem from the product before base validation.
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Shared.ProductInfoIssues


Namespace ProductInfo
  <Serializable()> _
  Public Class ProductRelatedCustomer
    Inherits CALNENIX.API.Generated.ProductInfo.ProductRelatedCustomer

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
    Public Sub New()
      MyBase.New
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Runs after the base builds the row, so new records get the same read-only state as loaded
    ''' ones.
    ''' </summary>
    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()
      SetFieldsReadOnly()
    End Sub

    Public Overrides Sub OnFillComplete()
      MyBase.OnFillComplete()
      SetFieldsReadOnly()
    End Sub

    Public Overrides Property Evaluation As String
      Get
        Return MyBase.Evaluation
      End Get
      Set(ByVal value As String)
        ' Writes are silently dropped outside the MTG subsystem, while the getter still returns
        ' the stored value.
        If StringsEqual(Me.Subsystem, "MTG") Then
          MyBase.Evaluation = value
        End If
      End Set
    End Property

    Public Overrides Property AbstractVersionCode As ICode
      Get
        Return MyBase.AbstractVersionCode
      End Get
      Set(ByVal value As ICode)
        ' Only the ABS subsystem may change this code; other writes are ignored.
        If StringsEqual(Me.Subsystem, "ABS") Then
          MyBase.AbstractVersionCode = value
        End If
      End Set
    End Property

    Public Overrides Property MasterCustomerId As String
      Get
        Return MyBase.MasterCustomerId
      End Get
      Set(ByVal value As String)
        MyBase.MasterCustomerId = value
        If Not String.IsNullOrEmpty(value) Then
          ' The condition is true when no customer resolves, or when the customer is neither
          ' active nor DECEASED. An inactive customer gives True; a deceased one gives False. An
          ' empty id skips the check.
          InvalidOrInactiveCustomerIssue.Assert(Not (Not Me.Customer Is Nothing AndAlso (Me.Customer.IsCustomerActive OrElse Me.Customer.CustomerStatusCodeString = "DECEASED")), Me)
        End If
      End Set
    End Property

    Public Overrides Property ProductId As Long
      Get
        Return MyBase.ProductId
      End Get
      Set(ByVal value As Long)
        ' The product is fixed once the record exists, so later assignments are ignored. The check
        ' reads Me.Product only after the new id is stored.
        If Me.IsNewObjectFlag Then
          MyBase.ProductId = value
          InvalidProductIssue.Assert(Me.Product Is Nothing, Me, CStr(value))
        End If
      End Set
    End Property


    Public Overrides ReadOnly Property LabelName As String
      Get
        If Not Me.Customer Is Nothing Then
          Return Me.Customer.LabelName
        End If
        Return ""
      End Get
    End Property

    Public Overrides Sub Validate()
      ' Subsystem is inherited only while blank, so a value set earlier is kept.
      If Me.Subsystem.Length = 0 AndAlso Not Me.Product Is Nothing AndAlso Me.Product.SubsystemString.Length > 0 Then
        Me.Subsystem = Me.Product.SubsystemString
      End If
      MyBase.Validate()
    End Sub

    Public Overrides Function SetFieldsReadOnly() As Boolean
      If TypeOf (Me.ParentObject) Is IProduct Then
        Me.ReadOnly("WebEnabled") = Not DirectCast(Me.ParentObject, IProduct).IsWebEnabled
      End If
    End Function

  End Class
End Namespace

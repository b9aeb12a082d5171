' Adds one validation rule and a cleanup on removal to the generated product relations collection.
' Validate runs the base checks and then raises a setup issue when exactly one relation has the
' PREREQ_OR type. RemoveItem first drops unsaved product texts tied to the related product being
' unlinked, then removes the relation itself.
Imports Milerel.DataServices.Common
Imports System.Runtime.Serialization
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.Rules
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.InventoryInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.Base.ProductInfo

Namespace ProductInfo
<Serializable()>
Public Class ProductRelations
  Inherits CALNENIX.API.Generated.ProductInfo.ProductRelations

#Region " Constructors "

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

#End Region

#Region " Rule Validation "

  Protected Overrides Function Validate() As Boolean

    'base object
    MyBase.Validate()

    ' Runs after the base rules, so IsValid is read only once both sets of checks have run.
    ValidateRelationShipType()

    Return Me.IsValid
  End Function

#End Region

#Region " ValidateRelationShipType "

  Private Sub ValidateRelationShipType()
    Dim FoundCount As Integer = 0
    For Each oRelation As IProductRelation In Me.AsEnumerable
      If Utilities.StringsEqual(oRelation.RelationTypeCodeString, "PREREQ_OR") Then
        FoundCount += 1
      End If
    Next
    Dim ValidationKey As String
    ValidationKey = InvalidPrequisiteOrSetup.GetKey
    ' Example: one PREREQ_OR relation raises the issue; zero, two or more remove any issue already
    ' stored under that key.
    If FoundCount = 1 Then
      Me.ValidationIssues.Add(New InvalidPrequisiteOrSetup)
      ' An issue that has already been responded to is removed right after the add, so an
      ' acknowledged issue no longer holds the collection back.
      If Me.ValidationIssues.Contains(ValidationKey) Then
        If Me.ValidationIssues(ValidationKey).Responded Then
          Me.ValidationIssues.Remove(ValidationKey)
        End If
      End If
    Else
      If Me.ValidationIssues.Contains(ValidationKey) Then
        Me.ValidationIssues.Remove(ValidationKey)
      End If
    End If
  End Sub
#End Region

#Region " Remove Item "

  Protected Overrides Sub RemoveItem(ByVal index As Integer)

    Dim oProduct As IProduct = Nothing

    If Me.Item(index).ParentObject IsNot Nothing AndAlso TypeOf Me.Item(index).ParentObject Is IProduct Then

      oProduct = DirectCast(Me.Item(index).ParentObject, IProduct)

      ' Texts are gathered by RelatedProductId while the relation is still in the collection; only
      ' unsaved texts are passed to the product's removal routine, and saved texts stay.
      Dim productTexts() As IBusinessObject = oProduct.TextList.FindAll("RelatedProductId", Item(index).RelatedProductId)
      Dim oProductText As IProductText
      For i As Integer = 0 To productTexts.Length - 1
            oProductText = DirectCast(productTexts(i), IProductText)
            If oProductText.IsNewObjectFlag Then oProduct.RemoveProductTextForRelatedProducts(oProductText)

      Next
    End If

    'now actually remove the relationship
    MyBase.RemoveItem(index)
  End Sub

#End Region

End Class
End Namespace

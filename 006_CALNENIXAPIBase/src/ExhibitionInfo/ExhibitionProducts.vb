Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ExhibitionInfo

Namespace ExhibitionInfo

  <System.Serializable()>
  Public Class ExhibitionProducts
    Inherits CALNENIX.API.Generated.ExhibitionInfo.ExhibitionProducts

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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

#Region " validation "

    ''' <summary>
    ''' ValidateRemove only asserts issues. The item is removed whatever it finds.
    ''' </summary>
    Protected Overrides Sub RemoveItem(ByVal index As Integer)

      'call the validate remove method before removing the item
      Me.ValidateRemove(Me.Item(index))

      'finally remove the item from the collection
      MyBase.RemoveItem(index)

    End Sub

    ''' <summary>
    ''' Validates if the current Exhibition Product can be deleted
    ''' here are delete scenarios that should not be allowed
    ''' 1. If orders exist for exhibition product or exhibition booth then do not allow delete of the exhibition product or booth
    ''' 2. If booth requests exist for Exhibitions, do not allow delete of Exhibitions
    ''' 3. If sub-products (i.e. Booths) exist for Exhibitions, do not allow delete of Exhibitions
    ''' </summary>
    ''' <param name="oXBTProduct">Exhibition Booth Product</param>
    Private Sub ValidateRemove(ByVal oXBTProduct As IExhibitionProduct)

      ' New products have nothing stored to protect. Issues here are only ever added, never
      ' cleared.
      With oXBTProduct
        If Not .IsNewObjectFlag Then
          'there will be no parent product for the exhibition product that is being validated
          'so the "ProductInfo" object would be the exhibition product being deleted
          'check if there are any orders for the base product
          If .ProductInfo.Orders.Count > 0 Then
            DeleteSubProductOrdersIssue.Assert(True, oXBTProduct)
          Else

            Dim productTypeCode As String

            ' Upper-cased so the match ignores case. Product types other than EXHIBITION and BOOTH
            ' pass without checks.
            productTypeCode = .ProductInfo.ProductTypeCodeString.ToUpper
            'check if this is exhibition or booth and do validations separately
            Select Case productTypeCode

              Case "EXHIBITION"
                'here the product being deleted is a exhibition
                'and the "Product Info" object in the XBT Product object is the exhibition product
                'check if any booth requests created for the exhibition
                'check if any booths are created for the exhibition
                'check if any space credits are applied to the exhibition
                If .BoothRequests.Count > 0 OrElse _
                   .ProductInfo.SubProducts.Count > 0 OrElse _
                   .SpaceCredits.Count > 0 Then
                  DeleteProductIssue.Assert(True, oXBTProduct)
                End If

              Case "BOOTH"
                'here the product being deleted is a booth
                'and the "Orders" collection in the Product Info object will always be empty 
                'as orders are not allowed to be placed directly in the booth
                'check if any booth setup is defined for the exhibition
                If .ProductInfo.ExhibhitionBooths.Count > 0 Then
                  DeleteSubProductIssue.Assert(True, oXBTProduct)
                End If

            End Select

          End If
        End If
      End With

    End Sub

#End Region

#Region " Exhiibition Product - Events "

    Private Sub ExhibitionProducts_BeforeSave(ByRef Cancel As Boolean) Handles MyBase.BeforeSave

      For Each oExhibitionProduct As IExhibitionProduct In Me

        With oExhibitionProduct

          If .ObjectState <> CALNENIX.Enumerations.BusinessObjectState.Deleted Then
            ' Applies only to top-level products, whose code equals their parent product code,
            ' ignoring case.
            If CALNENIX.Common.Utilities.StringsEqual(.ProductInfo.ProductCode.ToUpper, .ProductInfo.ParentProduct.ToUpper) Then

              Dim invIssue As CALNENIX.API.Core.Validation.IIssue = oExhibitionProduct.ValidationIssues(EnforceInventoryIssue.GetKey(oExhibitionProduct))

              ' Nothing happens until the inventory issue exists and has an answer.
              If invIssue IsNot Nothing Then

                If invIssue.Responses.SelectedResponse IsNot Nothing Then

                  ' Yes removes the booths that have no order number and no customer, then removes
                  ' the issue. Any other answer cancels the save.
                  If invIssue.Responses.SelectedResponse.Value = invIssue.Responses(StandardResponseEnum.Yes).Value Then
                    If .ProductInfo.ExhibhitionBooths.Count > 0 Then
                      ' Walks backward because RemoveAt shifts the later indexes.
                      For l_iBooth As Integer = .ProductInfo.ExhibhitionBooths.Count - 1 To 0 Step -1
                        'if booth is already assigned to another customer then do not delete this booth
                        If String.IsNullOrEmpty(.ProductInfo.ExhibhitionBooths(l_iBooth).OrderNumber) AndAlso
                          String.IsNullOrEmpty(.ProductInfo.ExhibhitionBooths(l_iBooth).MasterCustomerId) Then
                          .ProductInfo.ExhibhitionBooths.RemoveAt(l_iBooth)
                        End If
                      Next
                    End If
                    Me.ValidationIssues.Remove(invIssue)
                  Else
                    Cancel = True
                  End If

                End If
              End If
            End If

          End If
        End With

      Next


    End Sub

#End Region

  End Class

End Namespace

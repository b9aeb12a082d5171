Imports System.Collections.Specialized
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.ProductInfo
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo
    <Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Product objects."), System.ComponentModel.ListBindable(True)>
    Partial Public Class Products
  Inherits BusinessObjectCollection
  Implements IProducts

    Public Sub New()

    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' Deserialization constructor. The class is Serializable, and this constructor passes
    ''' SerializationInfo and StreamingContext on to the base.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

      MyBase.New(info, context)

    End Sub

    Protected Overrides Sub InitializeClass()

      ' A non-empty name is kept. Only an empty name is replaced with "Products".
      If Me.Name.Length = 0 Then Me.Name = "Products"

      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ProductInfo
      _ListInterface = GetType(IProducts)
      ' The concrete list and item types are looked up from the interfaces at run time. They
      ' follow whatever type the application maps to IProducts and IProduct.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IProduct)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IProduct Implements CALNENIX.API.ProductInfo.IProducts.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing, so callers must check the
        ' result. For example, with 4 items, indexes 4 and -1 both give Nothing.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), IProduct)
        Else
          Return Nothing
        End If
      End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal ProductId As Int64) Implements CALNENIX.API.ProductInfo.IProducts.Fill
      ' Reset clears criteria left from an earlier fill, so only the product number below applies
      ' to this fill.
      Filter.Reset()
      ' CStr writes the Int64 as plain decimal digits, so 1234 becomes "1234".
      Filter.Add("ProductId", CStr(ProductId))
      Me.Fill()
    End Sub

    Public Function Add(ByVal Item As IProduct) As Integer
      MyBase.Add(CType(Item, IBusinessObject))
      ' Returns Count - 1 after the add, so 3 when the list now holds 4 items. This is the new
      ' item's index only if the base Add appends at the end.
      Return (Me.Count - 1)
    End Function

    Public Shadows Function AddNew() As IProduct
      Return CType(MyBase.AddNew, IProduct)
    End Function

    Public Function CreateNew() As IProduct
      Dim result = CType(BaseCreateNew(), IBusinessObject)
      ' CreateNew sets IsNewObjectFlag itself. AddNew returns the base object as it comes.
      result.IsNewObjectFlag = True
      Return CType(result, IProduct)
    End Function

    Public Shadows Sub Remove(ByVal Item As IProduct)
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Always throws NotImplementedException. Because the member is Overridable, working keyword
    ''' search can only come from a derived class.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal Keyword As String) Implements IProducts.Fill
      Throw New NotImplementedException(" Fill is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Overloads Sub Fill(ByVal Keyword As String, ByVal AuthorsFlag As String, ByVal ArticleFlag As String) Implements IProducts.Fill
      Throw New NotImplementedException(" Fill is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' Always throws, whatever arguments are passed, so the Integer result is never returned from
    ''' this body.
    ''' </summary>
    Public Overridable Function CopyProduct(ByVal SourceProduct As IProduct, ByVal ParentProductNew As String, ByVal ProductCodeNew As String, ByVal FullProductNameNew As String, ByVal ProdDescNew As String, ByVal StartDateNew As Date, ByVal EndDateNew As Date, ByVal ProductClassCodeNew As String, ByVal AvailableDateNew As Date, Optional ByVal CopyRate As Boolean = False, Optional ByVal CopySubscriptionBenefit As Boolean = False, Optional ByVal CopyCancellation As Boolean = False, Optional ByVal CopyShipping As Boolean = False, Optional ByVal CopyComponents As Boolean = False, Optional ByVal CopyWebTextInfo As Boolean = False, Optional ByVal CopySubIssues As Boolean = False, Optional ByVal DefaultSysAccts As Boolean = False, Optional ByVal ImpMaskOnSysAccts As Boolean = False, Optional ByVal CopyRevenueAccounts As Boolean = False, Optional ByVal ImpMasksOnRevenueAccts As Boolean = False, Optional ByVal CopySubproducts As Boolean = False, Optional ByVal CopyRequirements As Boolean = False, Optional ByVal GLAccountMask As String = Nothing, Optional ByVal MBRLevel2New As String = Nothing, Optional ByVal MBRLevel3New As String = Nothing, Optional ByVal CopyLocation As Boolean = False, Optional ByVal CopyXBTBoothInv As Boolean = False, Optional ByVal AssociatedProductTypeCode As String = Nothing, Optional ByVal AdTypeCode As String = Nothing, Optional ByVal AdSizeCode As String = Nothing, Optional ByVal AdColorWebMedia As String = Nothing, Optional ByVal AdPremiumPostionCode As String = Nothing, Optional ByVal InvoiceRuleCode As String = Nothing, Optional ByVal MembersOnly As Boolean = False, Optional ByVal EligibleForSalesCom As Boolean = False, Optional ByVal EligibleForAgencyCom As Boolean = False, Optional ByVal RequiresContract As Boolean = False, Optional ByVal IncludePCTFeeSurchargeCalculation As Boolean = False, Optional ByVal UseAdvRateCardPrice As Boolean = False, Optional ByVal PctFeeProduct As Boolean = False, Optional ByVal CopyLinkedCustomer As Boolean = False, Optional ByVal CreateProductRelationship As ProductInfoEnumerations.SubscriptionMedia = ProductInfoEnumerations.SubscriptionMedia.Print, Optional ByVal CopyEbusinessControls As Boolean = False, Optional ByVal CopyCategoriesAndKeywords As Boolean = False, Optional ByVal CopyRelationships As Boolean = False, Optional ByVal CopyPaymentSchedules As Boolean = False, Optional ByVal RecognitionMethodCodeNew As String = Nothing, Optional ByVal RecognitionDateNew As Date = Nothing, Optional ByVal CopyQuestionnaire As Boolean = False, Optional ByVal CopyImages As Boolean = False, Optional ByVal CopyRotatingImages As Boolean = False, Optional ByVal IsRepeatingMeeting As Boolean = False) As Integer Implements IProducts.CopyProduct
      Throw New NotImplementedException(" CopyProduct is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

	Public Overridable Function CreateNewProductForMeeting(ByVal SourceProduct As IProduct) As IProduct Implements IProducts.CreateNewProductForMeeting
		Throw New System.NotImplementedException(" CreateNewProductForMeeting is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

    Public Overridable Overloads Function ValidateProductBeforeCopy(ByVal SourceProduct As IProduct, ByVal ParentProductNew As String, ByVal ProductCodeNew As String, ByVal FullProductNameNew As String, ByVal ProdDescNew As String, ByVal StartDateNew As Date, ByVal EndDateNew As Date, ByVal MBRLevel2New As String, ByVal MBRLevel3New As String, ByVal ImpMaskOnSysAccts As Boolean, ByVal ImpMasksOnRevenueAccts As Boolean, ByVal GLAccountMask As String) As String Implements IProducts.ValidateProductBeforeCopy
      Throw New NotImplementedException(" ValidateProductBeforeCopy is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' This member is not part of IProducts. It is reachable only through this class or a derived
    ''' one.
    ''' </summary>
    Public Overridable Function CreateNewXBTProduct(ByVal SourceProduct As IProduct) As IProduct
      Throw New NotImplementedException(" CreateNewXBTProduct is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' This wider overload is not bound to IProducts. Calls through the interface reach only the
    ''' shorter overload.
    ''' </summary>
    Public Overridable Overloads Function ValidateProductBeforeCopy(ByVal SourceProduct As IProduct, ByVal ParentProductNew As String, ByVal ProductCodeNew As String, ByVal FullProductNameNew As String, ByVal ProdDescNew As String, ByVal StartDateNew As Date, ByVal EndDateNew As Date, ByVal MBRLevel2New As String, ByVal MBRLevel3New As String, ByVal ImpMaskOnSysAccts As Boolean, ByVal ImpMaskOnRevenueAccts As Boolean, ByVal GLAccountMask As String, ByVal ProductTypeCode As String, ByVal AdTypeCode As String, ByVal AdSizeCode As String, ByVal AdPremiumPositionCode As String) As String
      Throw New NotImplementedException(" ValidateProductBeforeCopy is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

		''' <summary>
		''' Always throws, even when countOnly is True.
		''' </summary>
		Public Overridable Function UpdateFreeShippingFlag(args As NameValueCollection, countOnly As Boolean) As Long Implements IProducts.UpdateFreeShippingFlag
			Throw New System.NotImplementedException(" UpdateFreeShippingFlag is not implemeted in the generated layer.  Please use the base layer method.")
		End Function
  End Class

 End Namespace

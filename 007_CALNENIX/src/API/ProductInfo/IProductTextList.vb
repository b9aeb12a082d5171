' Typed collection of product texts. Four CreateText overloads build an entry from text and type,
' optionally with a language and a related product ID, and RemoveText drops an entry by ID.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductTextList classes implement.
  ''' </summary>
  Public Interface IProductTextList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductText
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductText) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductText
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductText
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductText)
    ''' <summary>
    ''' TextId is Optional with a default of 0, so omitting it passes 0. The overloads differ only
    ''' in whether a language string and a related product ID are given.
    ''' </summary>
    Overloads Function CreateText(ByVal Text As String, ByVal TextType As String, Optional ByVal TextId As Long = 0) As CALNENIX.API.ProductInfo.IProductText
    Overloads Function CreateText(ByVal Text As String, ByVal TextType As String, ByVal Language As String, Optional ByVal TextId As Long = 0) As CALNENIX.API.ProductInfo.IProductText
    ''' <summary>
    ''' Returns a Boolean rather than the removed item.
    ''' </summary>
    Function RemoveText(ByVal TextId As Long) As Boolean
    ''' <summary>
    ''' RelatedProductId comes first in these two overloads. A call such as CreateText(5, "a", "b")
    ''' binds here, because the Text-first overload would need a narrowing Long-to-String
    ''' conversion. CreateText("a", "b", "c") binds to the language overload.
    ''' </summary>
    Overloads Function CreateText(ByVal RelatedProductId As Long, ByVal Text As String, ByVal TextType As String, Optional ByVal TextId As Long = 0) As CALNENIX.API.ProductInfo.IProductText
    Overloads Function CreateText(ByVal RelatedProductId As Long, ByVal Text As String, ByVal TextType As String, ByVal Language As String, Optional ByVal TextId As Long = 0) As CALNENIX.API.ProductInfo.IProductText
  End Interface
End Namespace

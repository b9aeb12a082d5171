' Manages the text entries of a product and keeps the parent product's web control pointing at its
' WEB_SHORT and WEB_LONG texts. Every CreateText overload ends in the four-argument
' Text/TextType/Language version, which accepts only five type codes; the related-product
' overloads also set RelatedProductId. SetWebControlTextIds is shared by creation, removal and
' Validate. Creation fills only empty web-control slots, removal clears a slot to 0, and Validate
' overwrites each slot from the texts after base validation.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.Generated.ProductInfo
Imports CALNENIX.Common

Namespace ProductInfo
  <Serializable()> _
  Public Class ProductTextList
    Inherits CALNENIX.API.Generated.ProductInfo.ProductTextList

#Region "Constructors"

    ''' <summary>
    ''' Serialization constructor; the serialized state goes straight to the base collection.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' This constructor initializes the organization context of the collection
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      ' Only the base receives the organization context; nothing is loaded here.
      MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region "Private variables"
    ''' <summary>
    ''' The three fields below hold the arguments of the latest CreateText call that passed the
    ''' empty-string check, and each such call overwrites them.
    ''' </summary>
    Private _TextId As Long
    Private _Language As String
    Private _TextType As String
#End Region

#Region "private Methods"
    ''' <summary>
    ''' This method is used to update the respective TextIds in web controls for the texts in webcontrols.
    ''' </summary>
    ''' <param name="TextId">Texts TextId</param>
    ''' <param name="TextType">Text's TextTypeCode</param>
    ''' <param name="CheckNothing">If true 
    '''  Check the Webcontrols textids.
    '''    If they are nothing setup the values,
    '''    If they contain values, do nothing
    '''  If false just setup the webcontrol textids.
    '''  </param>
    ''' <remarks></remarks>
    Private Sub SetWebControlTextIds(ByVal TextId As Long, ByVal TextType As String, ByVal CheckNothing As Boolean)
      Dim oProduct As IProduct = Nothing

      ' Only a product parent has a web control, so with any other parent the call does nothing.
      If TypeOf ParentObject Is IProduct Then
        oProduct = CType(ParentObject, IProduct)

        If oProduct.WebControl IsNot Nothing Then
          ' Only WEB_SHORT and WEB_LONG map to web-control slots; any other type code, including
          ' the other three that CreateText accepts, leaves the web control unchanged.
          Select Case TextType
            Case "WEB_SHORT"
              If CheckNothing Then
                ' With CheckNothing set, a slot that already refers to a text with a nonzero id is
                ' kept, so a second WEB_SHORT text does not take it over; a missing text or id 0
                ' counts as empty.
                If oProduct.WebControl.WebShortText Is Nothing OrElse oProduct.WebControl.WebShortText.ProductTextId = 0 Then
                  oProduct.WebControl.WebShortTextId = TextId
                End If
              Else
                oProduct.WebControl.WebShortTextId = TextId
              End If
            Case "WEB_LONG"
              If CheckNothing Then
                If oProduct.WebControl.WebLongText Is Nothing OrElse oProduct.WebControl.WebLongText.ProductTextId = 0 Then
                  oProduct.WebControl.WebLongTextId = TextId
                End If
              Else
                oProduct.WebControl.WebLongTextId = TextId
              End If
          End Select
        End If
      End If
    End Sub

    Private Sub UpdateTextId()
      Dim iTextsToUpdate As IProductText
      Dim sLanguage As String = "EN-US"

      'Update the textIds of the related Webcontrol.
      For Each iTextsToUpdate In Me
        With iTextsToUpdate
          ' Overwrites with CheckNothing False, so where several texts share a type the web
          ' control ends up with the id of the last one enumerated.
          SetWebControlTextIds(.ProductTextId, .TextTypeCodeString, False)
        End With
      Next
    End Sub

#End Region

#Region "Public Methods"

    Public Overrides Function CreateText(ByVal Text As String, _
                                         ByVal TextType As String, _
                                         Optional ByVal TextId As Long = 0) As IProductText
      ' Texts created without a language default to EN-US.
      Dim Language As String = "EN-US"
      Return CreateText(Text, TextType, Language, TextId)
    End Function

    Public Overrides Function CreateText(ByVal Text As String, _
                                        ByVal TextType As String, _
                                        ByVal Language As String, _
                                        Optional ByVal TextId As Long = 0) As IProductText

      ' Empty type or language returns Nothing before the fields change or any item is added.
      If TextType.Length = 0 OrElse Language.Length = 0 Then
        Return Nothing
      End If

      _Language = Language
      _TextType = TextType
      _TextId = TextId

      ' Select Case True takes the first case that holds; any type code outside these five falls
      ' through to Return Nothing with nothing added.
      Select Case True
        Case Utilities.StringsEqual(TextType, "PRODUCT_DESCR"), _
             Utilities.StringsEqual(TextType, "RELATED_PROD"), _
             Utilities.StringsEqual(TextType, "WEB_LONG"), _
             Utilities.StringsEqual(TextType, "WEB_SHORT"), _
             Utilities.StringsEqual(TextType, "FND_THANK_YOU")
          Dim ProductText As IProductText = AddNew()
          With ProductText
            .Text = Text
            ' The language string is turned into a code object through the language list.
            .Language = .Language.List(Language).ToCodeObject()
            .TextTypeCode.Code = TextType
          End With
          ' RELATED_PROD texts are never linked to the web control.
          If Not Utilities.StringsEqual(TextType, "RELATED_PROD") Then
            SetWebControlTextIds(CType(ProductText.ProductTextId, Long), ProductText.TextTypeCodeString, True)
          End If

          Return ProductText

      End Select
      Return Nothing
    End Function

    Public Overrides Function CreateText(ByVal RelatedProductId As Long, ByVal Text As String, _
                                         ByVal TextType As String, Optional ByVal TextId As Long = 0) As IProductText
      Dim Language As String = "EN-US"
      Return CreateText(RelatedProductId, Text, TextType, Language, TextId)
    End Function

    Public Overrides Function CreateText(ByVal RelatedProductId As Long, ByVal Text As String, _
                                         ByVal TextType As String, ByVal Language As String, _
                                         Optional ByVal TextId As Long = 0) As IProductText

      Dim ProductText As IProductText = CreateText(Text, TextType, Language, TextId)

      If ProductText IsNot Nothing Then
        ' For example, CreateText(42, "x", "WEB_LONG") creates a WEB_LONG text and ignores 42; the
        ' id is stored only for RELATED_PROD and only when it is nonzero.
        If Utilities.StringsEqual(TextType, "RELATED_PROD") AndAlso RelatedProductId <> 0 Then
          ProductText.RelatedProductId = RelatedProductId
        End If
      End If

      Return ProductText
    End Function

    Public Overrides Function RemoveText(ByVal TextId As Long) As Boolean

      Dim iTextToRemove As IProductText = Nothing
      RemoveText = False

      For Each iTextToRemove In Me
        If iTextToRemove.ProductTextId = TextId Then
          ' The web-control slot for the matched text's type is cleared to 0 before the text
          ' leaves the collection.
          SetWebControlTextIds(0, CType(iTextToRemove, IProductText).TextTypeCodeString, False)
          RemoveText = True
          Exit For
        End If
      Next

      If RemoveText Then
        ' Removal waits until after the loop so the collection is not changed while For Each is
        ' enumerating it.
        Me.Remove(CType(iTextToRemove, IProductText))
      End If
    End Function

    Protected Overrides Function Validate() As Boolean
      ' The base result is not returned directly; the answer is IsValid, read after the
      ' web-control ids are synced.
      MyBase.Validate()
      UpdateTextId()

      Return Me.IsValid
    End Function

#End Region

  End Class
End Namespace

' Adds duplicate checks for newly added web texts, keeps the parent product's web control pointing
' at its English web texts, and links texts to product relations. Validation compares a new entry
' against its container and the product's text list. The language setter writes this entry's id
' into the web control. The related-product id reads and writes the first matching relation in the
' parent product's Relations. All three rely on the entry being attached to a product through
' Product or ParentObject.
Imports Milerel.DataServices.Common
Imports System.Data.SqlDbType
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports System.ComponentModel
Imports CALNENIX.API.Core.Validation

Namespace ProductInfo

    <Serializable()> _
       Public Class ProductText
        Inherits Generated.ProductInfo.ProductText

        ''' <summary>
        ''' Cached related-product id. A value of 0 means not yet known, so the getter tries to look
        ''' it up from the product's relations.
        ''' </summary>
        Dim _RelatedProductId As Long = 0

#Region "Constructors"

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

        Public Overrides Sub Validate()
            MyBase.Validate()

            ' Only entries in Added state that sit in a product text list are checked, and only
            ' for WEB_SHORT and WEB_LONG, compared case-insensitively.
            If ObjectState = CALNENIX.Enumerations.BusinessObjectState.Added AndAlso Not Me.Container Is Nothing Then
                If Not TypeOf (Me.Container) Is IProductTextList Then Return
                Select Case TextTypeCodeString.ToUpper
                    Case "WEB_SHORT", "WEB_LONG"
                        Dim Params As System.Collections.Specialized.ListDictionary = New System.Collections.Specialized.ListDictionary
                        Params.Add("ProductId", ProductId)
                        Params.Add("TextTypeCode", Me.TextTypeCodeString)
                        ' Finds entries in the same container with the same product id and text
                        ' type. The first one that is neither Added nor Deleted gives its
                        ' ProductTextId to this entry, so the new text takes over the id of the
                        ' stored record.
                        Dim Errrors As Core.IBusinessObject() = CType(Me.Container, IProductTextList).FindAll(Params)

                        If Errrors.Length > 0 Then
                            For I As Integer = 0 To Errrors.Length - 1
                                If Errrors(I).ObjectState <> CALNENIX.Enumerations.BusinessObjectState.Added AndAlso Errrors(I).ObjectState <> CALNENIX.Enumerations.BusinessObjectState.Deleted Then
                                    ProductTextId = CType(Errrors(I), IProductText).ProductTextId
                                    Exit For
                                End If
                            Next
                        End If
                        LanguageExistsIssue.Assert(False, Me, String.Empty)


                        ' Matches product texts on text type, product id (compared as strings) and
                        ' language. When more than one matches, the language issue is asserted
                        ' with True and the language string, after the earlier call with False.
                        Dim errors1 As IEnumerable = From rv As IProductText In Product.TextList.Cast(Of Object)() _
                                                     Where CALNENIX.Common.Utilities.StringsEqual(rv.TextTypeCodeString, Me.TextTypeCodeString) AndAlso _
                                                     CALNENIX.Common.Utilities.StringsEqual(CStr(rv.ProductId), CStr(Me.ProductId)) AndAlso _
                                                     CALNENIX.Common.Utilities.StringsEqual(rv.LanguageString, Me.LanguageString) _
                                                     Select rv
                        If errors1 IsNot Nothing AndAlso errors1.Cast(Of IProductText).Count > 1 Then
                            LanguageExistsIssue.Assert(True, Me, Me.LanguageString)
                        End If


                End Select

            End If
        End Sub



        Public Overrides Property Language() As Core.ICode
            Get
                Return MyBase.Language
            End Get
            Set(ByVal Value As Core.ICode)
                ' The base value is stored first. The web control is then updated according to
                ' whether the language code equals "EN-US" exactly, which is a case-sensitive
                ' test.
                MyBase.Language = Value
                Dim defaultLanguage As String = "EN-US"
                If String.Equals(MyBase.Language.Code, defaultLanguage) Then

                    If Not Me.Product Is Nothing AndAlso Not Me.Product.WebControl Is Nothing Then
                        ' For an English WEB_SHORT or WEB_LONG text, this entry's ProductTextId
                        ' becomes the web control's short or long text id. RELATED_PROD and other
                        ' types leave the control unchanged.
                        Select Case Me.TextTypeCodeString
                            Case "WEB_SHORT"
                                Me.Product.WebControl.WebShortTextId = Me.ProductTextId
                            Case "WEB_LONG"
                                Me.Product.WebControl.WebLongTextId = Me.ProductTextId
                            Case "RELATED_PROD"
                        End Select
                    End If
                Else
                    ' Switching a web text to any other language clears the matching web control
                    ' id.
                    If Not Me.Product Is Nothing AndAlso Not Me.Product.WebControl Is Nothing Then
                        Select Case Me.TextTypeCodeString
                            Case "WEB_SHORT"
                                Me.Product.WebControl.WebShortTextId = Nothing
                            Case "WEB_LONG"
                                Me.Product.WebControl.WebLongTextId = Nothing
                            Case "RELATED_PROD"
                        End Select
                    End If
                End If
            End Set
        End Property


        Public Overrides Property RelatedProductId As Long
            Get

                Dim parentProduct As IProduct = Nothing
                If Not ParentObject Is Nothing AndAlso TypeOf (ParentObject) Is IProduct Then
                    parentProduct = CType(ParentObject, IProduct)
                End If

                ' The lookup runs only while the cached value is 0 and the parent is a product
                ' with relations. The first relation whose TextId equals this ProductTextId
                ' supplies the id, and a found value is kept for later reads.
                If _RelatedProductId = 0 AndAlso Not parentProduct Is Nothing AndAlso parentProduct.Relations IsNot Nothing Then

                    Dim oRelations As IBusinessObject() = Me.Product.Relations.FindAll("TextId", Me.ProductTextId)
                    If oRelations IsNot Nothing AndAlso oRelations.Length > 0 Then
                        _RelatedProductId = CType(oRelations(0), IProductRelation).RelatedProductId
                    End If
                End If
                Return _RelatedProductId
            End Get

            Set(ByVal value As Long)
                ' Stores the id, then syncs the text id with the first relation of the parent
                ' product that points to this related product.
                _RelatedProductId = value

                Dim relatedProductTexId As Long = 0
                Dim parentProduct As IProduct = Nothing
                If Not ParentObject Is Nothing AndAlso TypeOf (ParentObject) Is IProduct Then
                    parentProduct = CType(ParentObject, IProduct)
                    If parentProduct.Relations IsNot Nothing Then
                        Dim oRelations As IBusinessObject() = parentProduct.Relations.FindAll("RelatedProductId", _RelatedProductId)
                        If oRelations IsNot Nothing AndAlso oRelations.Length > 0 Then
                            relatedProductTexId = CType(oRelations(0), IProductRelation).TextId
                            ' If the relation already has a text id, say 42, this entry adopts 42
                            ' as its ProductTextId. If the relation has 0, it is given this
                            ' entry's id instead.
                            If relatedProductTexId > 0 Then
                                Me.ProductTextId = relatedProductTexId
                            Else
                                CType(oRelations(0), IProductRelation).TextId = Me.ProductTextId
                            End If
                        End If
                    End If
                End If

            End Set
        End Property

    End Class
End Namespace

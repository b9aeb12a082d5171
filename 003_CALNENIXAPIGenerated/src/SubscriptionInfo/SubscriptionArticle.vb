' Represents one subscription article as a business object whose fields are read and written
' through the base class's Getter and Setter, keyed by property name. The constructors only
' forward to BusinessObject, for a blank object, one held by a collection with or without a data
' row, one built from a schema, or one being deserialized. The code-typed ArticleClassCode has a
' string companion that resolves text to a code object. The audit fields, ConcurrencyId and the
' related Authors, Issue and Product have no setters. The shared PropertyDescriptors method lists
' the bindable properties in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace SubscriptionInfo
<Serializable()> _
<System.ComponentModel.Description("Subscription Article")> _
Public Class SubscriptionArticle : Inherits BusinessObject : Implements API.SubscriptionInfo.ISubscriptionArticle

#Region " New "

   Public Sub New()
      MyBase.New()
   End Sub

   Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      ' Passes Nothing for the row, so the object is attached to the collection without any row
      ' data.
      MyBase.New(Container, Nothing)
   End Sub

   Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
   End Sub

   Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
   End Sub

   ''' <summary>
   ''' Required by the ISerializable pattern so that deserialization of this Serializable class can
   ''' hand its state to the base class.
   ''' </summary>
   Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
   End Sub

#End Region


#Region " ContainerType "

   ''' <summary>
   ''' Reports SubscriptionArticles as the collection type that holds this object, so the base class
   ''' can relate the object to that collection.
   ''' </summary>
   Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
            Return GetType(SubscriptionArticles)
      End Get
   End Property

#End Region

#Region " SubArticleId Property "

   ''' <summary>
   ''' Each field property is Overridable and uses the property name as the key, so a renamed
   ''' property must keep the key string in step with the name in PropertyDescriptors.
   ''' </summary>
   Public Overridable Property SubArticleId() As Long Implements API.SubscriptionInfo.ISubscriptionArticle.SubArticleId
      Get
         Return Getter("SubArticleId")
      End Get
      Set(Value As Long)
         Setter("SubArticleId", Value)
      End Set
   End Property

#End Region
#Region " ProductId Property "

   Public Overridable Property ProductId() As Long Implements API.SubscriptionInfo.ISubscriptionArticle.ProductId
      Get
         Return Getter("ProductId")
      End Get
      Set(Value As Long)
         Setter("ProductId", Value)
      End Set
   End Property

#End Region
#Region " IssueSeq Property "

   Public Overridable Property IssueSeq() As Long Implements API.SubscriptionInfo.ISubscriptionArticle.IssueSeq
      Get
         Return Getter("IssueSeq")
      End Get
      Set(Value As Long)
         Setter("IssueSeq", Value)
      End Set
   End Property

#End Region
#Region " SupplementSeq Property "

   Public Overridable Property SupplementSeq() As Long Implements API.SubscriptionInfo.ISubscriptionArticle.SupplementSeq
      Get
         Return Getter("SupplementSeq")
      End Get
      Set(Value As Long)
         Setter("SupplementSeq", Value)
      End Set
   End Property

#End Region
#Region " Title Property "

   Public Overridable Property Title() As String Implements API.SubscriptionInfo.ISubscriptionArticle.Title
      Get
         Return Getter("Title")
      End Get
      Set(Value As String)
         Setter("Title", Value)
      End Set
   End Property

#End Region
#Region " PageNumber Property "

   Public Overridable Property PageNumber() As Integer Implements API.SubscriptionInfo.ISubscriptionArticle.PageNumber
      Get
         Return Getter("PageNumber")
      End Get
      Set(Value As Integer)
         Setter("PageNumber", Value)
      End Set
   End Property

#End Region
#Region " ArticleClassCode Property "

   Public Overridable Property ArticleClassCode() As CALNENIX.API.Core.ICode Implements API.SubscriptionInfo.ISubscriptionArticle.ArticleClassCode
      Get
         Return Getter("ArticleClassCode")
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
         Setter("ArticleClassCode", Value)
      End Set
   End Property

   ''' <summary>
   ''' Not Overridable, unlike the other properties, so derived classes cannot replace the string
   ''' form.
   ''' </summary>
   Public Property ArticleClassCodeString() As String Implements API.SubscriptionInfo.ISubscriptionArticle.ArticleClassCodeString
      Get
         ' Reads the same "ArticleClassCode" key as the typed property, with an extra True
         ' argument to Getter.
         Return Getter("ArticleClassCode", True)
      End Get
      Set(Value As String)
         ' Looks the text up through the List reached from the current ArticleClassCode and
         ' assigns the code object to the typed property, so the write goes through its Setter and
         ' any override of it.
         ArticleClassCode = ArticleClassCode.List(Value).ToCodeObject
      End Set
   End Property

#End Region
#Region " Description Property "

   Public Overridable Property Description() As String Implements API.SubscriptionInfo.ISubscriptionArticle.Description
      Get
         Return Getter("Description")
      End Get
      Set(Value As String)
         Setter("Description", Value)
      End Set
   End Property

#End Region
#Region " AddedBy Property "

   ''' <summary>
   ''' The audit fields below have no setter, so their values come only from what the base class
   ''' holds, such as a loaded row.
   ''' </summary>
   Public Overridable ReadOnly Property AddedBy() As String Implements API.SubscriptionInfo.ISubscriptionArticle.AddedBy
      Get
         Return Getter("AddedBy")
      End Get
   End Property

#End Region
#Region " AddedOn Property "

   Public Overridable ReadOnly Property AddedOn() As Date Implements API.SubscriptionInfo.ISubscriptionArticle.AddedOn
      Get
         Return Getter("AddedOn")
      End Get
   End Property

#End Region
#Region " ChangedBy Property "

   Public Overridable ReadOnly Property ChangedBy() As String Implements API.SubscriptionInfo.ISubscriptionArticle.ChangedBy
      Get
         Return Getter("ChangedBy")
      End Get
   End Property

#End Region
#Region " ChangedOn Property "

   Public Overridable ReadOnly Property ChangedOn() As Date Implements API.SubscriptionInfo.ISubscriptionArticle.ChangedOn
      Get
         Return Getter("ChangedOn")
      End Get
   End Property

#End Region
#Region " ConcurrencyId Property "

   ''' <summary>
   ''' Read-only, so this class cannot change the value that the base class holds for it.
   ''' </summary>
   Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.SubscriptionInfo.ISubscriptionArticle.ConcurrencyId
      Get
         Return Getter("ConcurrencyId")
      End Get
   End Property

#End Region
#Region " Authors Property "

   ''' <summary>
   ''' Authors, Issue and Product are read through Getter by name, so the base class supplies these
   ''' related objects and callers cannot replace them.
   ''' </summary>
   Public Overridable ReadOnly Property Authors() As API.SubscriptionInfo.ISubscriptionArticleAuthors Implements API.SubscriptionInfo.ISubscriptionArticle.Authors
      Get
         Return Getter("Authors")
      End Get
   End Property

#End Region
#Region " Issue Property "

   Public Overridable ReadOnly Property Issue() As API.SubscriptionInfo.ISubscriptionIssue Implements API.SubscriptionInfo.ISubscriptionArticle.Issue
      Get
         Return Getter("Issue")
      End Get
   End Property

#End Region
#Region " Product Property "

   Public Overridable ReadOnly Property Product() As API.ProductInfo.IProduct Implements API.SubscriptionInfo.ISubscriptionArticle.Product
      Get
         Return Getter("Product")
      End Get
   End Property

#End Region



#Region " Child Construction "

   Public Overridable Function CreateArticleAuthor(ByVal AuthorName As String, ByVal AuthorParticipationCode As String, Optional ByVal AuthorMasterCustomer As String = Nothing, Optional ByVal AuthorSubCustomer As Integer = 0) As API.SubscriptionInfo.ISubscriptionArticleAuthor Implements API.SubscriptionInfo.ISubscriptionArticle.CreateArticleAuthor
      ' Every call throws, so adding an author at this level needs a derived class that overrides
      ' this Overridable function.
      Throw New NotImplementedException(" CreateArticleAuthor is not implemeted in the generated layer.  Please use the base layer method.")
   End Function

#End Region

   ''' <summary>
   ''' Shadows hides any shared PropertyDescriptors of the base class, so which method runs depends
   ''' on the type named in the call.
   ''' </summary>
   Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim result As System.ComponentModel.PropertyDescriptorCollection
      ' A bound of 12 gives 13 slots, indexes 0 through 12, one for each name below; adding a
      ' property means raising the bound.
      Dim Properties(12) As String
      Dim Attributes(0) As Attribute

      Properties(0) = "SubArticleId"

      Properties(1) = "ProductId"

      Properties(2) = "IssueSeq"

      Properties(3) = "SupplementSeq"

      Properties(4) = "Title"

      Properties(5) = "PageNumber"

      Properties(6) = "ArticleClassCode"

      Properties(7) = "Description"

      Properties(8) = "AddedBy"

      Properties(9) = "AddedOn"

      Properties(10) = "ChangedBy"

      Properties(11) = "ChangedOn"

      Properties(12) = "ConcurrencyId"

      ' The single attribute filter keeps only properties marked Bindable(True).
      Attributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' Reads the properties of the API type registered for ISubscriptionArticle, which need not
      ' be this class, through the application's type cache.
      result = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.SubscriptionInfo.ISubscriptionArticle)), Attributes)
      ' PropertyDescriptorCollection.Sort puts the named properties first in array order and the
      ' rest, such as Authors or ArticleClassCodeString if bindable, after them in alphabetical
      ' order.
      Return result.Sort(Properties)
   End Function

End Class
End Namespace

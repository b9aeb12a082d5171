' Holds typed web shopping cart item questionnaire records on top of a shared business-object
' collection base, and declares the table schema those records map to. InitializeClass names the
' list, stores the list and item interfaces and resolves their concrete types through
' App.GetAPITypeForInterface. InitializeSchema reads the stored list interface to name its schema,
' so it needs InitializeClass to have run first, or _ListInterface.FullName fails on Nothing. The
' public members cast base-collection results to the item interface, and the keyed Fill overload
' builds a two-value filter before calling the base Fill.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
#Region "WebShoppingCartItemQuestionnaires Business Object Collection"

Namespace WebInfo
''' <summary>
''' A collection of Web Shopping Cart Item Questionnaire objects
''' </summary>
<Serializable()> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of Web Shopping Cart Item Questionnaire objects")> _
<System.ComponentModel.ListBindable(True)> _
Public Class WebShoppingCartItemQuestionnaires
    Inherits BusinessObjectCollection
    Implements API.WebInfo.IWebShoppingCartItemQuestionnaires

#Region "Public Interface"
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Every constructor only forwards its arguments to the matching base constructor; none of them
    ''' sets the list or item types, which InitializeClass does.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' This is the deserialization signature for a Serializable type, and it passes both arguments
    ''' unchanged to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' A name that is already set is kept, and only an empty name is replaced by the default
        ' collection name.
        If Me.Name.Length = 0 Then
            Me.Name = "WebShoppingCartItemQuestionnaires"
        End If
        Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.WebInfo
        ' The interfaces are stored first and the concrete types are derived from them, so
        ' changing an interface here changes which concrete classes the list and its items use;
        ' PropertyDescriptors resolves the item type the same way.
        Me._ListInterface = GetType(API.WebInfo.IWebShoppingCartItemQuestionnaires)
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(API.WebInfo.IWebShoppingCartItemQuestionnaire)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.WebInfo.IWebShoppingCartItemQuestionnaire Implements API.WebInfo.IWebShoppingCartItemQuestionnaires.Item
        Get
            ' An out-of-range index returns Nothing instead of throwing: with 3 items, indexes 0
            ' to 2 return an item, while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < MyBase.Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), API.WebInfo.IWebShoppingCartItemQuestionnaire)
            End If
            Return Nothing
        End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal ApplicationQuestionId As Long, ByVal WebShoppingCartItemId As Long)
      ' The filter is reset before the two key values are added, and the parameterless Fill then
      ' runs with that filter; the filter names must match the Name entries in InitializeSchema.
      Filter.Reset()
      ' Values go in as text through CStr, so for example 42 becomes "42".
      Filter.Add("ApplicationQuestionId", CStr(ApplicationQuestionId))
      Filter.Add("WebShoppingCartItemId", CStr(WebShoppingCartItemId))
      Fill()
    End Sub

    Public Function Add(ByVal Item As API.WebInfo.IWebShoppingCartItemQuestionnaire) As Integer _
       Implements API.WebInfo.IWebShoppingCartItemQuestionnaires.Add
       
      ' The returned index is Count - 1 taken after the base Add, which is the new item's position
      ' only when the base appends at the end; adding to a 2-item list returns 2.
      MyBase.Add(Item)
      Return Count - 1
    End Function

    Public Shadows Function AddNew() As API.WebInfo.IWebShoppingCartItemQuestionnaire Implements API.WebInfo.IWebShoppingCartItemQuestionnaires.AddNew
      ' CType throws InvalidCastException if the base returns an object that does not implement
      ' the item interface.
      Return CType(MyBase.AddNew, API.WebInfo.IWebShoppingCartItemQuestionnaire)
    End Function

    Public Function CreateNew() As API.WebInfo.IWebShoppingCartItemQuestionnaire Implements API.WebInfo.IWebShoppingCartItemQuestionnaires.CreateNew
      ' Unlike AddNew, this method makes no Add call of its own; it takes the object from
      ' BaseCreateNew, sets IsNewObjectFlag to True and returns it cast to the item interface.
      Dim obj = CType(MyBase.BaseCreateNew(), IBusinessObject)
      obj.IsNewObjectFlag = True
      Return CType(obj, API.WebInfo.IWebShoppingCartItemQuestionnaire)
    End Function

    Public Shadows Sub Remove(ByVal Item As API.WebInfo.IWebShoppingCartItemQuestionnaire) _
      Implements API.WebInfo.IWebShoppingCartItemQuestionnaires.Remove
      MyBase.Remove(Item)
    End Sub
#End Region

#Region "Private Implementation"
    Protected Overrides Sub InitializeSchema()
    Dim objSchema As ISchema
    Dim objPropertyInfoList As IPropertyInfoList


    ' The schema is named after the full name of the list interface that InitializeClass stored.
    objSchema = New Schema()
    objSchema.Name = Me._ListInterface.FullName
      objSchema.ItemCaption = "Web Shopping Cart Item Questionnaire"
      objSchema.TableName = "WEB_SHOPPING_CART_ITEM_QUESTIONNAIRE"
      ' CBool("False") evaluates to False, so the primary search group is switched off.
      objSchema.UsePrimarySearchGroup = CBool("False")
      objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
    ' objPropertyInfoList refers to the same object as objSchema, so every property added below
    ' becomes part of the schema registered at the end.
    objPropertyInfoList = objSchema

    '=================================================
    ' Properties
    '=================================================

    Dim objApplicationQuestionId As New LongValuePropertyInfo
    With objApplicationQuestionId 
      .Name = "ApplicationQuestionId"
      .ColumnName = "APP_QUESTION_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Data
      .Caption = "Application Question Id"
      .Description = "Application Question Id"
      .IsValueType = True
      .IsRequired = True
    ' KeyPosition 1 here and 2 on WebShoppingCartItemId form a two-part key, and no other property
    ' sets a KeyPosition; these are also the two values the keyed Fill filters on.
    .KeyPosition = 1
      .AccessModifier = AccessModifiers.Public 
      .TypeRef = "NUMERIC_ID"
    End With
      objPropertyInfoList.Add(objApplicationQuestionId)
      Dim objWebShoppingCartItemId As New LongValuePropertyInfo
    With objWebShoppingCartItemId 
      .Name = "WebShoppingCartItemId"
      .ColumnName = "WEB_SHOPPING_CART_ITEM_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Data
      .Caption = "Web Shopping Cart Item Id"
      .Description = "Web Shopping Cart Item Id"
      .IsValueType = True
      .IsRequired = True
    .KeyPosition = 2
      .AccessModifier = AccessModifiers.Public 
      .TypeRef = "NUMERIC_ID"
    End With
      objPropertyInfoList.Add(objWebShoppingCartItemId)
      Dim objQuestionResponseSeq As New IntegerValuePropertyInfo
    With objQuestionResponseSeq 
      .Name = "QuestionResponseSeq"
      .ColumnName = "QUESTION_RESPONSE_SEQ"
      .Type = GetType(Integer)
      .PropertyType = PropertyTypeEnum.Data
      .Caption = "Question Response Seq"
      .Description = "Question Response Seq"
      .IsValueType = True
      ' The response sequence is required but is not part of the key.
      .IsRequired = True
      .AccessModifier = AccessModifiers.Public 
      .TypeRef = "SORT_ORDER"
    End With
      objPropertyInfoList.Add(objQuestionResponseSeq)
      Dim objProductId As New LongValuePropertyInfo
    With objProductId 
      .Name = "ProductId"
      .ColumnName = "PRODUCT_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Data
      .Caption = "Product Id"
      .Description = "Product Id"
      .IsValueType = True
      .IsRequired = True
      .AccessModifier = AccessModifiers.Public 
      .TypeRef = "NUMERIC_ID"
    End With
      objPropertyInfoList.Add(objProductId)
      Dim objQuestionText As New StringValuePropertyInfo
    With objQuestionText 
      .Name = "QuestionText"
      .ColumnName = "QUESTION_TEXT"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Data
      .Caption = "Question Text"
      .Description = "Question Text"
      .IsValueType = True
      ' Text limits differ by column: 255 for the question, 2000 for the answer and 24 for the
      ' subcode.
      .MaxLength = 255
      .AccessModifier = AccessModifiers.Public 
      .TypeRef = "LONG_DESCRIPTION"
    End With
      objPropertyInfoList.Add(objQuestionText)
      Dim objAnswerText As New StringValuePropertyInfo
    With objAnswerText 
      .Name = "AnswerText"
      .ColumnName = "ANSWER_TEXT"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Data
      .Caption = "Answer Text"
      .Description = "Answer Text"
      .IsValueType = True
      .MaxLength = 2000
      .AccessModifier = AccessModifiers.Public 
      .TypeRef = "COMMENTS_LONG"
    End With
      objPropertyInfoList.Add(objAnswerText)
      Dim objAnswerSubcode As New StringValuePropertyInfo
    With objAnswerSubcode 
      .Name = "AnswerSubcode"
      .ColumnName = "ANSWER_SUBCODE"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Data
      .Caption = "Answer Subcode"
      .Description = "Answer Subcode"
      .IsValueType = True
      .MaxLength = 24
      .AccessModifier = AccessModifiers.Public 
      .TypeRef = "varchar"
    End With
      objPropertyInfoList.Add(objAnswerSubcode)
      Dim objAnswerDate As New DateValuePropertyInfo
    ' The answer and customer response dates set no IsRequired and no default.
    With objAnswerDate 
      .Name = "AnswerDate"
      .ColumnName = "ANSWER_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Data
      .Caption = "Answer Date"
      .Description = "Answer Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public 
      .TypeRef = "datetime"
    End With
      objPropertyInfoList.Add(objAnswerDate)
      Dim objCustomerResponseDate As New DateValuePropertyInfo
    With objCustomerResponseDate 
      .Name = "CustomerResponseDate"
      .ColumnName = "CUSTOMER_RESPONSE_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Data
      .Caption = "Customer Response Date"
      .Description = "Customer Response Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public 
      .TypeRef = "datetime"
    End With
      objPropertyInfoList.Add(objCustomerResponseDate)
      Dim objUniqueId As New LongValuePropertyInfo
    With objUniqueId 
      .Name = "UniqueId"
      .ColumnName = "UNIQUE_ID"
      .Type = GetType(Long)
      .PropertyType = PropertyTypeEnum.Data
      .Caption = "Unique Id"
      .Description = "Unique Id"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public 
      .TypeRef = "NUMERIC_ID"
    End With
      objPropertyInfoList.Add(objUniqueId)
      Dim objAddedBy As New StringValuePropertyInfo
    With objAddedBy 
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Data
      .Caption = "Added By"
      .Description = "Added By"
      .IsValueType = True
      .IsRequired = True
    ' The default is the literal text "user_name", and upper-case capitalization applies to this
    ' field.
    .DefaultValue = "user_name"
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = AccessModifiers.Public 
      .TypeRef = "USER_ID"
    End With
      objPropertyInfoList.Add(objAddedBy)
      Dim objAddedOn As New DateValuePropertyInfo
    With objAddedOn 
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Data
      .Caption = "Added On"
      .Description = "Added On"
      .IsValueType = True
      .IsRequired = True
    ' Today.Date is read when InitializeSchema runs, not when a record is added, so a schema built
    ' on one day keeps that day's date as its default afterwards.
    .DefaultValue = System.DateTime.Today.Date
      .AccessModifier = AccessModifiers.Public 
      .TypeRef = "datetime"
    End With
      objPropertyInfoList.Add(objAddedOn)
      Dim objChangedBy As New StringValuePropertyInfo
    With objChangedBy 
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Data
      .Caption = "Changed By"
      .Description = "Changed By"
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = AccessModifiers.Public 
      .TypeRef = "USER_ID"
    End With
      objPropertyInfoList.Add(objChangedBy)
      Dim objChangedOn As New DateValuePropertyInfo
    With objChangedOn 
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.Data
      .Caption = "Changed On"
      .Description = "Changed On"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public 
      .TypeRef = "datetime"
    End With
      objPropertyInfoList.Add(objChangedOn)
      Dim objConcurrencyId As New StringValuePropertyInfo
    With objConcurrencyId 
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Data
      .Caption = "Concurrency Id"
      .Description = "Concurrency Id"
      .IsValueType = True
      .IsRequired = True
    ' The concurrency value is stored as text with a default of "0" and a limit of 9 characters.
    .DefaultValue = "0"
      .MaxLength = 9
      .AccessModifier = AccessModifiers.Public 
      .TypeRef = "CONCURRENCY_ID"
    End With
      objPropertyInfoList.Add(objConcurrencyId)
      ' Unlike the other properties, this one is of Application type and holds an AppCode; its
      ' code parameter passes "RATE_STRUCTURE" as the Type value, and it sets no IsRequired.
      Dim objRateStructure As New CodePropertyInfo
    With objRateStructure 
      .Name = "RateStructure"
      .ColumnName = "RATE_STRUCTURE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.Application
      .Type = GetType(AppCode)
      .Caption = "Rate Structure"
      .Description = "Rate Structure"
      .AccessModifier = AccessModifiers.Public
    .Parameters.Add(New CodeParameter("Type", "RATE_STRUCTURE", False))
    End With
    objPropertyInfoList.Add(objRateStructure)
    ' The schema is added to Schemas only after all of its properties have been added.
    Schemas.Add(objSchema )
  End Sub

    ''' <summary>
    ''' The concrete item type is resolved from the item interface. If that type, or one of its base
    ''' types through FlattenHierarchy, has a public static PropertyDescriptors method, that method
    ''' supplies the result; otherwise TypeDescriptor reflects the type's properties. GetMethod
    ''' throws AmbiguousMatchException if more than one public static overload has that name.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Const BindingFlagsDefault = Reflection.BindingFlags.Static _
                       Or Reflection.BindingFlags.Public _
                       Or Reflection.BindingFlags.FlattenHierarchy
        Dim type = App.GetAPITypeForInterface(GetType(API.WebInfo.IWebShoppingCartItemQuestionnaire))
        Dim info = type.GetMethod("PropertyDescriptors", BindingFlagsDefault)

        If info Is Nothing Then
            ' Use .NET Type Reflection to get properties.
            Return System.ComponentModel.TypeDescriptor.GetProperties(type)
        End If

        ' The method is invoked with no instance and no arguments, so it must be static and take
        ' no parameters, and its result must cast to PropertyDescriptorCollection.
        Return CType(info.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region
End Class
End Namespace
#End Region

Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports CALNENIX.API

Namespace ApplicationInfo
''' <summary>
''' This class represents a collection of Application Caption Translation objects.
''' </summary>
<Serializable(),
Bindable(True),
Description("A collection of ApplicationCaptionTranslation objects."),
ListBindable(True)>
Public Class ApplicationCaptionTranslations
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.ApplicationInfo.IApplicationCaptionTranslations

    ''' <summary>
    ''' Create a new instance of an ApplicationCaptionTranslations
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Create a new instance of an application given a specific OrgUnitId
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Create a new instance of an ApplicationCaptionTranslations object taking a unique Name
    ''' </summary>
    ''' <param name="Name">Name of the object</param>
    ''' <param name="ParentObject">Parent Object</param>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Serialize this business object.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Set dynamic variables and call base class InitializeSchema()
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        'Set the list and item interface
        If Name.Length = 0 Then Name = "ApplicationCaptionTranslations"
        CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
        _ListInterface = GetType(IApplicationCaptionTranslations)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IApplicationCaptionTranslation)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub


#Region "Base Class Template Code - Do not edit this code."

    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationCaptionTranslation Implements IApplicationCaptionTranslations.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                Return MyBase.Item(nIndex)
            End If

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Fill by filtering 
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal EnglishCaption As String, ByVal Language As String) Implements CALNENIX.API.ApplicationInfo.IApplicationCaptionTranslations.Fill
        Me.Filter.Reset()
        Me.Filter.Add("EnglishCaption", EnglishCaption)
        Me.Filter.Add("Language", Language)
        Fill()
    End Sub

    ''' <summary>
    ''' This method is used to add an IApplicationCaptionTranslation to the collection
    ''' </summary>
    ''' <param name="Item">The ApplicationCaptionTranslation object</param>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationCaptionTranslation) As Integer
        MyBase.Add(CType(Item, IBusinessObject))

        Return Count - 1
    End Function

    ''' <summary>
    ''' This method is used to add a new IApplicationCaptionTranslation to the collection
    ''' </summary>
    ''' <returns>The new IApplicationCaptionTranslation object</returns>
    Public Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationCaptionTranslation Implements CALNENIX.API.ApplicationInfo.IApplicationCaptionTranslations.AddNew
        Return CType(MyBase.AddNew(), IApplicationCaptionTranslation)
    End Function

    ''' <summary>
    ''' This method is used to create, but not to add an IApplicationCaptionTranslation to the collection
    ''' </summary>
    ''' <returns>The new IApplicationCaptionTranslation object</returns>
    Public Overloads Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationCaptionTranslation Implements CALNENIX.API.ApplicationInfo.IApplicationCaptionTranslations.CreateNew
        Dim NewObject As IBusinessObject
        NewObject = MyBase.BaseCreateNew
        NewObject.IsNewObjectFlag = True
        Return CType(NewObject, IApplicationCaptionTranslation)
    End Function

    ''' <summary>
    ''' This method is used to remove an IApplicationCaptionTranslation from the collection.
    ''' </summary>
    ''' <param name="Item">The ApplicationCaptionTranslation object</param>
    ''' <remarks>If the object has changes it cannot be removed. Use the Delete method</remarks>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationCaptionTranslation) Implements CALNENIX.API.ApplicationInfo.IApplicationCaptionTranslations.Remove
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub


#End Region

#Region "Schema"

    ''' <summary>
    ''' Defines the Schema for the object
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As ISchema = New Core.Schema
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Application Caption Translation"
        Schema.TableName = "APP_CAPTION_TRANSLATION"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' ------------------------------------------------------------
        '   EnglishCaption Property (1) 
        ' ------------------------------------------------------------
        Dim cEnglishCaption As New StringValuePropertyInfo
        With cEnglishCaption
            .Name = "EnglishCaption"
            .ColumnName = "ENGLISH_CAPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.RegularProperty
            .Caption = "English Caption"
            .Description = "This value property displays the English caption."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MaxLength = 50
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With

        Schema.Add(cEnglishCaption)

        ' ------------------------------------------------------------
        '   TranslatedCaption Property (2) 
        ' ------------------------------------------------------------
        Dim cTranslatedCaption As New StringValuePropertyInfo
        With cTranslatedCaption
            .Name = "TranslatedCaption"
            .ColumnName = "TRANSLATED_CAPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.RegularProperty
            .Caption = "Translated Caption"
            .Description = "This value property displays the translated caption."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With

        Schema.Add(cTranslatedCaption)

        ' ------------------------------------------------------------
        '   AddedBy Property (3) 
        ' ------------------------------------------------------------
        Dim cAddedBy As New StringValuePropertyInfo
        With cAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.RegularProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UserId
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With

        Schema.Add(cAddedBy)

        ' ------------------------------------------------------------
        '   AddedOn Property (4) 
        ' ------------------------------------------------------------
        Dim cAddedOn As New DateValuePropertyInfo
        With cAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.RegularProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With

        Schema.Add(cAddedOn)

        ' ------------------------------------------------------------
        '   ChangedBy Property (5) 
        ' ------------------------------------------------------------
        Dim cChangedBy As New StringValuePropertyInfo
        With cChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.RegularProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UserId
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With

        Schema.Add(cChangedBy)

        ' ------------------------------------------------------------
        '   ChangedOn Property (6) 
        ' ------------------------------------------------------------
        Dim cChangedOn As New DateValuePropertyInfo
        With cChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.RegularProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With

        Schema.Add(cChangedOn)

        ' ------------------------------------------------------------
        '   ConcurrencyId Property (7) 
        ' ------------------------------------------------------------
        Dim cConcurrencyId As New LongValuePropertyInfo
        With cConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.RegularProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CONCURRENCY_ID"
        End With

        Schema.Add(cConcurrencyId)

        ' ------------------------------------------------------------
        '   Language Property (8) 
        ' ------------------------------------------------------------
        Dim cLanguage As New CodePropertyInfo
        With cLanguage
            .Name = "Language"
            .ColumnName = "LANGUAGE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppLanguage)
            .Caption = "Language"
            .Description = "This code property displays the language."
            .KeyPosition = 2
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = AccessModifiers.ReadWrite
        End With

        Schema.Add(cLanguage)

        Schemas.Add(Schema)

    End Sub

#End Region

    ''' <summary>
    ''' Get the PropertyDescriptorCollection of the type implementing IApplicationCaptionTranslation.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim InterfaceType As Type
        Dim method As Reflection.MethodInfo

        InterfaceType = App.GetAPITypeForInterface(GetType(IApplicationCaptionTranslation))

        method = InterfaceType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
        If method Is Nothing Then
            Return TypeDescriptor.GetProperties(InterfaceType)
        End If

        Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

End Class
End Namespace

' Defines a serializable, data-bindable collection of award program recognition items backed by
' the AWD_PROGRAM_RECOGNITION table. The constructors only forward their arguments to the base
' collection. InitializeClass names the collection and resolves the concrete list and item types
' from their interfaces through App.GetAPITypeForInterface. InitializeSchema then describes every
' column and registers the result. The typed members wrap base collection calls and cast results
' to IAwardProgramRecognition, while Fill(Long) narrows the shared Filter to one recognition id
' before loading.
Option Strict Off
Imports IAPI = CALNENIX.API.AwardInfo
Imports APC = CALNENIX.API.Core
Imports CALNENIX.API.Core
Imports System.Reflection
Imports System.ComponentModel
Imports CALNENIX.Enumerations

Namespace AwardInfo

  ''' <summary>
  ''' These attributes mark the collection for serialization and list data binding; the Description
  ''' text is metadata read through System.ComponentModel.
  ''' </summary>
  <Serializable()>
  <Bindable(True)>
  <ListBindable(True)>
  <Description("A collection of Award Program Recognition objects")>
  Public Class AwardProgramRecognitions

    Inherits APC.BusinessObjectCollection
    Implements IAPI.IAwardProgramRecognitions

#Region " Base Class Overrides and Overloads "

    ''' <summary>
    ''' Parameterless constructor; all setup is left to the base collection.
    ''' </summary>
    Public Sub New()

      MyBase.New()

    End Sub

    ''' <summary>
    ''' Hands the organization and organization unit identifiers to the base collection unchanged.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Creates the collection under a name and a parent business object, both passed straight to
    ''' the base constructor.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As iBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' Serialization constructor that rebuilds the collection from SerializationInfo by delegating
    ''' entirely to the base class.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub

    ''' <summary>
    ''' Fills in identity and type metadata. The name is only defaulted when it is empty, so a name
    ''' given to the (Name, ParentObject) constructor is kept and used in logs and error reports.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      'Initialize the name of this object.
      'It is used for logging/error reporting.
      If Me.Name.Length = 0 Then Me.Name = "AwardProgramRecognitions"

      ' Tags the collection as belonging to the AwardInfo namespace of the enumeration.
      Me.CALNENIXNamespace = Enumerations.NamespaceEnum.AwardInfo

      ' The interfaces are stored first because the concrete list and item types are looked up
      ' from them at runtime. This class therefore never names its item class directly and reaches
      ' items only through IAwardProgramRecognition.
      _ListInterface = GetType(IAPI.IAwardProgramRecognitions)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IAPI.IAwardProgramRecognition)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "Collection Interface Implementation"

    'Overload of IAwardProgramRecognitions.Item(nIndex)
    Public ReadOnly Property Item(nIndex As Integer) As IAPI.IAwardProgramRecognition Implements IAPI.IAwardProgramRecognitions.Item
      Get
        ' Any index outside 0 to Count - 1 yields Nothing instead of throwing. For example, with
        ' three items, index 3 or -1 returns Nothing.
        If (nIndex >= 0) And (nIndex < Items.Count) Then
          ' The base item is cast with DirectCast, so an element that does not implement
          ' IAwardProgramRecognition raises InvalidCastException rather than returning Nothing.
          Return DirectCast(MyBase.Item(nIndex), IAPI.IAwardProgramRecognition)
        End If

        Return Nothing

      End Get
    End Property

    'Overload of IAwardProgramRecognitions.Fill(AwardRecognitionId)
    Public Overridable Overloads Sub Fill(AwardRecognitionId As Long) Implements IAPI.IAwardProgramRecognitions.Fill

      ' The filter is reset before the single AwardRecognitionId condition is added, and then the
      ' parameterless Fill runs with it. The id is passed as text through CStr, so 42 becomes
      ' "42".
      Filter.Reset()
      Filter.Add("AwardRecognitionId", CStr(AwardRecognitionId))
      Fill()

    End Sub

    'Overload of IAwardProgramRecognitions.Add
    Public Overloads Function Add(Item As IAPI.IAwardProgramRecognition) As Integer Implements IAPI.IAwardProgramRecognitions.Add

      'Add the business object to the collection
      MyBase.Add(Item)

      'Return the index of the object in the collection
      Return Me.Count - 1
    End Function

    'IAwardProgramRecognitions.AddNew
    Public Overloads Function AddNew() As IAPI.IAwardProgramRecognition Implements IAPI.IAwardProgramRecognitions.AddNew
      ' Typed wrapper over the base AddNew; the created object is cast to the item interface
      ' before it is returned.
      Return DirectCast(MyBase.AddNew, IAPI.IAwardProgramRecognition)
    End Function
    'IAwardProgramRecognitions.CreateNew
    Public Function CreateNew() As IAPI.IAwardProgramRecognition Implements IAPI.IAwardProgramRecognitions.CreateNew
      ' The object from BaseCreateNew has IsNewObjectFlag set before it is returned, so callers
      ' receive an item already marked as new.
      Dim o = MyBase.BaseCreateNew
      o.IsNewObjectFlag = True
      Return DirectCast(o, IAPI.IAwardProgramRecognition)
    End Function

    'Overload of IAwardProgramRecognitions.Remove
    Public Overloads Sub Remove(Item As IAPI.IAwardProgramRecognition) Implements IAPI.IAwardProgramRecognitions.Remove
      ' Removal is delegated to the base collection with the item as given.
      MyBase.Remove(Item)
    End Sub

#End Region

#Region "IBusinessObject Implementation "

    ''' <summary>
    ''' Builds the one schema for this collection. It maps each property name to a column of
    ''' AWD_PROGRAM_RECOGNITION and records its type, limits, capitalization and whether it is
    ''' required.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      ' The schema is named after the list interface's full name rather than the concrete type,
      ' which matches the interface-based lookup in InitializeClass.
      Dim oSchema As APC.ISchema = New APC.Schema

      With oSchema
        .Name = Me._ListInterface.FullName
        .ItemCaption = "Award Program Recognition"
        .TableName = "AWD_PROGRAM_RECOGNITION"
        .DatabaseObjectType = APC.DatabaseObjectTypeEnum.Table


        ' OrganizationId is required, holds at most 8 characters, is kept in upper case, and maps
        ' to ORG_ID.
        Dim propOrganizationId As New StringValuePropertyInfo
        With propOrganizationId
          .Name = "OrganizationId"
          .ColumnName = "ORG_ID"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Organization Id"
          .Description = "This value property displays the name of the organization."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 8
          .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
          .AccessModifier = Enumerations.AccessModifiers.ReadWrite
          .TypeRef = "ORG"
        End With
        .Add(propOrganizationId)

        ' OrganizationUnitId follows the same rules as OrganizationId: required, 8 characters,
        ' upper case, and TypeRef ORG.
        Dim propOrganizationUnitId As New StringValuePropertyInfo
        With propOrganizationUnitId
          .Name = "OrganizationUnitId"
          .ColumnName = "ORG_UNIT_ID"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Organization Unit Id"
          .Description = "This value property displays the Organization Unit."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 8
          .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
          .AccessModifier = Enumerations.AccessModifiers.ReadWrite
          .TypeRef = "ORG"
        End With
        .Add(propOrganizationUnitId)

        ' AwardRecognitionId is the only property here given a KeyPosition, so it alone forms the
        ' key. It is auto-numbered with the number generated up front and ranges from 0 to
        ' 999999999999. Fill(Long) filters on this property name.
        Dim propAwardRecognitionId As New LongValuePropertyInfo
        With propAwardRecognitionId
          .Name = "AwardRecognitionId"
          .ColumnName = "AWARD_RECOGNITION_ID"
          .Type = GetType(Long)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Award Recognition Id"
          .Description = "This value property displays the Award Recognition Id."
          .IsValueType = True
          .IsAutoNumbered = True
          .IsNumberGeneratedUpfront = True
          .IsRequired = True
          .KeyPosition = 1
          .MinValue = 0L
          .MaxValue = 999999999999L
          .AccessModifier = Enumerations.AccessModifiers.ReadWrite
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(propAwardRecognitionId)

        ' AwardId is required but not part of the key, and it allows a range symmetric around
        ' zero, from -999999999999 to 999999999999.
        Dim propAwardId As New LongValuePropertyInfo
        With propAwardId
          .Name = "AwardId"
          .ColumnName = "AWARD_ID"
          .Type = GetType(Long)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Award Id"
          .Description = "This value property displays the Award Id."
          .IsValueType = True
          .IsRequired = True
          .MinValue = -999999999999L
          .MaxValue = 999999999999L
          .AccessModifier = Enumerations.AccessModifiers.ReadWrite
          .TypeRef = "NUMERIC_ID"
        End With
        .Add(propAwardId)

        ' Description is optional and holds up to 255 characters, with no capitalization rule.
        Dim propDescription As New StringValuePropertyInfo
        With propDescription
          .Name = "Description"
          .ColumnName = "DESCRIPTION"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Description"
          .Description = "This value property displays the Description of Recognition Level."
          .IsValueType = True
          .MaxLength = 255
          .AccessModifier = Enumerations.AccessModifiers.ReadWrite
          .TypeRef = "LONG_DESCRIPTION"
        End With
        .Add(propDescription)

        ' The property name AwardedAmount differs from its column AMOUNT. Values run from zero to
        ' 9999999999999.99, which gives thirteen integer digits and two decimals.
        Dim propAwardedAmount As New DecimalValuePropertyInfo
        With propAwardedAmount
          .Name = "AwardedAmount"
          .ColumnName = "AMOUNT"
          .Type = GetType(Decimal)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Awarded Amount"
          .Description = "This value property displays the Awarded Amount."
          .IsValueType = True
          .MinValue = Decimal.Zero
          .MaxValue = 9999999999999.99D
          .AccessModifier = Enumerations.AccessModifiers.ReadWrite
          .TypeRef = "AMOUNT"
        End With
        .Add(propAwardedAmount)

        ' AddedBy and AddedOn are required audit fields, while ChangedBy and ChangedOn further
        ' down are optional. User ids are upper case and at most 20 characters.
        Dim propAddedBy As New StringValuePropertyInfo
        With propAddedBy
          .Name = "AddedBy"
          .ColumnName = "ADDOPER"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Added By"
          .Description = "This value property displays the name of the person who added this record."
          .IsValueType = True
          .IsRequired = True
          .MaxLength = 20
          .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
          .AccessModifier = Enumerations.AccessModifiers.ReadWrite
          .TypeRef = "USER_ID"
        End With
        .Add(propAddedBy)

        ' AddedOn maps to ADDDATE as a DateTime with TypeRef "datetime" and no range limits.
        Dim propAddedOn As New DateValuePropertyInfo
        With propAddedOn
          .Name = "AddedOn"
          .ColumnName = "ADDDATE"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Added On"
          .Description = "This value property displays the date when the record was added."
          .IsValueType = True
          .IsRequired = True
          .AccessModifier = Enumerations.AccessModifiers.ReadWrite
          .TypeRef = "datetime"
        End With
        .Add(propAddedOn)

        Dim propChangedBy As New StringValuePropertyInfo
        With propChangedBy
          .Name = "ChangedBy"
          .ColumnName = "MODOPER"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Changed By"
          .Description = "This value property displays the name of the user that last modified this record."
          .IsValueType = True
          .MaxLength = 20
          .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
          .AccessModifier = Enumerations.AccessModifiers.ReadWrite
          .TypeRef = "USER_ID"
        End With
        .Add(propChangedBy)

        ' ChangedOn has no IsRequired setting, unlike AddedOn.
        Dim propChangedOn As New DateValuePropertyInfo
        With propChangedOn
          .Name = "ChangedOn"
          .ColumnName = "MODDATE"
          .Type = GetType(DateTime)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Changed On"
          .Description = "This value property displays the date when this record was last modified."
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadWrite
          .TypeRef = "datetime"
        End With
        .Add(propChangedOn)

        ' ConcurrencyId is required, defaults to 0 and maps to CONCURRENCY_ID, with the same range
        ' as AwardId.
        Dim propConcurrencyId As New LongValuePropertyInfo
        With propConcurrencyId
          .Name = "ConcurrencyId"
          .ColumnName = "CONCURRENCY_ID"
          .Type = GetType(Long)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Concurrency Id"
          .Description = "This value property displays the concurrency ID."
          .IsValueType = True
          .IsRequired = True
          .DefaultValue = 0
          .MinValue = -999999999999L
          .MaxValue = 999999999999L
          .AccessModifier = Enumerations.AccessModifiers.ReadWrite
          .TypeRef = "CONCURRENCY_ID"
        End With
        .Add(propConcurrencyId)

        ' The local variables Comments and Quantity lack the prop prefix used elsewhere. Only the
        ' Name and ColumnName set inside each block define the mapping.
        Dim Comments As New StringValuePropertyInfo
        With Comments
          .Name = "Comments"
          .ColumnName = "COMMENTS"
          .Type = GetType(String)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Comments"
          .Description = "This value property displays the Comments."
          .IsValueType = True
          .MaxLength = 255
          .AccessModifier = Enumerations.AccessModifiers.ReadWrite
          .TypeRef = "LONG_DESCRIPTION"
        End With
        .Add(Comments)

        ' The property is named AwardQuantity and maps to AWARD_QTY, even though the variable is
        ' called Quantity.
        Dim Quantity As New IntegerValuePropertyInfo
        With Quantity
          .Name = "AwardQuantity"
          .ColumnName = "AWARD_QTY"
          .Type = GetType(Integer)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Qty to be Awarded"
          .Description = "The quantity of the award item to be awarded. "
          .IsValueType = True
          .IsRequired = True
          ' A new item gets quantity 1 by default. Allowed values run from 0 to 999, and the field
          ' is offered in advanced search.
          .DefaultValue = 1
          .MinValue = 0
          .MaxValue = 999
          .AccessModifier = Enumerations.AccessModifiers.ReadWrite
          .TypeRef = "SORT_ORDER"
          .IsAvailableforAdvancedSearch = True
        End With
        .Add(Quantity)

        ' SortOrder is optional and sets no minimum or maximum, unlike AwardQuantity, which shares
        ' its TypeRef.
        Dim propSortOrder As New IntegerValuePropertyInfo
        With propSortOrder
          .Name = "SortOrder"
          .ColumnName = "SORT_ORDER"
          .Type = GetType(Integer)
          .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
          .Caption = "Sort Order"
          .Description = "Stores sort order of the award recognition"
          .IsValueType = True
          .AccessModifier = Enumerations.AccessModifiers.ReadWrite
          .TypeRef = "SORT_ORDER"
        End With
        .Add(propSortOrder)

        ' RecognitionLevelCode is a code property typed as APC.AppCode rather than a plain value.
        ' It is required and searchable in advanced search.
        Dim propRecognitionLevelCode As New CodePropertyInfo
        With propRecognitionLevelCode
          .Name = "RecognitionLevelCode"
          .ColumnName = "RECOGNITION_LEVEL_CODE"
          .IsValueType = True
          .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
          .Type = GetType(APC.AppCode)
          .Caption = "Award Level"
          .Description = "This code property displays the Recognition Level Code."
          .IsRequired = True
          .IsAvailableforAdvancedSearch = True
          .AccessModifier = Enumerations.AccessModifiers.ReadWrite
          ' The two code parameters, Subsystem AWD and Type RECOGNITION_LEVEL, select which code
          ' list supplies the allowed recognition levels.
          .Parameters.Add(New APC.CodeParameter("Subsystem", "AWD", False))
          .Parameters.Add(New APC.CodeParameter("Type", "RECOGNITION_LEVEL", False))
        End With
        .Add(propRecognitionLevelCode)

      End With

      ' The schema is added to Schemas only after every property has been attached to it.
      Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' This Shared Shadows function hides any base version and supplies descriptors for the item
    ''' type rather than for the collection itself.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

      Dim ItemType As Type = Global.App.GetAPITypeForInterface(GetType(IAPI.IAwardProgramRecognition))
      ' The item type is searched for a public static PropertyDescriptors method, with
      ' FlattenHierarchy so that an inherited static method also counts.
      Dim oMethod = ItemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
      If oMethod Is Nothing Then
        ' When the item type has no such method, the descriptors come from
        ' TypeDescriptor.GetProperties on the item type.
        Return TypeDescriptor.GetProperties(ItemType)
      Else
        ' The method is static, so it is invoked with a Nothing target and no arguments, and its
        ' result is cast to PropertyDescriptorCollection.
        Return DirectCast(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If

    End Function

#End Region

  End Class

End Namespace

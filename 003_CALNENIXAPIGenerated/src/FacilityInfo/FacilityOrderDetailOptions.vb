' Holds facility order detail option records as a typed collection over the generic
' BusinessObjectCollection base. InitializeClass resolves the concrete list and item types from
' their interfaces through Global.App. The indexer, Add, AddNew, CreateNew and Remove wrap the
' base collection's members and cast to or from the item interface. InitializeSchema describes the
' FAC_ORDER_DETAIL_OPTION table and its columns. It reads _ListInterface, so it relies on
' InitializeClass having set that field first. Fill(Long) loads by key by rewriting the shared
' Filter and then calling the base parameterless Fill.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.Shared

Namespace FacilityInfo
'''<summary>
''' A collection of FacilityOrderDetailOption objects.
'''</summary>
<Serializable(), ListBindable(True), Bindable(True), Description("A collection of FacilityOrderDetailOption objects.")> _
Public Class FacilityOrderDetailOptions
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.FacilityInfo.IFacilityOrderDetailOptions

    #Region " Constructors "

        ''' <summary>
        ''' Parameterless constructor; all setup is left to the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the collection to an organization and organization unit, both passed unchanged to
        ''' the base constructor.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the collection as a named child of a parent business object. The name given here
        ''' survives InitializeClass, which only assigns a default when Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor with the signature .NET serialization calls for Serializable
        ''' types; it hands the stored data to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

    #End Region ' Constructors

    #Region " Initialization "

        ''' <summary>
        ''' Sets identity and type metadata before the collection is used. InitializeSchema later
        ''' depends on _ListInterface being assigned here.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            'Initialize the object
            If Me.Name.Length = 0 Then Me.Name = "FacilityOrderDetailOptions"
            ' Tags the collection with the FacilityInfo namespace value from the shared
            ' enumeration.
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FacilityInfo
            _ListInterface = GetType(CALNENIX.API.FacilityInfo.IFacilityOrderDetailOptions)
            ' The concrete list type is looked up at run time from the interface, so the class
            ' created is whatever Global.App maps to IFacilityOrderDetailOptions.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.FacilityInfo.IFacilityOrderDetailOption)
            ' Same lookup for items: the item interface is mapped to its concrete API type, which
            ' is the type the base collection works with.
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub

    #End Region ' Initialization

    #Region " ReadOnly Properties "

        ''' <summary>
        ''' Typed, read-only indexer over the base items that returns Nothing for an out-of-range
        ''' index instead of raising an error.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FacilityInfo.IFacilityOrderDetailOption 
          Get
            ' Both bounds are checked. With 3 items, indexes 0 to 2 return an item, while -1 or 3
            ' fall through to Nothing.
            If  nIndex >= 0 And nIndex < Me.Items.Count Then
                ' DirectCast raises an InvalidCastException if a stored item does not implement
                ' IFacilityOrderDetailOption.
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FacilityInfo.IFacilityOrderDetailOption) 
            End If
            Return Nothing
          End Get
        End Property

    #End Region ' ReadOnly Properties
    
    #Region " Methods "

    ''' <summary>
    ''' Loads the rows whose FacilityOrderDetailOptionId equals the given value.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FacilityOrderDetailOptionId As Long)
      ' Clears earlier criteria so the load is limited to this single key and not combined with
      ' older filter entries.
      Filter.Reset()
      ' The filter takes the value as text, so an id of 42 is added as "42".
      Filter.Add("FacilityOrderDetailOptionId", CStr(FacilityOrderDetailOptionId))
      ' Runs the base Fill with the filter just built.
      Me.Fill()
    End Sub

    ''' <summary>
    ''' Typed Add that returns the new item's index.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityOrderDetailOption) As Integer
      MyBase.Add(Item)
      ' The index is taken as Count - 1 after the base Add. For example, a list with 4 items
      ' returns 4. This matches the item's position as long as the base Add appends at the end.
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Shadows the base AddNew only to narrow its result to the item interface.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.FacilityInfo.IFacilityOrderDetailOption 
      Return DirectCast(MyBase.AddNew, CALNENIX.API.FacilityInfo.IFacilityOrderDetailOption) 
    End Function

    ''' <summary>
    ''' Unlike AddNew, sets IsNewObjectFlag on the object before returning it.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.FacilityInfo.IFacilityOrderDetailOption 
      ' The object comes from BaseCreateNew and is typed as a generic business object until the
      ' cast below.
      Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
      obj.IsNewObjectFlag = True
      Return DirectCast(obj, CALNENIX.API.FacilityInfo.IFacilityOrderDetailOption) 
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityOrderDetailOption)
       MyBase.Remove(Item)
    End Sub


    #End Region ' Methods

    #Region " Schema "
    
    ''' <summary>
    ''' Builds the single schema for this collection. It maps each item property to a column of
    ''' FAC_ORDER_DETAIL_OPTION with its type, caption, limits and access, and then registers the
    ''' schema.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
      ' The schema is named after the list interface's full name, which requires InitializeClass
      ' to have run.
      schema.Name = Me._ListInterface.FullName
      schema.ItemCaption = "Facility Order Detail Option"
      schema.TableName = "FAC_ORDER_DETAIL_OPTION"
      schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

      ' Primary key column. It is the first key position, required and auto-numbered, with values
      ' from 0 to 999999999999 (twelve nines), well inside Int64.
      Dim pi As  CALNENIX.API.Core.LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo()
      With pi
          .Name = "FacilityOrderDetailOptionId" 
          .ColumnName = "FAC_ORDER_DETAIL_OPTION_ID" 
          .Type = GetType(System.Int64) 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value 
          .Caption = "Facility Order Detail Option ID" 
          .Description = "This value property displays the facility order detail option ID." 
          .IsValueType = True 
          .IsAutoNumbered = True 
          ' Marks the auto number as generated up front.
          .IsNumberGeneratedUpfront = True
          .IsRequired = True 
          .KeyPosition = 1 
          .MinValue = 0 
          .MaxValue = 999999999999 
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Gettable 
          .TypeRef = "NUMERIC_ID" 
      End With
      schema.Add(pi)

      ' Order number text of at most 10 characters. It is padded on the left with "0" and carries
      ' a PaddingPrefix of "1"; how these combine is left to the base framework.
      Dim pis As  CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
      With pis
          .Name = "OrderNumber" 
          .ColumnName = "ORDER_NO" 
          .Type = GetType(System.String) 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value 
          .Caption = "Order Number" 
          .Description = "This value property displays the order number." 
          .IsValueType = True 
          .IsRequired = True 
          .MaxLength = 10 
          .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left 
          .PaddingCharacter = CChar("0") 
          .PaddingPrefix = "1" 
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Gettable 
          .TypeRef = "ORDER_NO" 
      End With
      schema.Add(pis)

      ' Order line number, stored as Int32 but limited here to -999 through 999.
      Dim pii As  CALNENIX.API.Core.IntegerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo()
      With pii
          .Name = "OrderLineNumber" 
          .ColumnName = "ORDER_LINE_NO" 
          .Type = GetType(System.Int32) 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value 
          .Caption = "Line" 
          .Description = "This value property displays the order line number." 
          .IsValueType = True 
          .IsRequired = True 
          .MinValue = -999 
          .MaxValue = 999 
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Gettable 
          .TypeRef = "numeric" 
      End With
      schema.Add(pii)

      ' Optional comments of up to 100 characters. IsRequired is not set, unlike the key, order
      ' number and line.
      Dim piss As  CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
      With piss
          .Name = "Comments" 
          .ColumnName = "COMMENTS" 
          .Type = GetType(System.String) 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value 
          .Caption = "Comments" 
          .Description = "This value property displays any comments." 
          .IsValueType = True 
          .MaxLength = 100 
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Gettable 
          .TypeRef = "COMMENTS_SHORT" 
      End With
      schema.Add(piss)

      ' Creating user id, required, up to 20 characters, with a capitalization rule of UpperCase.
      Dim pis1 As  CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
      With pis1
          .Name = "AddedBy" 
          .ColumnName = "ADDOPER" 
          .Type = GetType(System.String) 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value 
          .Caption = "Added by" 
          .Description = "This value property displays the name of the person who added the record." 
          .IsValueType = True 
          .IsRequired = True 
          .MaxLength = 20 
          .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase 
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Gettable 
          .TypeRef = "USER_ID" 
      End With
      schema.Add(pis1)

      ' Creation timestamp. Unlike AddedBy, it is not marked required.
      Dim pid As  CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
      With pid
          .Name = "AddedOn" 
          .ColumnName = "ADDDATE" 
          .Type = GetType(System.DateTime) 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value 
          .Caption = "Added on" 
          .Description = "This value property displays the date the record was added." 
          .IsValueType = True 
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Gettable 
          .TypeRef = "datetime" 
      End With
      schema.Add(pid)

      ' Last modifying user. Same length and uppercase rule as AddedBy, but not required, since a
      ' new record may not have been modified yet.
      Dim pis2 As  CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
      With pis2
          .Name = "ChangedBy" 
          .ColumnName = "MODOPER" 
          .Type = GetType(System.String) 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value 
          .Caption = "Modified by" 
          .Description = "This value property displays the name of the person who last modified the record." 
          .IsValueType = True 
          .MaxLength = 20 
          .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase 
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Gettable 
          .TypeRef = "USER_ID" 
      End With
      schema.Add(pis2)

      Dim pid1 As  CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
      With pid1
          .Name = "ChangedOn" 
          .ColumnName = "MODDATE" 
          .Type = GetType(System.DateTime) 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value 
          .Caption = "Modified on" 
          .Description = "This value property displays the date the record was last modified." 
          .IsValueType = True 
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Gettable 
          .TypeRef = "datetime" 
      End With
      schema.Add(pid1)

      ' Concurrency value column, limited to 0 through 999999999999 like the key.
      Dim pi1 As  CALNENIX.API.Core.LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo()
      With pi1
          .Name = "ConcurrencyId" 
          .ColumnName = "CONCURRENCY_ID" 
          .Type = GetType(System.Int64) 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value 
          .Caption = "Concurrency ID" 
          .Description = "This value property displays the concurrency ID." 
          .IsValueType = True 
          .MinValue = 0 
          .MaxValue = 999999999999 
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Gettable 
          .TypeRef = "CONCURRENCY_ID" 
      End With
      schema.Add(pi1)

      ' Quantity allows negative values, from -9999999999 to 9999999999, which is beyond the Int32
      ' range and is the reason for the Int64 type.
      Dim pi2 As  CALNENIX.API.Core.LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo()
      With pi2
          .Name = "Quantity" 
          .ColumnName = "QUANTITY" 
          .Type = GetType(System.Int64) 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value 
          .Caption = "Quantity" 
          .Description = "This value property displays the quantity ordered." 
          .IsValueType = True 
          .MinValue = -9999999999 
          .MaxValue = 9999999999 
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Gettable 
          .TypeRef = "QUANTITY" 
      End With
      schema.Add(pi2)

      ' Option begin and end dates plus setup and teardown dates follow as four separate optional
      ' datetime columns with no range rules set here.
      Dim pid2 As  CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
      With pid2
          .Name = "OptionBeginDate" 
          .ColumnName = "OPTION_BEGIN_DATE" 
          .Type = GetType(System.DateTime) 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value 
          .Caption = "Begin Date" 
          .Description = "This value property displays the begin date." 
          .IsValueType = True 
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Gettable 
          .TypeRef = "datetime" 
      End With
      schema.Add(pid2)

      Dim pid3 As  CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
      With pid3
          .Name = "OptionEndDate" 
          .ColumnName = "OPTION_END_DATE" 
          .Type = GetType(System.DateTime) 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value 
          .Caption = "End Date" 
          .Description = "This value property displays the end date." 
          .IsValueType = True 
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Gettable 
          .TypeRef = "datetime" 
      End With
      schema.Add(pid3)

      Dim pid4 As  CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
      With pid4
          .Name = "SetupDate" 
          .ColumnName = "SETUP_DATE" 
          .Type = GetType(System.DateTime) 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value 
          .Caption = "Setup Date" 
          .Description = "This value property displays the scheduled setup date." 
          .IsValueType = True 
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Gettable 
          .TypeRef = "datetime" 
      End With
      schema.Add(pid4)

      Dim pid5 As  CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
      With pid5
          .Name = "TeardownDate" 
          .ColumnName = "TEARDOWN_DATE" 
          .Type = GetType(System.DateTime) 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value 
          .Caption = "Teardown Date" 
          .Description = "This value property displays the scheduled teardown date." 
          .IsValueType = True 
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Gettable 
          .TypeRef = "datetime" 
      End With
      schema.Add(pid5)

      ' Required code column typed as AppCode. Its lookup is parameterized by a fixed "Type" of
      ' "REQUIREMENT".
      Dim pc As  CALNENIX.API.Core.CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo()
      With pc
          .Name = "RequirementCode" 
          .ColumnName = "REQUIREMENT_CODE" 
          .IsValueType = True 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code 
          .Type = GetType(CALNENIX.API.Core.AppCode) 
          .Caption = "Requirement"
          .Description = "Requirement" 
          .IsRequired = True
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Gettable
          .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type","REQUIREMENT", False)) 
      End With
      schema.Add(pc)

      ' Required subcode column typed as AppSubcode, using the same "Type" parameter as
      ' RequirementCode.
      Dim pc1 As  CALNENIX.API.Core.CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo()
      With pc1
          .Name = "RequirementSubcode" 
          .ColumnName = "REQUIREMENT_SUBCODE" 
          .IsValueType = True 
          .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code 
          .Type = GetType(CALNENIX.API.Core.AppSubcode) 
          .Caption = "Sub-Requirement"
          .Description = "Sub-Requirement" 
          .IsRequired = True
          .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Gettable
          .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type","REQUIREMENT", False)) 
          ' The "Code" parameter's value matches the ColumnName of RequirementCode, and it is the
          ' only parameter here created with True as its last argument.
          .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Code","REQUIREMENT_CODE", True)) 
      End With
      schema.Add(pc1)

      ' Registers the finished schema on the collection.
      Me.Schemas.Add(schema)
    End Sub

    ''' <summary>
    ''' Returns the property descriptors of the concrete item type resolved at run time, not of this
    ''' collection.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim type As Type = GetType(CALNENIX.API.FacilityInfo.IFacilityOrderDetailOption)
      Dim apiType As Type = Global.App.GetAPITypeForInterface(type)
      ' Searches for a public static PropertyDescriptors method. FlattenHierarchy includes one
      ' declared on a base class of the item type.
      Dim mi As System.Reflection.MethodInfo = apiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' Without such a method, falls back to standard TypeDescriptor reflection over the concrete
      ' type.
      If mi Is Nothing Then
          Return TypeDescriptor.GetProperties(apiType)
      Else
          ' Invokes the static method with no instance and no arguments. CType raises an error if
          ' the result is not a PropertyDescriptorCollection.
          Return CType(mi.Invoke(Nothing, Nothing),  _
          System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function
    #End Region ' Schema

End Class

End Namespace

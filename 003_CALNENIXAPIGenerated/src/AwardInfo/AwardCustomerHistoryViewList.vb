' A typed, data-bindable collection of award customer history rows read from the
' AWD_CUS_HISTORY_VW database view. InitializeClass names the list and maps the list and item
' interfaces to concrete types through [Global].App. InitializeSchema then describes every column
' with its type, limits and key position, and registers that schema in Schemas. The six-argument
' Fill loads the shared Filter with the six key columns before calling the base Fill. The item and
' add/remove members wrap base collection calls and cast to IAwardCustomerHistoryView, and
' PropertyDescriptors lets the resolved item type supply its own binding descriptors.
Imports CALNENIX.API.AwardInfo
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AwardInfo

  ''' <summary>
  ''' Serializable works together with the SerializationInfo constructor below, and the Bindable and
  ''' ListBindable attributes mark the collection as a data-binding list source.
  ''' </summary>
  <Serializable()> _
  <System.ComponentModel.DescriptionAttribute("A collection of Award Customer History View objects")> _
  <System.ComponentModel.Bindable(True)> _
  <System.ComponentModel.ListBindable(True)> _
  Public Class AwardCustomerHistoryViewList
    Inherits BusinessObjectCollection
    Implements IAwardCustomerHistoryViewList

#Region " Constructors "
    ''' <summary>
    ''' Adds no setup of its own; the base parameterless constructor runs implicitly.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Scopes the collection to an organization and organization unit by passing both ids to the
    ''' base collection.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Attaches the collection under a named parent business object; a non-empty Name given here
    ''' survives InitializeClass.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ' Required by .NET Serialization...
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
  End Sub
#End Region

#Region " Initialize "
    ''' <summary>
    ''' The name is defaulted only when empty, so a caller-supplied name is kept. The concrete list
    ''' and item types are looked up from their interfaces rather than fixed here, so the classes
    ''' actually created depend on [Global].App's interface-to-type mapping.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' Set the standard class properties...
      If Name.Length = 0 Then
        Name = "AwardCustomerHistoryViewList"
      End If
      CALNENIXNamespace = [Enumerations].NamespaceEnum.AwardInfo
      _ListInterface = GetType(IAwardCustomerHistoryViewList)
      ' _ListType and _ItemType must be assigned after their interface fields, because each lookup
      ' reads the interface just stored.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IAwardCustomerHistoryView)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub
#End Region

#Region " Item "
    ''' <summary>
    ''' An out-of-range index returns Nothing instead of throwing. For example, with three items,
    ''' indexes -1 and 3 both return Nothing, while 0 through 2 return the cast item.
    ''' </summary>
    Default _
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IAwardCustomerHistoryView Implements IAwardCustomerHistoryViewList.Item
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), IAwardCustomerHistoryView)
        Else
          Return Nothing
        End If
      End Get
    End Property
#End Region

#Region " Fill "
    ''' <summary>
    ''' Filter.Reset clears criteria left from an earlier call, so they cannot combine with the new
    ''' values. The six columns filtered here are exactly the six key positions set in
    ''' InitializeSchema, so one call targets one key combination.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal AwardId As Long, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal NomineeId As Long, ByVal RecognitionLevelCode As String, ByVal Status As String)
      Filter.Reset()
      Filter.Add("AwardId", AwardId)
      Filter.Add("MasterCustomerId", MasterCustomerId)
      Filter.Add("SubCustomerId", SubCustomerId)
      Filter.Add("NomineeId", NomineeId)
      Filter.Add("Status", Status)
      Filter.Add("RecognitionLevelCode", RecognitionLevelCode)

      ' The parameterless base Fill runs with the Filter just built.
      Fill()
    End Sub
#End Region

#Region " Add "
    ''' <summary>
    ''' The returned index assumes the base Add appends at the end. With two items already present,
    ''' the new item's index is 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IAwardCustomerHistoryView) As Integer Implements IAwardCustomerHistoryViewList.Add
      MyBase.Add(Item)
      Return Count - 1 ' zero based
    End Function
    ''' <summary>
    ''' The item is created by the base AddNew and only cast here, so it comes back typed for
    ''' callers of the interface.
    ''' </summary>
    Public Shadows Function AddNew() As IAwardCustomerHistoryView Implements IAwardCustomerHistoryViewList.AddNew
      Return CType(MyBase.AddNew, IAwardCustomerHistoryView)
    End Function
    ''' <summary>
    ''' This goes through BaseCreateNew rather than MyBase.AddNew, and sets IsNewObjectFlag
    ''' explicitly before handing the item back.
    ''' </summary>
    Public Function CreateNew() As IAwardCustomerHistoryView Implements IAwardCustomerHistoryViewList.CreateNew
        Dim item As IBusinessObject = MyBase.BaseCreateNew()
        item.IsNewObjectFlag = True
        Return CType(item, IAwardCustomerHistoryView)
    End Function
#End Region

#Region " Remove "
    ''' <summary>
    ''' Delegates to the base Remove; nothing extra is cleaned up here.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IAwardCustomerHistoryView) Implements IAwardCustomerHistoryViewList.Remove
      Call MyBase.Remove(Item)
    End Sub
#End Region

#Region " Schema "
    ''' <summary>
    ''' Each property info is created with New, set up in a With block, then added to listSchema.
    ''' The variables are reused, so every block must begin with a fresh New; otherwise it would
    ''' reconfigure an object already added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim codepi As CodePropertyInfo, _
        datepi As DateValuePropertyInfo, numpi As IntegerValuePropertyInfo, _
        dnumpi As DecimalValuePropertyInfo, textpi As StringValuePropertyInfo, _
        longpi As LongValuePropertyInfo

      ' The schema is named after the list interface's full name and points at a database view.
      ' DatabaseObjectType is set to View instead of a table.
      Dim listSchema As ISchema
      listSchema = New Schema()
      listSchema.Name = _ListInterface.FullName
      listSchema.ItemCaption = "Award Customer History View"
      listSchema.TableName = "AWD_CUS_HISTORY_VW"
      listSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

      '==================================================================================
      ' Define PropertyInfo objects for each of the object's schema properties...

      longpi = New LongValuePropertyInfo
      ' AwardId is key position 1 and is required. Its range 0 to 999999999999 allows up to twelve
      ' digits.
      With longpi
        .Name = "AwardId"
        .ColumnName = "AWARD_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Award Id"
        .Description = "This value property displays the Award Id."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ProtectedAccess
        .TypeRef = "NUMERIC_ID"
      End With
      listSchema.Add(longpi)

      numpi = New IntegerValuePropertyInfo
      With numpi
        .Name = "AwardYear"
        .ColumnName = "AWARD_YEAR"
        .Type = GetType(System.Int32)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Award Year"
        .Description = "This value property displays the Award Year."
        .IsValueType = True
        ' AwardYear is optional and limited to 1900 through 9999.
        .MinValue = 1900
        .MaxValue = 9999
        .AccessModifier = AccessModifiers.ProtectedAccess
        .TypeRef = "int"
      End With
      listSchema.Add(numpi)

      ' AwardName is required, up to 255 characters, and has no key position.
      textpi = New StringValuePropertyInfo
      With textpi
        .Name = "AwardName"
        .ColumnName = "AWARD_NAME"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Award"
        .Description = "This value property displays the Award Name."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.ProtectedAccess
        .TypeRef = "LONG_DESCRIPTION"
      End With
      listSchema.Add(textpi)

      ' The three description columns in this group carry no MaxLength, unlike AwardName and
      ' Recognition.
      textpi = New StringValuePropertyInfo
      With textpi
        .Name = "AwardCategoryDescription"
        .ColumnName = "AWARD_CATEGORY_DESCR"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Award Category"
        .Description = "This value property displays the award category code description."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ProtectedAccess
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      listSchema.Add(textpi)

      textpi = New StringValuePropertyInfo
      With textpi
        .Name = "AwardProgramTypeDescription"
        .ColumnName = "AWARD_PROGRAM_TYPE_DESCR"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Award Program Type"
        .Description = "This value property displays the award program type description."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ProtectedAccess
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      listSchema.Add(textpi)

      textpi = New StringValuePropertyInfo
      With textpi
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Master Customer Id"
        .Description = "This value property displays the Customer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        ' MaxLength comes from the runtime parameter CustomerIDLength rather than a constant. The
        ' settings also ask for uppercase, left padding with the zero character and an empty
        ' prefix.
        .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.ProtectedAccess
        .TypeRef = "CUSTOMER_ID"
      End With
      listSchema.Add(textpi)


      numpi = New IntegerValuePropertyInfo
      With numpi
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(System.Int32)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Sub Customer Id"
        .Description = "This value property displays the Sub Customer Id."
        .IsValueType = True
        .IsRequired = True
        ' SubCustomerId is key position 3, defaults to 0 and ranges from -999 to 999, so negative
        ' sub-ids are within bounds.
        .KeyPosition = 3
        .DefaultValue = 0
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.ProtectedAccess
        .TypeRef = "SUB_SEQUENCE"
      End With
      listSchema.Add(numpi)

      longpi = New LongValuePropertyInfo
      With longpi
        .Name = "NomineeId"
        .ColumnName = "NOMINEE_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Award Nominee Id"
        .Description = "This value property displays the Award Nominee Id."
        .IsValueType = True
        .IsRequired = True
        ' NomineeId is key position 4 with the same twelve-digit, non-negative range as AwardId.
        .KeyPosition = 4
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ProtectedAccess
        .TypeRef = "NUMERIC_ID"
      End With
      listSchema.Add(longpi)

      ' NomineeStatusDescription and Status both use the caption "Status", so a caption alone does
      ' not identify the column.
      textpi = New StringValuePropertyInfo
      With textpi
        .Name = "NomineeStatusDescription"
        .ColumnName = "NOMINEE_STATUS_DESCR"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Status"
        .Description = "This value property displays the nominee status description."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ProtectedAccess
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      listSchema.Add(textpi)

      textpi = New StringValuePropertyInfo
      With textpi
        .Name = "Status"
        .ColumnName = "STATUS"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Status"
        .Description = "This value property displays the Status."
        .IsValueType = True
        ' Status holds key position 6 but, unlike positions 1 through 4, is not marked IsRequired.
        ' It is uppercased and limited to 24 characters.
        .KeyPosition = 6
        .MaxLength = 24
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.ProtectedAccess
        .TypeRef = "CODE_CODE"
      End With
      listSchema.Add(textpi)

      ' StatusDate and AwardDate set no range, so only the DateTime type constrains them.
      datepi = New DateValuePropertyInfo
      With datepi
        .Name = "StatusDate"
        .ColumnName = "STATUS_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Status Date"
        .Description = "This value property displays the Status Date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ProtectedAccess
        .TypeRef = "datetime"
      End With
      listSchema.Add(datepi)

      textpi = New StringValuePropertyInfo
      With textpi
        .Name = "RecognitionLevelDescription"
        .ColumnName = "RECOGNITION_LEVEL_DESCR"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Recognition Level"
        .Description = "This value property displays the recognition level description."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ProtectedAccess
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      listSchema.Add(textpi)

      ' Recognition shows the caption "Description", while RecognitionLevelCode below shows
      ' "Recognition".
      textpi = New StringValuePropertyInfo
      With textpi
        .Name = "Recognition"
        .ColumnName = "RECOGNITION"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Description"
        .Description = "This value property displays the Recognition."
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = AccessModifiers.ProtectedAccess
        .TypeRef = "LONG_DESCRIPTION"
      End With
      listSchema.Add(textpi)

      datepi = New DateValuePropertyInfo
      With datepi
        .Name = "AwardDate"
        .ColumnName = "AWARD_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Award Date"
        .Description = "This value property displays the Award Date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ProtectedAccess
        .TypeRef = "datetime"
      End With
      listSchema.Add(datepi)

      ' Amount may be negative. Its bounds of plus or minus 9999999999999.99 allow thirteen
      ' integer digits and two decimals.
      dnumpi = New DecimalValuePropertyInfo
      With dnumpi
        .Name = "Amount"
        .ColumnName = "AMOUNT"
        .Type = GetType(System.Decimal)
        .PropertyType = PropertyTypeEnum.NormalProperty
        .Caption = "Amount"
        .Description = "This value property displays the Amount."
        .IsValueType = True
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.ProtectedAccess
        .TypeRef = "AMOUNT"
      End With
      listSchema.Add(dnumpi)

      ' The three code properties in this section are typed AppCode and marked CodeProperty. Each
      ' is tied to the AWD subsystem and a code Type parameter, paired with the matching *_DESCR
      ' column above.
      codepi = New CodePropertyInfo
      With codepi
        .Name = "AwardCategoryCode"
        .ColumnName = "AWARD_CATEGORY_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Award Category"
        .Description = "This code property displays the Award Category code."
        .AccessModifier = AccessModifiers.ProtectedAccess
        .Parameters.Add(New CodeParameter("Subsystem", "AWD", False))
        .Parameters.Add(New CodeParameter("Type", "AWARD_CATEGORY", False))
      End With
      listSchema.Add(codepi)

      codepi = New CodePropertyInfo
      With codepi
        .Name = "AwardProgramType"
        .ColumnName = "AWARD_PROGRAM_TYPE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Award Program Type"
        .Description = "This code property displays the Award Program Type Code."
        .AccessModifier = AccessModifiers.ProtectedAccess
        .Parameters.Add(New CodeParameter("Subsystem", "AWD", False))
        .Parameters.Add(New CodeParameter("Type", "AWARD_PROGRAM_TYPE", False))
      End With
      listSchema.Add(codepi)

      codepi = New CodePropertyInfo
      With codepi
        .Name = "RecognitionLevelCode"
        .ColumnName = "RECOGNITION_LEVEL_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Recognition"
        .Description = "This code property displays the Recognition Level Code."
        ' RecognitionLevelCode is the only code property with a key position (5). This is why Fill
        ' passes it as a string next to the numeric keys.
        .KeyPosition = 5
        .AccessModifier = AccessModifiers.ProtectedAccess
        .Parameters.Add(New CodeParameter("Subsystem", "AWD", False))
        .Parameters.Add(New CodeParameter("Type", "RECOGNITION_LEVEL_CODE", False))
      End With
      listSchema.Add(codepi)

      ' After all property schema setup is complete for the object, add it to the list of object-level schemas.
      Schemas.Add(listSchema)
    End Sub
#End Region

#Region " Property Descriptors "
    ''' <summary>
    ''' Retrieve a collection of property descriptors for the collection class.
    ''' Implement this method in your collection class to provide properties that
    ''' should be bindable.  
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' Since the API generator creates both the client and server side object
      ' instances with an identical default set of smart methods (PropertyDescriptors, ProviderFunctions)
      ' we use reflection to check for the prescense of a method on the client side implementation.
      ' This essentially implements a type of method override behavior for shared methods.
      ' We do not need this behavior on the server object...
      Dim t As Type, mi As Reflection.MethodInfo
      ' The item type is resolved, not the list type, so the descriptors returned describe the
      ' properties of each row.
      t = [Global].App.GetAPITypeForInterface(GetType(IAwardCustomerHistoryView))
      ' Use reflection to check for the Shared PropertyDescriptors() method...
      mi = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      ' FlattenHierarchy lets an inherited public Shared PropertyDescriptors count as present. If
      ' none is found, TypeDescriptor.GetProperties gives the default descriptors for the item
      ' type. Otherwise the method is invoked with no target and no arguments because it is
      ' Shared, and its result is cast to PropertyDescriptorCollection.
      If mi Is Nothing Then
        ' Use default behavior...
        Return System.ComponentModel.TypeDescriptor.GetProperties(t)
      Else
        ' Invoke the shared method if it exists in the client derived template class...
        Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If

    End Function
#End Region


  End Class

End Namespace

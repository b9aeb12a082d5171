' Holds a typed list of application GDPR master retention reference business objects on top of the
' shared business-object collection base. The constructors pass straight to the base.
' InitializeClass records the list and item interfaces and resolves their concrete types through
' App.GetAPITypeForInterface. InitializeSchema then builds a schema that maps each property to a
' column of APP_GDPR_MASTER_RETENTION_REFERENCE, and it reads _ListInterface, so InitializeClass
' has to run first. The typed members cast base results to the item interface, and the shared
' PropertyDescriptors gets its descriptors from whatever concrete item type the interface resolves
' to.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

''' <summary>
''' The typed Item, Add, AddNew, CreateNew and Remove are declared Shadows, so they hide the base
''' members only when called through this class; a call made through a base-class or interface
''' reference reaches the base member instead.
''' </summary>
<Serializable(), Description("A collection of Application Gdpr Master Retention Reference objects"), Bindable(True), _
   ListBindable(True)> Public Class ApplicationGdprMasterRetentionReferences
   Inherits CALNENIX.API.Core.BusinessObjectCollection
   Implements CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReferences

   '---------------------------------------------------------------------------
   Public Sub New()
      MyBase.New()
   End Sub


   '---------------------------------------------------------------------------
   Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
   End Sub

   '---------------------------------------------------------------------------
   Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
   End Sub


   '---------------------------------------------------------------------------
   Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' This has the constructor signature the runtime serializer uses to restore an object from a
      ' SerializationInfo, and it hands both arguments to the base without reading anything
      ' itself.
      MyBase.New(info, context)

   End Sub

   '----------------------------------------------------------------------------
   Protected Overrides Sub InitializeClass()
      ' A name supplied through the (Name, ParentObject) constructor is kept; only an empty name
      ' is replaced with the class name.
      If Name.Length = 0 Then Name = "ApplicationGdprMasterRetentionReferences"
      ' Tags the collection with the ApplicationInfo value of NamespaceEnum, the same value the
      ' Namespace block and interface names use.
      Me.CALNENIXNamespace = NamespaceEnum.ApplicationInfo
      Me._ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReferences)
      ' The concrete list type is looked up from the interface at run time rather than written as
      ' this class, so the type App maps to the interface is the one that gets used.
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference)
      ' The item type is resolved the same way; the casts in Item, AddNew and CreateNew succeed
      ' only if the objects the base creates implement the item interface.
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

   End Sub


   '---------------------------------------------------------------------------
   Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference
      Get
         ' An out-of-range index returns Nothing instead of throwing. With three items, indexes 0
         ' to 2 return objects, while 3 or -1 return Nothing, so callers must test the result.
         ' VB's And evaluates both comparisons, which is harmless here because neither has side
         ' effects.
         If nIndex >= 0 And nIndex < Me.Items.Count Then
            Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference)
         Else
            Return Nothing
         End If
      End Get
   End Property

   '---------------------------------------------------------------------------
   Public Overridable Overloads Sub Fill(ByVal ApplicationGdprMasterRetentionReferenceId As String)
      ' Resetting first means the parameterless Fill sees only the id condition added on the next
      ' line, not conditions left over from an earlier call on the same collection.
      Me.Filter.Reset()
      ' The filter key is the property name defined in InitializeSchema, not the column name
      ' APP_GDPR_MASTER_RETENTION_REFERENCE_ID.
      Me.Filter.Add("ApplicationGdprMasterRetentionReferenceId", ApplicationGdprMasterRetentionReferenceId)
      Me.Fill()
   End Sub

   '----------------------------------------------------------------------------
   Public Shadows Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference) As Integer
      ' The returned index is Count - 1 after the add, which is the last position. If the list
      ' held four items before the call, the method returns 4.
      MyBase.Add(Item)
      Return Me.Count - 1
   End Function
   ' =====================================================================
   Public Shadows Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference
      ' DirectCast throws InvalidCastException if the object the base returns does not implement
      ' the item interface; it does not return Nothing.
      Return DirectCast(MyBase.AddNew(), CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference)
   End Function
   ' =====================================================================
   Public Shadows Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference
      ' BaseCreateNew supplies the object, and this method sets IsNewObjectFlag on it before the
      ' cast. AddNew does not set that flag anywhere in this class.
      Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew

      obj.IsNewObjectFlag = True
      Return DirectCast(obj, CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference)
   End Function

   '---------------------------------------------------------------------------
   Public Shadows Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference)
      MyBase.Remove(Item)
   End Sub

   '---------------------------------------------------------------------------
   Protected Overrides Sub InitializeSchema()
      ' There are eighteen property-info variables, one for each mapped column. They are declared
      ' alphabetically, but the schema order is set by the order of the Add calls below.
      Dim AddedByInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim AddedOnInfo As CALNENIX.API.Core.DateValuePropertyInfo
      Dim Address1Info As CALNENIX.API.Core.StringValuePropertyInfo
      Dim Address2Info As CALNENIX.API.Core.StringValuePropertyInfo
      Dim Address3Info As CALNENIX.API.Core.StringValuePropertyInfo
      Dim Address4Info As CALNENIX.API.Core.StringValuePropertyInfo
      Dim ApplicationGdprMasterRetentionReferenceIdInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim ChangedByInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim ChangedOnInfo As CALNENIX.API.Core.DateValuePropertyInfo
      Dim CityInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim ConcurrencyIdInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim EmailAddressInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim FirstNameInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim LastNameInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim MasterCustomerIdInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim PostalCodeInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim StateInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim SubCustomerIdInfo As CALNENIX.API.Core.StringValuePropertyInfo
      Dim Schema As CALNENIX.API.Core.ISchema

      ' Schema.Name is the full name of the list interface set in InitializeClass; if that field
      ' were still Nothing, this line would throw a NullReferenceException.
      Schema = New CALNENIX.API.Core.Schema
      Schema.Name = Me._ListInterface.FullName
      Schema.ItemCaption = "Application Gdpr Master Retention Reference"
      Schema.TableName = "APP_GDPR_MASTER_RETENTION_REFERENCE"
      Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      ApplicationGdprMasterRetentionReferenceIdInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      ' This is the only property in the schema with a KeyPosition, so it alone forms the key. It
      ' is required and capped at 9 characters under the NUMERIC_ID type reference.
      With ApplicationGdprMasterRetentionReferenceIdInfo
         .Name = "ApplicationGdprMasterRetentionReferenceId"
         .ColumnName = "APP_GDPR_MASTER_RETENTION_REFERENCE_ID"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "Application Gdpr Master Retention Reference Id"
         .Description = "Application Gdpr Master Retention Reference Id"
         .IsValueType = True
         .IsRequired = True
         .KeyPosition = 1
         .MaxLength = 9
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "NUMERIC_ID"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(ApplicationGdprMasterRetentionReferenceIdInfo)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      MasterCustomerIdInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      ' The customer id is required, upper-cased, and set up for left padding with the character
      ' '0'.
      With MasterCustomerIdInfo
         .Name = "MasterCustomerId"
         .ColumnName = "MASTER_CUSTOMER_ID"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "Master Customer Id"
         .Description = "Master Customer Id"
         .IsValueType = True
         .IsRequired = True
         ' The length is not fixed here. It comes from the application's runtime parameters each
         ' time the schema is built, and CInt converts it to the Integer that MaxLength takes.
         .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
         .Capitalization = CapitalizationRuleEnum.Uppercase
         .PaddingDirection = StringPaddingDirectionEnum.LeftPad
         .PaddingCharacter = "0"c
         .PaddingPrefix = ""
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "CUSTOMER_ID"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(MasterCustomerIdInfo)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      SubCustomerIdInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      ' Together with the master customer id, this required sub id of at most 5 characters
      ' identifies the customer the row refers to.
      With SubCustomerIdInfo
         .Name = "SubCustomerId"
         .ColumnName = "SUB_CUSTOMER_ID"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "Sub Customer Id"
         .Description = "Sub Customer Id"
         .IsValueType = True
         .IsRequired = True
         .MaxLength = 5
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "SUB_SEQUENCE"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(SubCustomerIdInfo)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      EmailAddressInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      ' The e-mail address is optional because IsRequired is not set, but it is limited to 100
      ' characters and checked against a pattern.
      With EmailAddressInfo
         .Name = "EmailAddress"
         .ColumnName = "EMAIL_ADDRESS"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "Email Address"
         .Description = "Email Address"
         .IsValueType = True
         .MaxLength = 100
         .ValidationExpression = "^.+@[\w-]+\.\w+"
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "EMAIL_ADDRESS"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(EmailAddressInfo)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      Address1Info = New CALNENIX.API.Core.StringValuePropertyInfo
      ' The four address lines share the ADDRESS_LINE type reference and the 80-character limit,
      ' and none of them is required.
      With Address1Info
         .Name = "Address1"
         .ColumnName = "ADDRESS_1"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "Address 1"
         .Description = "Address 1"
         .IsValueType = True
         .MaxLength = 80
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "ADDRESS_LINE"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(Address1Info)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      Address2Info = New CALNENIX.API.Core.StringValuePropertyInfo
      With Address2Info
         .Name = "Address2"
         .ColumnName = "ADDRESS_2"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "Address 2"
         .Description = "Address 2"
         .IsValueType = True
         .MaxLength = 80
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "ADDRESS_LINE"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(Address2Info)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      Address3Info = New CALNENIX.API.Core.StringValuePropertyInfo
      With Address3Info
         .Name = "Address3"
         .ColumnName = "ADDRESS_3"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "Address 3"
         .Description = "Address 3"
         .IsValueType = True
         .MaxLength = 80
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "ADDRESS_LINE"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(Address3Info)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      Address4Info = New CALNENIX.API.Core.StringValuePropertyInfo
      With Address4Info
         .Name = "Address4"
         .ColumnName = "ADDRESS_4"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "Address 4"
         .Description = "Address 4"
         .IsValueType = True
         .MaxLength = 80
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "ADDRESS_LINE"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(Address4Info)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      CityInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      ' City uses Initial capitalization, while State below uses Uppercase. That difference
      ' decides how each value is cased.
      With CityInfo
         .Name = "City"
         .ColumnName = "CITY"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "City"
         .Description = "City"
         .IsValueType = True
         .MaxLength = 40
         .Capitalization = CapitalizationRuleEnum.Initial
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "ADDRESS_CITY"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(CityInfo)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      StateInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      ' State is required and capped at 40 characters even though its type reference is
      ' STATE_CODE.
      With StateInfo
         .Name = "State"
         .ColumnName = "STATE"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "State"
         .Description = "State"
         .IsValueType = True
         .IsRequired = True
         .MaxLength = 40
         .Capitalization = CapitalizationRuleEnum.Uppercase
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "STATE_CODE"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(StateInfo)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      PostalCodeInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      ' The postal code is required, while every address line and the city are optional. Its
      ' caption and description read only "Postal".
      With PostalCodeInfo
         .Name = "PostalCode"
         .ColumnName = "POSTAL_CODE"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "Postal"
         .Description = "Postal"
         .IsValueType = True
         .IsRequired = True
         .MaxLength = 15
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "POSTAL_CODE"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(PostalCodeInfo)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      FirstNameInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      ' FirstName uses the type reference "varchar", whereas LastName has its own LAST_NAME
      ' reference and Initial capitalization.
      With FirstNameInfo
         .Name = "FirstName"
         .ColumnName = "FIRST_NAME"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "First Name"
         .Description = "First Name"
         .IsValueType = True
         .MaxLength = 40
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "varchar"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(FirstNameInfo)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      LastNameInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      ' Last names can be up to 60 characters, 20 more than first names.
      With LastNameInfo
         .Name = "LastName"
         .ColumnName = "LAST_NAME"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "Last Name"
         .Description = "Last Name"
         .IsValueType = True
         .MaxLength = 60
         .Capitalization = CapitalizationRuleEnum.Initial
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "LAST_NAME"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(LastNameInfo)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      AddedByInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      ' AddedBy maps to the ADDOPER column. It is required and upper-cased, and its default is the
      ' literal text shown on the default line.
      With AddedByInfo
         .Name = "AddedBy"
         .ColumnName = "ADDOPER"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "Added By"
         .Description = "Added By"
         .IsValueType = True
         .IsRequired = True
         .DefaultValue = "user_name"
         .MaxLength = 20
         .Capitalization = CapitalizationRuleEnum.Uppercase
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "USER_ID"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(AddedByInfo)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      AddedOnInfo = New CALNENIX.API.Core.DateValuePropertyInfo
      With AddedOnInfo
         .Name = "AddedOn"
         .ColumnName = "ADDDATE"
         .Type = GetType(System.DateTime)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "Added On"
         .Description = "Added On"
         .IsValueType = True
         ' Today.Date is evaluated when InitializeSchema runs, so the default is the date at the
         ' moment the schema was built, with a zero time part. It is not the date each record is
         ' created.
         .DefaultValue = Today.Date
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "datetime"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(AddedOnInfo)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      ChangedByInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      ' ChangedBy maps to MODOPER and is required like AddedBy, but unlike AddedBy it has no
      ' default value.
      With ChangedByInfo
         .Name = "ChangedBy"
         .ColumnName = "MODOPER"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "Changed By"
         .Description = "Changed By"
         .IsValueType = True
         .IsRequired = True
         .MaxLength = 20
         .Capitalization = CapitalizationRuleEnum.Uppercase
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "USER_ID"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(ChangedByInfo)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      ChangedOnInfo = New CALNENIX.API.Core.DateValuePropertyInfo
      ' ChangedOn maps to MODDATE and has no default and no IsRequired flag, so a new row can
      ' leave it empty.
      With ChangedOnInfo
         .Name = "ChangedOn"
         .ColumnName = "MODDATE"
         .Type = GetType(System.DateTime)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "Changed On"
         .Description = "Changed On"
         .IsValueType = True
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "datetime"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(ChangedOnInfo)

      '----------------------------------------------------------------------------------
      ' Define normal properties
      '----------------------------------------------------------------------------------
      ConcurrencyIdInfo = New CALNENIX.API.Core.StringValuePropertyInfo
      ' ConcurrencyId is kept as a required string of at most 9 characters rather than a number,
      ' and it starts at the text "0".
      With ConcurrencyIdInfo
         .Name = "ConcurrencyId"
         .ColumnName = "CONCURRENCY_ID"
         .Type = GetType(String)
         .PropertyType = PropertyTypeEnum.NormalProperty
         .Caption = "Concurrency Id"
         .Description = "Concurrency Id"
         .IsValueType = True
         .IsRequired = True
         .DefaultValue = "0"
         .MaxLength = 9
         .AccessModifier = AccessModifiers.Private
         .TypeRef = "CONCURRENCY_ID"
      End With
      DirectCast(Schema, CALNENIX.API.Core.IPropertyInfoList).Add(ConcurrencyIdInfo)

      ' The schema is registered only after all eighteen properties have been added, so the
      ' registered schema lists the properties in the order of the Add calls above.
      Me.Schemas.Add(Schema)
   End Sub

   '---------------------------------------------------------------------------
   Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim minfo As System.Reflection.MethodInfo
      Dim t As System.Type

      ' This is a Shared method, so it works without an instance and cannot use the _ItemType
      ' field. It resolves the item type again from the interface.
      t = App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprMasterRetentionReference))

      ' FlattenHierarchy makes the search include public static members inherited from base
      ' classes. GetMethod throws AmbiguousMatchException if more than one overload with this name
      ' is found.
      minfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If minfo Is Nothing Then
         ' If the item type has no static PropertyDescriptors method, the standard TypeDescriptor
         ' view of the type's properties is returned instead.
         Return System.ComponentModel.TypeDescriptor.GetProperties(t)
      Else
         ' The method is invoked with no target and no arguments, so only a parameterless static
         ' method works here. Its result must be a PropertyDescriptorCollection, or DirectCast
         ' throws.
         Return (DirectCast(minfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection))
      End If


   End Function


End Class ' ApplicationGdprMasterRetentionReferences

End Namespace

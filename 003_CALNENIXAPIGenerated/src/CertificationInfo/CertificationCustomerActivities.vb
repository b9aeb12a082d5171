' Holds a typed list of certification customer activity records on top of
' BusinessObjectCollection. InitializeClass resolves the list and item types from their interfaces
' through App, and InitializeSchema then maps each item property to a column of table
' CRT_CUS_ACTIVITY. The parameterised Fill loads rows by setting Filter to seven criteria, one for
' each property given a KeyPosition in the schema, and then calling the parameterless Fill. The
' indexer and the Add, AddNew, CreateNew and Remove members wrap the base members and cast results
' to ICertificationCustomerActivity. The shared PropertyDescriptors passes the request to the
' resolved item type.
Imports CALNENIX.API.Core

Namespace CertificationInfo

    ''' <summary>
    ''' Serializable goes with the SerializationInfo constructor below. Bindable and ListBindable
    ''' mark the class as usable as a list source for component-model data binding.
    ''' </summary>
    <Serializable(), System.ComponentModel.Description("A collection of CertificationCustomerActivity objects."),
     System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)>
    Public Class CertificationCustomerActivities
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.CertificationInfo.ICertificationCustomerActivities


#Region " Constructors "


        ''' <summary>
        ''' None of the constructors adds logic. Each passes its arguments unchanged to the
        ''' BusinessObjectCollection constructor with the same signature.
        ''' </summary>
        Public Sub New()

            MyBase.New()

        End Sub

        ''' <summary>
        ''' The organization and unit identifiers go straight to the base constructor, which decides
        ''' how they are stored.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' A name supplied here reaches the base before InitializeClass checks Name, so that check
        ''' keeps this name instead of the default.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' This is the deserialization constructor that the Serializable attribute pairs with. The
        ''' base restores the collection's state from info and context.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                        ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)

        End Sub

#End Region



#Region " Public Overrides Methods "


        ''' <summary>
        ''' This sets the collection's identity and its type bindings. Name is replaced only when it
        ''' is empty, so a caller-supplied name survives.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            If Name.Length = 0 Then
                Name = "CertificationCustomerActivities"
            End If

            ' This tags the collection as belonging to the CertificationInfo namespace of the
            ' enumeration, which is the same namespace its interfaces live in.
            CALNENIXNamespace = Enumerations.NamespaceEnum.CertificationInfo

            ' InitializeSchema reads _ListInterface.FullName as the schema name, so this field
            ' must be set before the schema is built.
            _ListInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerActivities)
            ' The concrete class is not named here. App maps the interface to whatever API type is
            ' registered for it, and the same lookup is repeated for the item type below.
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            _ItemInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerActivity)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub


#End Region


#Region " Base Class Overrides "


        ''' <summary>
        ''' An index outside the list returns Nothing instead of raising an error. With three items,
        ''' index 3 or -1 gives Nothing, while index 2 returns the last item cast to the activity
        ''' interface.
        ''' </summary>
        Public Default Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CertificationInfo.ICertificationCustomerActivity Implements CALNENIX.API.CertificationInfo.ICertificationCustomerActivities.Item
            Get

                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CertificationInfo.ICertificationCustomerActivity)
                Else
                    Return Nothing
                End If

            End Get
        End Property

        ''' <summary>
        ''' This loads records by building criteria and then calling the parameterless Fill. The
        ''' criteria must be in Filter before that call, which is why Reset and the seven Add calls
        ''' come first.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String,
                                              ByVal OrganizationUnitId As String,
                                              ByVal CertificationCode As String,
                                              ByVal MasterCustomerId As String,
                                              ByVal SubCustomerId As Integer,
                                              ByVal ApplicationDate As Date,
                                              ByVal CertificationActivityCode As String) Implements CALNENIX.API.CertificationInfo.ICertificationCustomerActivities.Fill

            ' The seven names match the schema property names, and each one carries a KeyPosition
            ' from 1 to 7. A change to a key property name must therefore be made in both places.
            With Filter
                .Reset()
                .Add("OrganizationId", OrganizationId)
                .Add("OrganizationUnitId", OrganizationUnitId)
                .Add("CertificationCode", CertificationCode)
                .Add("MasterCustomerId", MasterCustomerId)
                ' SubCustomerId is passed as an Integer. The schema limits it to the range 0 to
                ' 999.
                .Add("SubCustomerId", SubCustomerId)
                .Add("CertificationActivityCode", CertificationActivityCode)
                ' ApplicationDate is added last even though its key position is 6. The order of
                ' Add calls here does not follow KeyPosition.
                .Add("ApplicationDate", ApplicationDate)

            End With

            Fill()


        End Sub

        ''' <summary>
        ''' The returned index is computed as Count - 1 after the base Add, not taken from the base
        ''' call. Starting with two items, the count becomes 3 and the method returns 2, which
        ''' assumes the new item is appended at the end.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationCustomerActivity) As Integer _
            Implements CALNENIX.API.CertificationInfo.ICertificationCustomerActivities.Add

            MyBase.Add(Item)
            Return Me.Count - 1

        End Function

        ''' <summary>
        ''' The base creates and adds the item. This overload only narrows the result to the
        ''' activity interface, and a DirectCast failure would surface here if the registered item
        ''' type does not implement it.
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.CertificationInfo.ICertificationCustomerActivity _
            Implements CALNENIX.API.CertificationInfo.ICertificationCustomerActivities.AddNew

            Return DirectCast(MyBase.AddNew(), CALNENIX.API.CertificationInfo.ICertificationCustomerActivity)

        End Function

        ''' <summary>
        ''' This builds an item through BaseCreateNew and marks it with IsNewObjectFlag = True
        ''' before returning it. This method makes no Add call of its own, unlike AddNew.
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.CertificationInfo.ICertificationCustomerActivity _
            Implements CALNENIX.API.CertificationInfo.ICertificationCustomerActivities.CreateNew

            Dim Item As CALNENIX.API.Core.IBusinessObject

            Item = MyBase.BaseCreateNew()
            Item.IsNewObjectFlag = True
            Return DirectCast(Item, CALNENIX.API.CertificationInfo.ICertificationCustomerActivity)

        End Function

        ''' <summary>
        ''' This is a typed pass-through, so callers can remove by the activity interface. Removal
        ''' itself is handled by the base.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationCustomerActivity) Implements CALNENIX.API.CertificationInfo.ICertificationCustomerActivities.Remove

            MyBase.Remove(Item)

        End Sub


#End Region


#Region " Schema Overrides "

        ''' <summary>
        ''' This builds one Schema: it names the schema, maps it to the CRT_CUS_ACTIVITY table,
        ''' describes every property, and only at the end registers the schema in Schemas.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim s As ISchema


            s = New Schema

            ' The schema is keyed by the list interface's full name, which is why _ListInterface
            ' must already be set by InitializeClass.
            s.Name = _ListInterface.FullName
            s.ItemCaption = "Certification Customer Activity"
            s.TableName = "CRT_CUS_ACTIVITY"
            s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#Region " Application Specific Properties "


            ' Every property info created below is added to this one PropertyInfoList, in
            ' declaration order.
            With s.PropertyInfoList
                ' Business Logic Start Properties-------------------------------------------------------------------

#Region " Child Data Bound Properties "

#End Region

                ' Business Logic End Properties-------------------------------------------------------------------

#Region " Value Properties "


                ' The applications must define any additional value properties here 

                ' Business Logic Start Properties-------------------------------------------------------------------

#Region " Generated Value Properties "

                ' OrganizationId is key part 1. It is required, locked once the record is updated,
                ' limited to 8 characters, and forced to uppercase.
                Dim oOrganizationId As New StringValuePropertyInfo
                With oOrganizationId
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Standard
                    .Caption = "Organization"
                    .Description = "This value property displays the organization ID."

                    .IsValueType = True

                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True

                    ' KeyPosition orders the composite key. The values 1 to 7 are spread across
                    ' OrganizationId, OrganizationUnitId, CertificationCode, MasterCustomerId,
                    ' SubCustomerId, ApplicationDate and CertificationActivityCode.
                    .KeyPosition = 1

                    .MaxLength = 8
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase

                    .AccessModifier = Enumerations.AccessModifiers.Public

                    .TypeRef = "ORG"

                End With
                .Add(oOrganizationId)

                ' OrganizationUnitId is key part 2 and follows the same rules as OrganizationId,
                ' including TypeRef ORG.
                Dim oOrganizationUnitId As New StringValuePropertyInfo
                With oOrganizationUnitId
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Standard
                    .Caption = "Org Unit"
                    .Description = "This value property displays the Org Unit ID."

                    .IsValueType = True

                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True

                    .KeyPosition = 2

                    .MaxLength = 8
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase

                    .AccessModifier = Enumerations.AccessModifiers.Public

                    .TypeRef = "ORG"

                End With
                .Add(oOrganizationUnitId)

                ' MasterCustomerId is key part 4, required, read-only on update, and uppercased.
                Dim oMasterCustomerId As New StringValuePropertyInfo
                With oMasterCustomerId
                    .Name = "MasterCustomerId"
                    .ColumnName = "MASTER_CUSTOMER_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Standard
                    .Caption = "Customer ID"
                    .Description = "This value property displays the customer ID."

                    .IsValueType = True

                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True

                    .KeyPosition = 4

                    ' The maximum length comes from the runtime parameter CustomerIDLength rather
                    ' than a constant. Padding is set to the left with the character '0' and an
                    ' empty prefix.
                    .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                    .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""

                    .AccessModifier = Enumerations.AccessModifiers.Public

                    .TypeRef = "CUSTOMER_ID"

                    .IsAvailableforAdvancedSearch = True

                End With
                .Add(oMasterCustomerId)

                ' SubCustomerId is key part 5. It is an integer property bounded by MinValue 0 and
                ' MaxValue 999.
                Dim oSubCustomerId As New IntegerValuePropertyInfo
                With oSubCustomerId
                    .Name = "SubCustomerId"
                    .ColumnName = "SUB_CUSTOMER_ID"
                    .Type = GetType(Integer)
                    .PropertyType = Enumerations.PropertyTypeEnum.Standard
                    .Caption = "Sub ID"
                    .Description = "This value property displays the subcustomer ID."

                    .IsValueType = True

                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True

                    .KeyPosition = 5

                    .MinValue = 0
                    .MaxValue = 999

                    .AccessModifier = Enumerations.AccessModifiers.Public

                    .TypeRef = "SUB_SEQUENCE"

                    .IsAvailableforAdvancedSearch = True

                End With
                .Add(oSubCustomerId)

                ' RegistrationDate is neither required nor part of the key, but it still cannot be
                ' changed on update.
                Dim oRegistrationDate As New DateValuePropertyInfo
                With oRegistrationDate
                    .Name = "RegistrationDate"
                    .ColumnName = "REGISTRATION_DATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.Standard
                    .Caption = "Registration"
                    .Description = "This value property displays the registration date."

                    .IsValueType = True

                    .IsReadOnly.OnUpdate = True

                    .AccessModifier = Enumerations.AccessModifiers.Public

                    .TypeRef = "datetime"

                End With
                .Add(oRegistrationDate)

                ' CertificationActivityDate is required. Unlike the key fields it sets no
                ' IsReadOnly.OnUpdate, so it stays editable after the record exists.
                Dim oCertificationActivityDate As New DateValuePropertyInfo
                With oCertificationActivityDate
                    .Name = "CertificationActivityDate"
                    .ColumnName = "CRT_ACTIVITY_DATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.Standard
                    .Caption = "Date"
                    .Description = "This value property displays the date the certification will take place."

                    .IsValueType = True

                    .IsRequired = True

                    .AccessModifier = Enumerations.AccessModifiers.Public

                    .TypeRef = "datetime"

                End With
                .Add(oCertificationActivityDate)

                ' Comments is required and limited to 50 characters. No capitalization rule is
                ' set, so its case is left as entered.
                Dim oComments As New StringValuePropertyInfo
                With oComments
                    .Name = "Comments"
                    .ColumnName = "COMMENTS"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Standard
                    .Caption = "Comments"
                    .Description = "This value property displays any comments."

                    .IsValueType = True

                    .IsRequired = True

                    .MaxLength = 50

                    .AccessModifier = Enumerations.AccessModifiers.Public

                    .TypeRef = "MEDIUM_DESCRIPTION"

                End With
                .Add(oComments)

                ' AddedBy, AddedOn, ChangedBy and ChangedOn map to ADDOPER, ADDDATE, MODOPER and
                ' MODDATE. Of these four, only AddedBy is marked required.
                Dim oAddedBy As New StringValuePropertyInfo
                With oAddedBy
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Standard
                    .Caption = "Added by"
                    .Description = "This value property displays the name of the person who added the record."

                    .IsValueType = True

                    .IsRequired = True

                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase

                    .AccessModifier = Enumerations.AccessModifiers.Public

                    .TypeRef = "USER_ID"

                End With
                .Add(oAddedBy)

                Dim oAddedOn As New DateValuePropertyInfo
                With oAddedOn
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.Standard
                    .Caption = "Added on"
                    .Description = "This value property displays the date the record was added."

                    .IsValueType = True

                    .AccessModifier = Enumerations.AccessModifiers.Public

                    .TypeRef = "datetime"

                End With
                .Add(oAddedOn)

                ' ChangedBy mirrors AddedBy with a 20-character uppercase user ID, but it is not
                ' required.
                Dim oChangedBy As New StringValuePropertyInfo
                With oChangedBy
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Standard
                    .Caption = "Modified by"
                    .Description = "This value property displays the name of the person who last modified the record."

                    .IsValueType = True

                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase

                    .AccessModifier = Enumerations.AccessModifiers.Public

                    .TypeRef = "USER_ID"

                End With
                .Add(oChangedBy)

                Dim oChangedOn As New DateValuePropertyInfo
                With oChangedOn
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.Standard
                    .Caption = "Modified on"
                    .Description = "This value property displays the date the record was last modified."

                    .IsValueType = True

                    .AccessModifier = Enumerations.AccessModifiers.Public

                    .TypeRef = "datetime"

                End With
                .Add(oChangedOn)

                ' The ceiling of 999999999999 is far above the Integer maximum of 2147483647,
                ' which is why this property is typed Long.
                Dim oConcurrencyId As New LongValuePropertyInfo
                With oConcurrencyId
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(Long)
                    .PropertyType = Enumerations.PropertyTypeEnum.Standard
                    .Caption = "Concurrency ID"
                    .Description = "This value property displays the concurrency ID."

                    .IsValueType = True

                    .MinValue = 0
                    .MaxValue = 999999999999

                    .AccessModifier = Enumerations.AccessModifiers.Public

                    .TypeRef = "CONCURRENCY_ID"

                End With
                .Add(oConcurrencyId)

                ' ApplicationDate is key part 6. It is required and read-only on update, and Fill
                ' filters on it together with the other key parts.
                Dim oApplicationDate As New DateValuePropertyInfo
                With oApplicationDate
                    .Name = "ApplicationDate"
                    .ColumnName = "APPLICATION_DATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.Standard
                    .Caption = "Application Date"
                    .Description = "This value property displays the date of the application."

                    .IsValueType = True

                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True

                    .KeyPosition = 6

                    .AccessModifier = Enumerations.AccessModifiers.Public

                    .TypeRef = "datetime"

                End With
                .Add(oApplicationDate)

                ' Business Logic End Properties-------------------------------------------------------------------

#End Region


#End Region


#Region " Code Properties "

                ' The applications must define any additional code properties here 

                ' Business Logic Start Properties-------------------------------------------------------------------

#Region " Generated Code Properties "

                ' CertificationCode is a code property with the Static property type, typed to
                ' API.Core.CertificationCode. It is key part 3, required, and read-only on update.
                Dim oCertificationCode As New CodePropertyInfo
                With oCertificationCode
                    .Name = "CertificationCode"
                    .ColumnName = "CERTIFICATION_CODE"

                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.Static
                    .Type = GetType(API.Core.CertificationCode)
                    .Caption = "Certification"
                    .Description = "This code property displays the Certification code."

                    .KeyPosition = 3

                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True

                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                .Add(oCertificationCode)

                ' CertificationActivityCode is key part 7 and uses the general AppCode type. It is
                ' narrowed by the two CodeParameter entries below rather than by a dedicated code
                ' class.
                Dim oCertificationActivityCode As New CodePropertyInfo
                With oCertificationActivityCode
                    .Name = "CertificationActivityCode"
                    .ColumnName = "CRT_ACTIVITY_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.Static
                    .Type = GetType(API.Core.AppCode)
                    .Caption = "Activity"
                    .Description = "This code property displays the Certification Activity code."

                    .KeyPosition = 7

                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True

                    .AccessModifier = Enumerations.AccessModifiers.Public

                    ' The parameters Subsystem = CRT and Type = ACTIVITY, each passed with False
                    ' as the third argument, go with this code property.
                    .Parameters.Add(New CodeParameter("Subsystem", "CRT", False))
                    .Parameters.Add(New CodeParameter("Type", "ACTIVITY", False))
                End With
                .Add(oCertificationActivityCode)

#End Region

#End Region


#Region " Transient Properties "

                ' The application must define any additional transient properties here


                Dim oCertificationActivityDescription As New StringValuePropertyInfo
                ' CertificationActivityDescription is the only property here without a ColumnName,
                ' which fits its place in the transient region.
                With oCertificationActivityDescription
                    .Name = "CertificationActivityDescription"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.Standard

                    .Caption = "CertificationActivityDescription"
                    .Description = "This transient property returns a description of the certification activity."

                    .IsValueType = True

                    .AccessModifier = Enumerations.AccessModifiers.Public
                End With
                .Add(oCertificationActivityDescription)


#End Region


                ' Business Logic End Properties-------------------------------------------------------------------

            End With

#End Region


            ' The schema is registered only after all of its properties have been added, so
            ' nothing reads a partly built property list through Schemas.
            Schemas.Add(s)

        End Sub

#End Region


#Region "  Public Shared Methods  "

        ''' <summary>
        ''' This resolves the registered item type, then looks for a public static
        ''' PropertyDescriptors method on it. FlattenHierarchy lets a static method declared on a
        ''' base class count.
        ''' </summary>
        Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim t As Type
            Dim oInfo As Reflection.MethodInfo

            t = App.GetAPITypeForInterface(GetType(API.CertificationInfo.ICertificationCustomerActivity))
            oInfo = t.GetMethod("PropertyDescriptors",
                                Reflection.BindingFlags.Static Or
                                Reflection.BindingFlags.Public Or
                                Reflection.BindingFlags.FlattenHierarchy)

            ' When the item type has no such method, this falls back to the standard
            ' TypeDescriptor property list for that type.
            If oInfo Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' The call passes Nothing as the target because the method is static, and Nothing
                ' as the arguments because the call takes none. The result is then cast to a
                ' PropertyDescriptorCollection.
                Return DirectCast(oInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace

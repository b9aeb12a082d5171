' Exposes the rows of the database view WEB_CUS_SEGMENT_CONTROL_VW as a bindable, read-only
' collection of IWebCustomerSegmentControlView items built on BusinessObjectCollection.
' InitializeClass records the list and item interfaces and resolves each to a concrete type
' through App.GetAPITypeForInterface. InitializeSchema uses _ListInterface from that step to
' describe every view column, its key position and its limits. The keyed Fill overload clears the
' shared Filter, loads the nine key values into it and then calls the parameterless Fill, so the
' filter must be complete before that call. The typed members cast the results of the base
' collection to the item interface, and PropertyDescriptors hands descriptor lookup to the item
' type.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo

Namespace WebInfo
    ''' <summary>
    ''' Serializable works together with the serialization constructor below. Bindable and
    ''' ListBindable let designers and data-binding code use the list as a bindable data source.
    ''' </summary>
    <Serializable()>
    <Bindable(True)>
    <Description("A collection of Web Customer Segment Control View objects")>
    <ListBindable(True)>
    Public Class WebCustomerSegmentControlViewList
        Inherits BusinessObjectCollection
        Implements IWebCustomerSegmentControlViewList
        ''' <summary>
        ''' Creates an empty instance with no organization, name or parent passed to the base class.
        ''' </summary>
        Sub New()

        End Sub
        ''' <summary>
        ''' Passes the organization and organization unit identifiers on to
        ''' BusinessObjectCollection. What the base class does with them is decided there.
        ''' </summary>
        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Gives the list a name and a parent object. Because InitializeClass only sets a default
        ''' name when Name is empty, a name passed here is kept.
        ''' </summary>
        Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' Deserialization constructor used by the .NET serialization pattern. Without it, the
        ''' Serializable attribute could not restore an instance from SerializationInfo.
        ''' </summary>
        Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Sets the list's identity: its default name, the WebInfo namespace, and the
        ''' interface/concrete-type pairs for the list and its items. InitializeSchema reads
        ''' _ListInterface, so these fields need to be set first.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The default applies only to an empty name. For example, a list built with Name
            ' "Segments" keeps that name, while one built with the parameterless constructor gets
            ' the class name, provided the base class has set Name to an empty string.
            If Me.Name.Length = 0 Then Me.Name = "WebCustomerSegmentControlViewList"
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.WebInfo
            _ListInterface = GetType(IWebCustomerSegmentControlViewList)
            ' Gets the concrete type registered for the interface instead of hard-coding this
            ' class. The item type on the next lines is resolved the same way.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IWebCustomerSegmentControlView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub
        ''' <summary>
        ''' Typed indexer that returns Nothing for an out-of-range index instead of throwing. With
        ''' three items, indexes 0 to 2 return cast items, while -1 or 3 return Nothing. Callers
        ''' must therefore check for Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(nIndex As Integer) As IWebCustomerSegmentControlView Implements IWebCustomerSegmentControlViewList.Item
            Get
                ' The DirectCast throws InvalidCastException if an item stored in the base
                ' collection does not implement IWebCustomerSegmentControlView.
                If (nIndex >= 0 And nIndex < Items.Count) Then Return DirectCast(MyBase.Item(nIndex), IWebCustomerSegmentControlView) Else Return Nothing
            End Get
        End Property


        ''' <summary>
        ''' Loads the rows matching one complete key: customer, organization, segment owner, both
        ''' qualifiers and rule code. All nine values go into the filter, so a caller can't leave
        ''' any of them out through this overload.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String,
                                              ByVal SubCustomerId As Integer,
                                              ByVal OrganizationId As String,
                                              ByVal OrganizationUnitId As String,
                                              ByVal SegmentOwnerMasterCustomerId As String,
                                              ByVal SegmentOwnerSubCustomerId As String,
                                              ByVal SegmentQualifier1 As String,
                                              ByVal SegmentQualifier2 As String,
                                              ByVal SegmentRuleCode As String)

            ' Clears any conditions left from an earlier Fill on the same list. Without this
            ' reset, earlier values could mix with the new ones.
            Filter.Reset()

            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("SegmentRuleCode", SegmentRuleCode)
            Filter.Add("SegmentQualifier1", SegmentQualifier1)
            Filter.Add("SegmentQualifier2", SegmentQualifier2)
            Filter.Add("SegmentOwnerMasterCustomerId", SegmentOwnerMasterCustomerId)
            Filter.Add("SegmentOwnerSubCustomerId", SegmentOwnerSubCustomerId)
            Filter.Add("MasterCustomerId", MasterCustomerId)
            ' The integer sub-customer id becomes text because the filter takes strings; for
            ' example, 0 becomes "0". The segment owner's sub-customer id is already a string
            ' parameter, matching its string type in the schema.
            Filter.Add("SubCustomerId", CStr(SubCustomerId))

            ' Runs the inherited parameterless Fill, which works from the Filter built above.
            Fill()

        End Sub

        ''' <summary>
        ''' Adds the item through the base collection and returns Count - 1, the index of the last
        ''' position. A list holding two items returns 2 after the add.
        ''' </summary>
        Public Function Add(ByVal Item As IWebCustomerSegmentControlView) As Integer Implements IWebCustomerSegmentControlViewList.Add
            MyBase.Add(Item)
            Return (Me.Count - 1)
        End Function

        ''' <summary>
        ''' Hands the creation work to the base AddNew and only casts its result to the item
        ''' interface.
        ''' </summary>
        Public Function AddNew() As IWebCustomerSegmentControlView Implements IWebCustomerSegmentControlViewList.AddNew
            Return DirectCast(MyBase.AddNew(), IWebCustomerSegmentControlView)
        End Function

        ''' <summary>
        ''' Gets an object from BaseCreateNew and sets IsNewObjectFlag to True before returning it.
        ''' AddNew does not set this flag here.
        ''' </summary>
        Public Function CreateNew() As IWebCustomerSegmentControlView Implements IWebCustomerSegmentControlViewList.CreateNew
            Dim o As IBusinessObject = MyBase.BaseCreateNew()
            o.IsNewObjectFlag = True
            Return DirectCast(o, IWebCustomerSegmentControlView)
        End Function

        ''' <summary>
        ''' Typed wrapper that gives the item interface's Remove to the base collection's removal.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IWebCustomerSegmentControlView) Implements IWebCustomerSegmentControlViewList.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds the schema that maps each item property to a column of the view. Every column is
        ''' read-only (AccessModifiers.Read) and DatabaseObjectType is View. Key positions 1 to 9
        ''' cover MasterCustomerId, SubCustomerId, OrganizationId, OrganizationUnitId, both segment
        ''' owner ids, both qualifiers and SegmentRuleCode. The descriptions, Subsystem, the flags
        ''' and CusSegmentControlId are not part of the key.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim s As ISchema

            Dim OrganizationIdpi As StringValuePropertyInfo
            Dim OrganizationUnitIdpi As StringValuePropertyInfo
            Dim SegmentQualifier1pi As StringValuePropertyInfo
            Dim SegmentQualifier2pi As StringValuePropertyInfo
            Dim SegmentDescriptionpi As StringValuePropertyInfo
            Dim SegmentActualDescriptionpi As StringValuePropertyInfo
            Dim Subsystempi As StringValuePropertyInfo
            Dim SegmentOwnerMasterCustomerIdpi As StringValuePropertyInfo
            Dim SegmentOwnerSubCustomerIdpi As StringValuePropertyInfo
            Dim ReadOnlyFlagpi As BooleanValuePropertyInfo
            Dim CanAddMemberFlagpi As BooleanValuePropertyInfo
            Dim CanRemoveMemberFlagpi As BooleanValuePropertyInfo
            Dim CanPlaceOrderFlagpi As BooleanValuePropertyInfo
            Dim MasterCustomerIdpi As StringValuePropertyInfo
            Dim SubCustomerIdpi As IntegerValuePropertyInfo
            Dim cpi As CodePropertyInfo
            Dim CanEditSegmentOwnerFlagpi As StringValuePropertyInfo
            Dim CanAssignGroupManagerFlagpi As BooleanValuePropertyInfo
            Dim CusSegmentControlIdpi As LongValuePropertyInfo

            s = New Schema
            ' Names the schema after the full name of the list interface, which InitializeClass
            ' assigned to _ListInterface.
            s.Name = _ListInterface.FullName
            s.ItemCaption = "Web Customer Segment Control View"
            ' Sets TableName to the view that the columns below come from.
            s.TableName = "WEB_CUS_SEGMENT_CONTROL_VW"
            s.DatabaseObjectType = DatabaseObjectTypeEnum.View

            OrganizationIdpi = New StringValuePropertyInfo
            With OrganizationIdpi
                .Name = "OrganizationId"
                .ColumnName = "org_id"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                ' Key positions show where each column falls in the composite key: organization
                ' third, organization unit fourth, after the customer id columns.
                .KeyPosition = 3
                .MaxLength = 8000
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            s.Add(OrganizationIdpi)

            OrganizationUnitIdpi = New StringValuePropertyInfo
            With OrganizationUnitIdpi
                .Name = "OrganizationUnitId"
                .ColumnName = "org_unit_id"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .KeyPosition = 4
                .MaxLength = 8000
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            s.Add(OrganizationUnitIdpi)

            SegmentQualifier1pi = New StringValuePropertyInfo
            With SegmentQualifier1pi
                .Name = "SegmentQualifier1"
                .ColumnName = "segment_qualifier1"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Segment Qualifier1"
                .Description = "Segment Qualifier1"
                .IsValueType = True
                .KeyPosition = 7
                ' The qualifiers allow 50 characters under the MEDIUM_DESCRIPTION type reference,
                ' while the plain varchar columns here allow 8000.
                .MaxLength = 50
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            s.Add(SegmentQualifier1pi)

            SegmentQualifier2pi = New StringValuePropertyInfo
            With SegmentQualifier2pi
                .Name = "SegmentQualifier2"
                .ColumnName = "segment_qualifier2"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Segment Qualifier2"
                .Description = "Segment Qualifier2"
                .IsValueType = True
                .KeyPosition = 8
                .MaxLength = 50
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            s.Add(SegmentQualifier2pi)

            ' The two description columns and Subsystem have no KeyPosition, so they are data
            ' columns only and take no part in the key.
            SegmentDescriptionpi = New StringValuePropertyInfo
            With SegmentDescriptionpi
                .Name = "SegmentDescription"
                .ColumnName = "segment_descr"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Segment Description"
                .Description = "Segment Description"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            s.Add(SegmentDescriptionpi)

            SegmentActualDescriptionpi = New StringValuePropertyInfo
            With SegmentActualDescriptionpi
                .Name = "SegmentActualDescription"
                .ColumnName = "segment_actual_descr"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Segment Actual Description"
                .Description = "Segment Actual Description"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            s.Add(SegmentActualDescriptionpi)

            Subsystempi = New StringValuePropertyInfo
            With Subsystempi
                .Name = "Subsystem"
                .ColumnName = "subsystem"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Subsystem"
                .Description = "Subsystem"
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            s.Add(Subsystempi)

            SegmentOwnerMasterCustomerIdpi = New StringValuePropertyInfo
            With SegmentOwnerMasterCustomerIdpi
                .Name = "SegmentOwnerMasterCustomerId"
                .ColumnName = "segment_owner_master_customer_id"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Segment Owner Master Customer Id"
                .Description = "Segment Owner Master Customer Id"
                .IsValueType = True
                .KeyPosition = 5
                .MaxLength = 8000
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            s.Add(SegmentOwnerMasterCustomerIdpi)

            ' The owner's sub-customer id is a string property, unlike the integer SubCustomerId
            ' below. This matches the string parameter that Fill receives for it.
            SegmentOwnerSubCustomerIdpi = New StringValuePropertyInfo
            With SegmentOwnerSubCustomerIdpi
                .Name = "SegmentOwnerSubCustomerId"
                .ColumnName = "segment_owner_sub_customer_id"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Segment Owner Sub Customer Id"
                .Description = "Segment Owner Sub Customer Id"
                .IsValueType = True
                .KeyPosition = 6
                .MaxLength = 8000
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            s.Add(SegmentOwnerSubCustomerIdpi)

            ReadOnlyFlagpi = New BooleanValuePropertyInfo
            With ReadOnlyFlagpi
                .Name = "ReadOnlyFlag"
                .ColumnName = "read_only_flag"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Read Only Flag"
                .Description = "Read Only Flag"
                .IsValueType = True
                ' ReadOnlyFlag, CanAddMemberFlag and CanRemoveMemberFlag default to False, while
                ' CanPlaceOrderFlag defaults to True.
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            s.Add(ReadOnlyFlagpi)

            CanAddMemberFlagpi = New BooleanValuePropertyInfo
            With CanAddMemberFlagpi
                .Name = "CanAddMemberFlag"
                .ColumnName = "can_add_member_flag"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Can Add Member Flag"
                .Description = "Can Add Member Flag"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            s.Add(CanAddMemberFlagpi)

            CanRemoveMemberFlagpi = New BooleanValuePropertyInfo
            With CanRemoveMemberFlagpi
                .Name = "CanRemoveMemberFlag"
                .ColumnName = "can_remove_member_flag"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Can Remove Member Flag"
                .Description = "Can Remove Member Flag"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            s.Add(CanRemoveMemberFlagpi)

            CanPlaceOrderFlagpi = New BooleanValuePropertyInfo
            With CanPlaceOrderFlagpi
                .Name = "CanPlaceOrderFlag"
                .ColumnName = "can_place_order_flag"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Can Place Order Flag"
                .Description = "Can Place Order Flag"
                .IsValueType = True
                ' This is the only flag whose default is True.
                .DefaultValue = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            s.Add(CanPlaceOrderFlagpi)

            MasterCustomerIdpi = New StringValuePropertyInfo
            With MasterCustomerIdpi
                .Name = "MasterCustomerId"
                .ColumnName = "master_customer_id"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .KeyPosition = 1
                ' The maximum length comes from the runtime parameter CustomerIDLength at the time
                ' the schema is built, not from a fixed number. CInt converts it to the Integer
                ' that MaxLength takes.
                .MaxLength = CInt(Global.App.ApplicationRuntimeParameters.CustomerIDLength)
                ' Configures padding for the customer id: PadPrefix capitalization, RightTruncate
                ' direction, '0' as the pad character and an empty prefix.
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.PadPrefix
                .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.RightTruncate
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "CUSTOMER_ID"
            End With
            s.Add(MasterCustomerIdpi)

            SubCustomerIdpi = New IntegerValuePropertyInfo
            With SubCustomerIdpi
                .Name = "SubCustomerId"
                .ColumnName = "sub_customer_id"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .KeyPosition = 2
                ' Limits the sub-customer id to the range -999 through 999.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "SUB_SEQUENCE"
            End With
            s.Add(SubCustomerIdpi)

            ' This flag is declared with String type even though its TypeRef is YES_NO, so code
            ' reading it gets a string and not a Boolean like the other flags.
            CanEditSegmentOwnerFlagpi = New StringValuePropertyInfo
            With CanEditSegmentOwnerFlagpi
                .Name = "CanEditSegmentOwnerFlag"
                .ColumnName = "CAN_EDIT_SEGMENT_OWNER_FLAG"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Can Edit Segment Owner Flag"
                .Description = "Can customer edit segment owner's profile"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            s.Add(CanEditSegmentOwnerFlagpi)

            ' No DefaultValue is set here, unlike the four flags above.
            CanAssignGroupManagerFlagpi = New BooleanValuePropertyInfo
            With CanAssignGroupManagerFlagpi
                .Name = "CanAssignGroupManagerFlag"
                .ColumnName = "CAN_ASSIGN_GROUP_MGR_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Assign Group Manager"
                .Description = ""
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            s.Add(CanAssignGroupManagerFlagpi)

            CusSegmentControlIdpi = New LongValuePropertyInfo
            With CusSegmentControlIdpi
                .Name = "CusSegmentControlId"
                .ColumnName = "CUS_SEGMENT_CONTROL_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Column
                .Caption = "Customer Segment Control ID"
                .Description = ""
                .IsValueType = True
                ' Limits the control id to the range 1 through 999999999999, which is at most
                ' twelve digits. Zero and negative values fall outside the range.
                .MinValue = 1L
                .MaxValue = 999999999999L
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                .TypeRef = "NUMERIC_ID"
            End With
            s.Add(CusSegmentControlIdpi)

            ' SegmentRuleCode is a code property typed as AppCode, not a plain column. It is the
            ' ninth and last key part and is the only property here marked IsRequired.
            cpi = New CodePropertyInfo
            With cpi
                .Name = "SegmentRuleCode"
                .ColumnName = "segment_rule_code"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Segment Rule Code"
                .Description = "Segment Rule Code"
                .KeyPosition = 9
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
                ' The CodeParameter has the name "Type" and the value "segment_rule_code", with
                ' the third argument False.
                .Parameters.Add(New CodeParameter("Type", "segment_rule_code", False))
            End With
            s.Add(cpi)


            ' Registers the finished schema with the collection. The schema is built fully before
            ' this call.
            Schemas.Add(s)

        End Sub
        ''' <summary>
        ''' Shared, so binding code can get the item properties without a list instance. It resolves
        ''' the concrete item type and asks it for descriptors.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim t As Type
            Dim oMethod As System.Reflection.MethodInfo

            t = App.GetAPITypeForInterface(GetType(IWebCustomerSegmentControlView))
            ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class
            ' of the item type be found too. GetMethod throws AmbiguousMatchException if more than
            ' one matching overload exists.
            oMethod = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            ' If the item type has no such method, the standard TypeDescriptor properties of the
            ' concrete type are returned. Otherwise the method is invoked with no target and no
            ' arguments, so it must be static and take no parameters.
            If oMethod Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(t) Else Return DirectCast(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

        End Function

    End Class
End Namespace

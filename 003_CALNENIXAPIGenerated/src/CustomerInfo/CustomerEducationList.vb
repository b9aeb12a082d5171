' Provides a bindable, serializable collection of customer education records on top of
' BusinessObjectCollection, mapped to the CUS_EDUCATION table. InitializeClass names the list and
' resolves the concrete list and item types from their interfaces through [Global].App.
' InitializeSchema describes every column, the two code lookups and the link back to the owning
' customer. The typed Item, Add, AddNew, CreateNew and Remove members wrap the untyped base
' members behind ICustomerEducationList. InitializeSchema reads _ListInterface, which in this
' class only InitializeClass sets, so the schema's name depends on InitializeClass having run
' first.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CustomerInfo
''' <summary>
''' The Serializable attribute works with the SerializationInfo constructor below, and the bindable
''' attributes let data-binding tools treat the collection as a list source.
''' </summary>
<Serializable()> _
<ListBindable(True)> _
<Bindable(True)> _
<Description("A collection of CustomerEducation objects.")> _
Public Class CustomerEducationList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerEducationList

#Region " Constructors "
    ''' <summary>
    ''' Passes straight to the base, so naming and type setup happen only through InitializeClass.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Forwards the organization and organization unit identifiers to the base unchanged.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' A name given here is kept by InitializeClass, which replaces only an empty name.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor required by the Serializable pattern; the base rebuilds the
    ''' collection's state from info and context.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, _
                    ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

    Protected Overrides Sub InitializeClass()
        ' Only an empty name is replaced, so a name from the Name and ParentObject constructor
        ' survives initialization.
        If Name.Length = 0 Then
            Name = "CustomerEducationList"
        End If
        ' Tags the list with the CustomerInfo namespace value.
        CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
        _ListInterface = GetType(ICustomerEducationList)
        ' The concrete list type comes from the application's interface-to-type mapping, not from
        ' a fixed class, so the interface and the resolved type are stored as a pair.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(ICustomerEducation)
        ' The item type is resolved the same way; PropertyDescriptors below repeats this lookup
        ' for ICustomerEducation.
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#Region " List Schema "
    ''' <summary>
    ''' Out-of-range indexes return Nothing instead of throwing. For example, with three items,
    ''' indexes 0 to 2 return items, while -1 or 3 return Nothing. And evaluates both comparisons,
    ''' which is harmless here because neither has side effects.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerEducation Implements CALNENIX.API.CustomerInfo.ICustomerEducationList.Item
        Get
            If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerEducation)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Clears any earlier filter conditions, so only this key applies. It then adds the key as text
    ''' (for example 42 becomes "42") and runs the parameterless Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal CustomerEducationId As Long) Implements CALNENIX.API.CustomerInfo.ICustomerEducationList.Fill
        Filter.Reset()
        Filter.Add("CustomerEducationId", CStr(CustomerEducationId))
        Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 as the new item's position, which is correct when the base appends to the
    ''' end. For example, with two items the new count is 3, so the method returns 2.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerEducation) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerEducationList.Add
        MyBase.Add(Item)
        Return Count - 1
    End Function

    ''' <summary>
    ''' Delegates to the base AddNew and returns its result as ICustomerEducation.
    ''' </summary>
    Public Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerEducation Implements CALNENIX.API.CustomerInfo.ICustomerEducationList.AddNew
        Return MyBase.AddNew
    End Function

    ''' <summary>
    ''' Gets an object from BaseCreateNew and sets IsNewObjectFlag before returning it. Unlike Add
    ''' and AddNew, nothing in this method places the object in the list.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerEducation Implements CALNENIX.API.CustomerInfo.ICustomerEducationList.CreateNew
        Dim obj As IBusinessObject = MyBase.BaseCreateNew
        obj.IsNewObjectFlag = True
        Return obj
    End Function

    ''' <summary>
    ''' Delegates removal to the base collection.
    ''' </summary>
    Public Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerEducation) Implements CALNENIX.API.CustomerInfo.ICustomerEducationList.Remove
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds one schema for the list and registers it through Schemas.Add at the end. The schema
    ''' is named after the list interface's full name.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim oSchema As ISchema
        oSchema = New Schema
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "Customer Education"
        ' Properties whose ColumnName is set map to columns of this table, which is read as a
        ' table rather than another kind of database object.
        oSchema.TableName = "CUS_EDUCATION"
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        With oSchema
            Dim sProp As CALNENIX.API.Core.StringValuePropertyInfo
            Dim iProp As CALNENIX.API.Core.IntegerValuePropertyInfo
            Dim lProp As CALNENIX.API.Core.LongValuePropertyInfo
            Dim dProp As CALNENIX.API.Core.DateValuePropertyInfo
            Dim listProp As CALNENIX.API.Core.ListPropertyInfo
            Dim codeProp As CALNENIX.API.Core.CodePropertyInfo

            ' The auto-numbered key with KeyPosition 1 is the only key declared in this schema.
            ' Its allowed range is 0 to 999999999999.
            lProp = New CALNENIX.API.Core.LongValuePropertyInfo
            With lProp
                .Name = "CustomerEducationId"
                .ColumnName = "CUS_EDUCATION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Education ID"
                .Description = "This value property displays the education ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsRequired = True
                .KeyPosition = 1
                .PropertySequenceNumber = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            .Add(lProp)

            ' The maximum length comes from the runtime CustomerIDLength parameter rather than a
            ' constant. Upper-case and left padding with '0' are requested, with an empty prefix.
            sProp = New CALNENIX.API.Core.StringValuePropertyInfo
            With sProp
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Customer ID"
                .Description = "This value property displays the customer ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.UPPER
                .PaddingDirection = StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            .Add(sProp)

            ' Limited to 0 through 999. Together with MasterCustomerId it forms the two-column
            ' link used by the Customer relationship below.
            iProp = New CALNENIX.API.Core.IntegerValuePropertyInfo
            With iProp
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the sub customer ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            .Add(iProp)

            ' Shares MasterCustomerId's length, case, padding and CUSTOMER_ID type reference, but
            ' is not required and can be used in advanced search.
            sProp = New CALNENIX.API.Core.StringValuePropertyInfo
            With sProp
                .Name = "Institution"
                .ColumnName = "INSTITUTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Institution ID"
                .Description = "This value property displays the institution ID."
                .IsValueType = True
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.UPPER
                .PaddingDirection = StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            .Add(sProp)

            'This is the name 
            sProp = New CALNENIX.API.Core.StringValuePropertyInfo()
            ' Unlike the Institution ID above, the name is required and has a fixed maximum of 80
            ' characters.
            With sProp
                .Name = "InstitutionName"
                .ColumnName = "INSTITUTION_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Institution"
                .Description = "This value property displays the institution name."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "FULL_NAME"
                .IsAvailableforAdvancedSearch = True
            End With
            .Add(sProp)

            ' Neither BeginDate nor EndDate is marked required, and no ordering between them is
            ' declared in the schema.
            dProp = New CALNENIX.API.Core.DateValuePropertyInfo
            With dProp
                .Name = "BeginDate"
                .ColumnName = "BEGIN_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Begin Date"
                .Description = "This value property displays the education begin date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            .Add(dProp)

            dProp = New CALNENIX.API.Core.DateValuePropertyInfo
            With dProp
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "End Date"
                .Description = "This value property displays the education end date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            .Add(dProp)

            ' Optional free text of up to 2000 characters.
            sProp = New CALNENIX.API.Core.StringValuePropertyInfo
            With sProp
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            .Add(sProp)

            ' Required user ID of up to 20 upper-case characters; its counterpart ChangedBy has
            ' the same format but is optional.
            sProp = New CALNENIX.API.Core.StringValuePropertyInfo
            With sProp
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UPPER
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            .Add(sProp)

            ' AddedOn, ChangedOn and the date properties above all use the "datetime" type
            ' reference and are optional.
            dProp = New CALNENIX.API.Core.DateValuePropertyInfo
            With dProp
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            .Add(dProp)

            ' Same shape as AddedBy, but not marked required.
            sProp = New CALNENIX.API.Core.StringValuePropertyInfo
            With sProp
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UPPER
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            .Add(sProp)

            dProp = New CALNENIX.API.Core.DateValuePropertyInfo
            With dProp
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            .Add(dProp)

            ' Defaults to 0 and shares the key's numeric range, but it is neither a key nor
            ' required.
            lProp = New CALNENIX.API.Core.LongValuePropertyInfo
            With lProp
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            .Add(lProp)

            ' A code property whose value is an AppCode. The two parameters select the code list,
            ' with Subsystem "CUS" and Type "PROG_DEGREE". This code is required.
            codeProp = New CALNENIX.API.Core.CodePropertyInfo
            With codeProp
                .Name = "ProgDegreeCode"
                .ColumnName = "PROG_DEGREE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Program Degree"
                .Description = "This code property displays the Program Degree code."
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New CodeParameter("Type", "PROG_DEGREE", False))
            End With
            .Add(codeProp)

            ' Same lookup pattern with Type "PROG_TYPE", but this code is optional.
            codeProp = New CALNENIX.API.Core.CodePropertyInfo
            With codeProp
                .Name = "ProgTypeCode"
                .ColumnName = "PROG_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Program Type"
                .Description = "This code property displays the Program Type code."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New CodeParameter("Type", "PROG_TYPE", False))

            End With
            .Add(codeProp)

            ' Has no ColumnName. It navigates to the customers collection instead of storing a
            ' column. MasterCustomerId and SubCustomerId are matched to the same-named customer
            ' properties. MinOccurs 0 and MaxOccurs 1 allow zero or one related customer.
            listProp = New CALNENIX.API.Core.ListPropertyInfo
            With listProp
                .Name = "Customer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Customer"
                .Description = "This list property displays the list of customers."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Default))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Default))
                .Relationship.RelationshipType = RelationshipTypeEnum.One_One
                .AccessModifier = AccessModifiers.Public
            End With
            .Add(listProp)

        End With

        ' The schema is registered only after all properties are added, so it is complete when it
        ' enters Schemas.
        Schemas.Add(oSchema)
    End Sub
#End Region

    ''' <summary>
    ''' Shared, so it works without a list instance. It resolves the concrete item type and looks
    ''' for a public static PropertyDescriptors method, including inherited ones through
    ''' FlattenHierarchy. If found, the method is invoked with no instance or arguments. Otherwise
    ''' the type's properties are read through TypeDescriptor.GetProperties.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim oMethod As System.Reflection.MethodInfo
        Dim oType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerEducation))
        oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If oMethod Is Nothing Then
            Return TypeDescriptor.GetProperties(oType)
        End If
        Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

End Class
End Namespace

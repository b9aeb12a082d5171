' Defines a read-only list and item pair for rows of a persona-by-user database view. Each row
' ties a user ID to a persona code within an organization and organization unit. The list's
' InitializeClass records the list and item interfaces and resolves their concrete types through
' Global.App. InitializeSchema then adds one schema describing the view's columns to the inherited
' Schemas collection, and it reads _ListInterface, so InitializeClass must have run first. Fill
' replaces the filter with three criteria before calling the inherited Fill, while each item reads
' its values by property name through the inherited Getter. Both classes expose property
' descriptors in the same order that the schema adds the properties.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.PersonaSecurityInfo

Namespace PersonaSecurityInfo

    ''' <summary>
    ''' A typed collection over the view's rows. Each type-safe member below forwards to the untyped
    ''' base collection and casts the result to IPersonaSecurityPersonaByUserView.
    ''' </summary>
    <Serializable>
    <ListBindable(True)>
    <Bindable(True)>
    <Description("A collection of Persona Security Persona By User View objects")>
    Public Class PersonaSecurityPersonaByUserViewList
        Inherits BusinessObjectCollection
        Implements IPersonaSecurityPersonaByUserViewList

#Region "Constructors"
        ''' <summary>
        ''' Only the implicit parameterless base constructor runs here, so no organization, name or
        ''' parent is set.
        ''' </summary>
        Public Sub New()

        End Sub

        'A public constructor for setting org and org unit
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' The organization scope goes to the base class only. The Fill overload below takes
            ' its own organization values and does not read these.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(Name As String, ParentObject As IBusinessObject)
            ' InitializeClass replaces the list's name only when it is empty, so a non-empty name
            ' that has reached Name when that method runs is kept.
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            ' No state is restored in this class; everything comes from the base deserialization
            ' constructor.
            MyBase.New(info, context)

        End Sub

#End Region
#Region "Initialization overrides"

        Protected Overrides Sub InitializeClass()
            ' Falls back to the class name only when no name has been assigned yet.
            If Me.Name.Length = 0 Then
                Me.Name = "PersonaSecurityPersonaByUserViewList"
            End If
            MyBase.CALNENIXNamespace = Enumerations.NamespaceEnum.PersonaSecurityInfo
            _ListInterface = GetType(IPersonaSecurityPersonaByUserViewList)
            ' The concrete list and item types come from Global.App's mapping of each interface,
            ' not from GetType on the classes in this file. Whatever types that mapping returns
            ' are what these four inherited fields hold.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IPersonaSecurityPersonaByUserView)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)


        End Sub

#End Region
#Region "Accessors"

        ''' <summary>
        ''' Out-of-range indexes return Nothing instead of throwing. With three items, -1 and 3 both
        ''' give Nothing, while 2 returns the last item cast to the item interface.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IPersonaSecurityPersonaByUserView
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), IPersonaSecurityPersonaByUserView)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region
#Region "Fill methods"
        ''' <summary>
        ''' The three criteria are keyed by the same names the schema gives these properties. The
        ''' persona code comes first in the argument list but is added last.
        ''' </summary>
        Public Overridable Overloads Sub Fill(PersonaCode As String, OrganizationId As String, OrganizationUnitId As String)
            ' Clears any criteria left on the shared Filter, so values from an earlier Fill on the
            ' same list are not combined with these.
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("PersonaCode", PersonaCode)

            ' The inherited parameterless Fill runs with the three criteria just set.
            Fill()

        End Sub

#End Region

#Region "Type safe collection methods"

        ''' <summary>
        ''' Derives the new item's position by assuming the base Add appends at the end. A list
        ''' holding 2 items returns 2 after the add.
        ''' </summary>
        Public Overloads Function Add(Item As IPersonaSecurityPersonaByUserView) As Integer
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Shadows the base AddNew only to cast its result to the item interface.
        ''' </summary>
        Public Shadows Function AddNew() As IPersonaSecurityPersonaByUserView
            Return CType(MyBase.AddNew(), IPersonaSecurityPersonaByUserView)
        End Function

        ''' <summary>
        ''' Creates the item through BaseCreateNew and sets IsNewObjectFlag on it before casting.
        ''' Callers that skip this method get no such flag set here.
        ''' </summary>
        Public Shadows Function CreateNew() As IPersonaSecurityPersonaByUserView
            Dim Item As IBusinessObject = MyBase.BaseCreateNew()
            Item.IsNewObjectFlag = True
            Return CType(Item, IPersonaSecurityPersonaByUserView)
        End Function


        Public Overloads Sub Remove(Item As IPersonaSecurityPersonaByUserView)
            MyBase.Remove(Item)
        End Sub

#End Region

        ''' <summary>
        ''' Builds the single schema for the view. Each property info maps a property name to its
        ''' column, with a caption, limits and a ReadOnly access modifier that match the read-only
        ''' properties on the item class. Properties are added in the same order as the item's
        ''' PropertyDescriptors name list.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim pi As ValuePropertyInfo
            Dim spi As StringValuePropertyInfo
            Dim dtpi As DateValuePropertyInfo
            Dim lpi As LongValuePropertyInfo
            Dim s As ISchema = New Schema

            ' The schema is named after the list interface's full name, so _ListInterface must
            ' already be set by InitializeClass.
            s.Name = _ListInterface.FullName
            s.ItemCaption = "Persona Security Persona By User View"
            s.TableName = "PSM_PERSONA_BY_USER_VW"
            s.DatabaseObjectType = DatabaseObjectTypeEnum.View

            With Me

                'Key Property
                spi = New StringValuePropertyInfo
                ' UserId is given no KeyPosition. Only PersonaCode, OrganizationId and
                ' OrganizationUnitId, added at the end, carry key positions.
                With spi
                    .Name = "UserId"
                    .ColumnName = "USER_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueType
                    .Caption = "User Id"
                    .Description = "This value property displays the user ID."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 20
                    ' Uppercase capitalization is set on the three user ID columns and the two
                    ' organization columns, but not on PersonaCode or PersonaDescription.
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                    .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "USER_ID"
                End With
                s.Add(spi)

                'Value Property
                spi = New StringValuePropertyInfo
                With spi
                    .Name = "PersonaDescription"
                    .ColumnName = "PERSONA_DESCR"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueType
                    .Caption = "Persona Description"
                    .Description = "This value property displays a description of the persona."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 50
                    .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "MEDIUM_DESCRIPTION"
                End With
                s.Add(spi)

                'Value Property
                pi = New BooleanValuePropertyInfo
                ' pi is typed as the base ValuePropertyInfo, so this Boolean info is configured
                ' only through base members. Its DefaultValue of True is the only default given
                ' anywhere in this schema.
                With pi
                    .Name = "ActiveFlag"
                    .ColumnName = "ACTIVE_FLAG"
                    .Type = GetType(Boolean)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueType
                    .Caption = "Active Flag"
                    .Description = "This value property displays whether the user is active."
                    .IsValueType = True
                    .DefaultValue = True
                    .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "YES_NO"
                End With
                s.Add(pi)

                'Value Property
                spi = New StringValuePropertyInfo
                With spi
                    .Name = "AddedBy"
                    .ColumnName = "ADDOPER"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueType
                    .Caption = "Added By"
                    .Description = "This value property displays the name of the person who created the record."
                    .IsValueType = True
                    .IsRequired = True
                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                    .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "USER_ID"
                End With
                s.Add(spi)

                'Value Property
                dtpi = New DateValuePropertyInfo
                With dtpi
                    .Name = "AddedOn"
                    .ColumnName = "ADDDATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueType
                    .Caption = "Added On"
                    .Description = "This value property displays the date the record was created."
                    .IsValueType = True
                    .IsRequired = True
                    .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "datetime"
                End With
                s.Add(dtpi)

                'Value Property
                spi = New StringValuePropertyInfo
                With spi
                    ' Unlike AddedBy and AddedOn, the ChangedBy and ChangedOn columns are not
                    ' marked required.
                    .Name = "ChangedBy"
                    .ColumnName = "MODOPER"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueType
                    .Caption = "Changed By"
                    .Description = "This value property displays the name of the person who last modified the record."
                    .IsValueType = True
                    .MaxLength = 20
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                    .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "USER_ID"
                End With
                s.Add(spi)

                'Value Property
                dtpi = New DateValuePropertyInfo
                With dtpi
                    .Name = "ChangedOn"
                    .ColumnName = "MODDATE"
                    .Type = GetType(Date)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueType
                    .Caption = "Changed On"
                    .Description = "This value property displays the date the record was last modified."
                    .IsValueType = True
                    .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "datetime"
                End With
                s.Add(dtpi)

                'Value Property
                lpi = New LongValuePropertyInfo
                With lpi
                    .Name = "ConcurrencyId"
                    .ColumnName = "CONCURRENCY_ID"
                    .Type = GetType(Long)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueType
                    .Caption = "Concurrency Id"
                    .Description = "This value property displays the concurrency ID."
                    .IsValueType = True
                    .IsRequired = True
                    ' The bounds are twelve nines on either side, well inside the range of Long. A
                    ' value such as 1,000,000,000,000 falls outside them.
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "CONCURRENCY_ID"
                End With
                s.Add(lpi)

                'Key Property
                spi = New StringValuePropertyInfo
                With spi
                    .Name = "OrganizationId"
                    .ColumnName = "ORG_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueType
                    .Caption = "Organization Id"
                    .Description = "This value property displays the Org Unit ID."
                    .IsValueType = True
                    .IsRequired = True
                    ' KeyPosition orders the composite key: PersonaCode is 1, OrganizationId is 2
                    ' and OrganizationUnitId is 3. They are added to the schema in a different
                    ' order, organization first.
                    .KeyPosition = 2
                    ' Both organization columns allow up to 8 characters, against 24 for
                    ' PersonaCode.
                    .MaxLength = 8
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                    .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "ORG"
                End With
                s.Add(spi)

                'Key Property
                spi = New StringValuePropertyInfo
                With spi
                    .Name = "OrganizationUnitId"
                    .ColumnName = "ORG_UNIT_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueType
                    .Caption = "Organization Unit Id"
                    .Description = "This value property displays the Org Unit ID."
                    .IsValueType = True
                    .IsRequired = True
                    .KeyPosition = 3
                    .MaxLength = 8
                    .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                    .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "ORG"
                End With
                s.Add(spi)


                'Key Property
                spi = New StringValuePropertyInfo
                With spi
                    .Name = "PersonaCode"
                    .ColumnName = "PERSONA_CODE"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueType
                    .Caption = "Persona Code"
                    .Description = "This value property displays the persona code."
                    .IsValueType = True
                    ' PersonaCode is the one key property not marked required.
                    .KeyPosition = 1
                    .MaxLength = 24
                    .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                    .TypeRef = "varchar"
                End With
                s.Add(spi)

                ' The finished schema is stored in the inherited Schemas collection.
                Schemas.Add(s)

            End With
        End Sub

        ''' <summary>
        ''' Looks for public static methods, including inherited ones through FlattenHierarchy, and
        ''' invokes the match with no instance and no arguments. If the resolved type has no such
        ''' method, TypeDescriptor returns all of its properties, without the Bindable filter or the
        ''' schema ordering that the item's own method applies.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            'Get the item type and call its PropertyDescriptors function
            Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(IPersonaSecurityPersonaByUserView))
            Dim mi As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                Return TypeDescriptor.GetProperties(t)
            Else
                Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

    End Class

#Region "Item"

    '''<summary>
    '''This is the generated base class for <see cref='PersonaSecurityPersonaByUserView'/> business object.
    '''</summary>
    <Serializable>
    <Description("Persona Security Persona By User View")>
    Public Class PersonaSecurityPersonaByUserView
        Inherits BusinessObject
        Implements IPersonaSecurityPersonaByUserView

        ''' <summary>
        ''' The item constructors all defer to BusinessObject. This class adds no state of its own
        ''' beyond the read-only properties.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Hands the owning collection and a DataRow to the base constructor.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#Region "Type members"

        ''' <summary>
        ''' Points back to the list class above, tying each item to its typed collection.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(PersonaSecurityPersonaByUserViewList)
            End Get
        End Property

#End Region

#Region " Properties "



#Region "UserId"

        'Returns the value of UserId
        <DebuggerNonUserCodeAttribute()> Public Overridable ReadOnly Property UserId() As String Implements IPersonaSecurityPersonaByUserView.UserId
            Get
                ' Each getter fetches the stored value by its schema property name and casts it.
                ' There are no setters, which matches the ReadOnly access modifiers in the schema.
                Return CType(Getter("UserId"), String)
            End Get
        End Property
#End Region

#Region "PersonaDescription"

        'Returns the value of PersonaDescription
        <DebuggerNonUserCodeAttribute()> Public Overridable ReadOnly Property PersonaDescription() As String Implements IPersonaSecurityPersonaByUserView.PersonaDescription
            Get
                Return CType(Getter("PersonaDescription"), String)
            End Get
        End Property
#End Region

#Region "ActiveFlag"

        'Returns the value of ActiveFlag
        <DebuggerNonUserCodeAttribute()> Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements IPersonaSecurityPersonaByUserView.ActiveFlag
            Get
                ' For the Boolean, Date and Long properties, a Nothing returned by Getter converts
                ' to False, the zero Date or 0 rather than raising an error.
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
        End Property
#End Region

#Region "AddedBy"

        'Returns the value of AddedBy
        <DebuggerNonUserCodeAttribute()> Public Overridable ReadOnly Property AddedBy() As String Implements IPersonaSecurityPersonaByUserView.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property
#End Region

#Region "AddedOn"

        'Returns the value of AddedOn
        <DebuggerNonUserCodeAttribute()> Public Overridable ReadOnly Property AddedOn() As Date Implements IPersonaSecurityPersonaByUserView.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property
#End Region

#Region "ChangedBy"

        'Returns the value of ChangedBy
        <DebuggerNonUserCodeAttribute()> Public Overridable ReadOnly Property ChangedBy() As String Implements IPersonaSecurityPersonaByUserView.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property
#End Region

#Region "ChangedOn"

        'Returns the value of ChangedOn
        <DebuggerNonUserCodeAttribute()> Public Overridable ReadOnly Property ChangedOn() As Date Implements IPersonaSecurityPersonaByUserView.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property
#End Region

#Region "ConcurrencyId"

        'Returns the value of ConcurrencyId
        <DebuggerNonUserCodeAttribute()> Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IPersonaSecurityPersonaByUserView.ConcurrencyId
            Get
                ' The cast reads the value as stored. The ±999999999999 bounds are declared only
                ' in the list's schema and are not checked here.
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property
#End Region

#Region "OrganizationId"

        'Returns the value of OrganizationId
        <DebuggerNonUserCodeAttribute()> Public Overridable ReadOnly Property OrganizationId() As String Implements IPersonaSecurityPersonaByUserView.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
        End Property
#End Region

#Region "OrganizationUnitId"

        'Returns the value of OrganizationUnitId
        <DebuggerNonUserCodeAttribute()> Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IPersonaSecurityPersonaByUserView.OrganizationUnitId
            Get
                ' The organization values are returned as stored. Uppercasing is described by the
                ' schema, not applied in this getter.
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
        End Property
#End Region

#Region "PersonaCode"

        'Returns the value of PersonaCode
        <DebuggerNonUserCodeAttribute()> Public Overridable ReadOnly Property PersonaCode() As String Implements IPersonaSecurityPersonaByUserView.PersonaCode
            Get
                ' PersonaCode is the first key position in the schema but is listed last among the
                ' properties.
                Return CType(Getter("PersonaCode"), String)
            End Get
        End Property
#End Region


        ''' <summary>
        ''' Returns the set of property descriptors which can be used to present a consistent set of Client properties.
        ''' </summary>
        ''' <returns>A PropertyDescriptorCollection containing property descriptors.</returns>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            ' An upper bound of 10 gives eleven slots, one per schema property, filled in the
            ' order the schema adds them.
            Dim propertyNames(10) As String
            'Get the property collection from the interface type.
            Dim attributes(0) As Attribute
            propertyNames(0) = "UserId"
            propertyNames(1) = "PersonaDescription"
            propertyNames(2) = "ActiveFlag"
            propertyNames(3) = "AddedBy"
            propertyNames(4) = "AddedOn"
            propertyNames(5) = "ChangedBy"
            propertyNames(6) = "ChangedOn"
            propertyNames(7) = "ConcurrencyId"
            propertyNames(8) = "OrganizationId"
            propertyNames(9) = "OrganizationUnitId"
            propertyNames(10) = "PersonaCode"
            ' This single-element array is passed as the attribute filter to
            ' TypeCache.GetProperties for the item type that Global.App resolves.
            attributes(0) = New BindableAttribute(True)
            Dim baseProperties As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IPersonaSecurityPersonaByUserView)), attributes)
            ' PropertyDescriptorCollection.Sort returns a new collection with the named properties
            ' first, in the given order, so bound views show UserId first and PersonaCode last.
            ' Any other descriptors follow in the default alphabetical order.
            Return baseProperties.Sort(propertyNames)

        End Function

#End Region

    End Class

#End Region

End Namespace

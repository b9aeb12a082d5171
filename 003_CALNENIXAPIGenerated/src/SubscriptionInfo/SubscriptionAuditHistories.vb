' Holds a typed, bindable list of subscription audit history records on top of
' BusinessObjectCollection and describes the SUB_AUDIT_HISTORY table they map to. InitializeClass
' records the list and item interfaces and resolves their concrete types through
' App.GetAPITypeForInterface. InitializeSchema later reads the list interface to name a schema of
' fifteen property definitions, four of which form the key. The Fill overload loads those four key
' values into the shared Filter before calling the parameterless Fill. The typed members cast base
' results to ISubscriptionAuditHistory, and the shared PropertyDescriptors finds the concrete item
' type and asks it for its descriptors.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.SubscriptionInfo

Namespace SubscriptionInfo

    ''' <summary>
    ''' Serializable pairs with the SerializationInfo/StreamingContext constructor below, while
    ''' ListBindable and Bindable expose the collection to component-model data binding.
    ''' </summary>
    <Serializable(), ListBindable(True), Bindable(True), _
    Description("A collection of Subscription Audit History objects")> _
    Public Class SubscriptionAuditHistories
        Inherits BusinessObjectCollection
        Implements ISubscriptionAuditHistories

#Region " Class Scope "

#Region " Constructors "

        ''' <summary>
        ''' Every constructor passes its arguments unchanged to BusinessObjectCollection and adds no
        ''' logic of its own, so all construction behaviour comes from the base.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Keeps the (SerializationInfo, StreamingContext) signature used by custom .NET
        ''' serialization and hands both values straight to the base.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, _
                       context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Initialization "

        ''' <summary>
        ''' InitializeSchema reads _ListInterface.FullName, so _ListInterface must be set here
        ''' first; if it is still Nothing, naming the schema throws a NullReferenceException.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' A name that is already non-empty is kept, so only an unnamed collection gets the
            ' default.
            If Me.Name.Length = 0 Then Me.Name = "SubscriptionAuditHistories"
            Me.CALNENIXNamespace = NamespaceEnum.SubscriptionInfo
            Me._ListInterface = GetType(ISubscriptionAuditHistories)
            ' The concrete list and item types are looked up from their interfaces rather than
            ' written in, so the App mapping decides which classes are used.
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(ISubscriptionAuditHistory)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub

#End Region

#Region " Shared PropertyDescriptors(): Use to Get a property Descriptor list "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Returns a descriptor list for the business object's properties.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' Being Shared, this works without an instance by resolving the concrete item type the
            ' same way InitializeClass does.
            Dim m As Reflection.MethodInfo
            Dim t As Type = App.GetAPITypeForInterface(GetType(ISubscriptionAuditHistory))
            ' Static|Public|FlattenHierarchy also matches a public static PropertyDescriptors
            ' inherited from a base class of the item type, not only one declared on it.
            m = t.GetMethod( _
                            "PropertyDescriptors", _
                            Reflection.BindingFlags.Static Or _
                            Reflection.BindingFlags.Public Or _
                            Reflection.BindingFlags.FlattenHierarchy)
            ' If the item type offers no such method, the fallback is the standard component-model
            ' list of its public properties.
            If m Is Nothing Then
                Return TypeDescriptor.GetProperties(t)
            Else
                ' Invoke with a Nothing target and no arguments only fits a parameterless static
                ' method; a method taking parameters makes Invoke throw, and a return value that
                ' is not a PropertyDescriptorCollection makes DirectCast throw.
                Return DirectCast(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

#End Region

#End Region


#Region " ISubscriptionAuditHistories Implementation "

#Region " ISubscriptionAuditHistories: Methods "

        ''' <summary>
        ''' An out-of-range index returns Nothing instead of throwing, so callers must check the
        ''' result: with three items, indexes 3 and -1 both give Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(nIndex As Integer) As ISubscriptionAuditHistory Implements ISubscriptionAuditHistories.Item
            Get

                ' The two range tests are joined with And, so both are evaluated; the index is
                ' read only after both pass.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), ISubscriptionAuditHistory)
                End If

                Return Nothing

            End Get
        End Property

        ''' <summary>
        ''' The four arguments match key positions 1 to 4 of the schema, in the same order.
        ''' </summary>
        Public Overridable Overloads Sub Fill( _
                                   OrganizationId As String, _
                                   OrganizationUnitId As String, _
                                   ParentProduct As String, _
                                   StatementDate As Date _
                                 )

            ' Resetting first stops criteria from an earlier Fill from narrowing this one.
            Me.Filter.Reset()
            Me.Filter.Add("OrganizationId", OrganizationId)
            Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Me.Filter.Add("ParentProduct", ParentProduct)
            ' CStr turns the date into text using the current culture's format and leaves out the
            ' time when it is midnight, so the filter text depends on the thread culture.
            Me.Filter.Add("StatementDate", CStr(StatementDate))
            ' The load is started only after all four criteria have been added.
            Me.Fill()

        End Sub

        ''' <summary>
        ''' The returned index is Count - 1 after the add, which is the last position: with two
        ''' items already present, the call returns 2.
        ''' </summary>
        Public Function Add(Item As ISubscriptionAuditHistory) As Integer Implements ISubscriptionAuditHistories.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Casts the base's new item to the item interface; this throws if the resolved item type
        ''' does not implement ISubscriptionAuditHistory.
        ''' </summary>
        Public Function AddNew() As ISubscriptionAuditHistory Implements ISubscriptionAuditHistories.AddNew
            Return DirectCast(MyBase.AddNew, ISubscriptionAuditHistory)
        End Function

        ''' <summary>
        ''' Unlike AddNew, this goes through BaseCreateNew and marks the object with IsNewObjectFlag
        ''' before returning it.
        ''' </summary>
        Public Function CreateNew() As ISubscriptionAuditHistory Implements ISubscriptionAuditHistories.CreateNew
            Dim oItem As IBusinessObject = MyBase.BaseCreateNew()
            oItem.IsNewObjectFlag = True
            Return DirectCast(oItem, ISubscriptionAuditHistory)
        End Function

        Public Overloads Sub Remove(Item As ISubscriptionAuditHistory) Implements ISubscriptionAuditHistories.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#End Region

#Region " Private , Friend and Protected Members "

#Region " E. Shared Schema "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' InitializeSchema creates a schema object for this collection class and adds
        ''' the value property definitions for its columns.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Protected Overrides Sub InitializeSchema()

            ' One local is declared for each of the fifteen property definitions added below.
            Dim oAddedBy As StringValuePropertyInfo
            Dim oAddedOn As DateValuePropertyInfo
            Dim oAverageAnnualPrice As DecimalValuePropertyInfo
            Dim oChangedBy As StringValuePropertyInfo
            Dim oChangedOn As DateValuePropertyInfo
            Dim oCirculationClaimYear As DecimalValuePropertyInfo
            Dim oConcurrencyId As LongValuePropertyInfo
            Dim oOrganizationId As StringValuePropertyInfo
            Dim oOrganizationUnitId As StringValuePropertyInfo
            Dim oParentProduct As StringValuePropertyInfo
            Dim oPostExpire As DecimalValuePropertyInfo
            Dim oQualifiedNonPaid As DecimalValuePropertyInfo
            Dim oQualifiedPaid As DecimalValuePropertyInfo
            Dim oStatementDate As DateValuePropertyInfo
            Dim oTotalQualified As LongValuePropertyInfo
            Dim oSchema As ISchema

            ' The schema is named after the list interface resolved in InitializeClass and is
            ' bound to the SUB_AUDIT_HISTORY database table.
            oSchema = New Schema
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Subscription Audit History"
            oSchema.TableName = "SUB_AUDIT_HISTORY"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#Region " PropertyInfo coding "

            ' ORGANIZATION ID
            oOrganizationId = New StringValuePropertyInfo
            ' OrganizationId is key part 1: it is required, limited to 8 characters and forced to
            ' upper case.
            With oOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.SimpleProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "ORG"
            End With
            oSchema.Add(oOrganizationId)

            ' ORGANIZATION UNIT ID
            oOrganizationUnitId = New StringValuePropertyInfo
            ' OrganizationUnitId is key part 2 and follows the same 8-character, upper-case rules
            ' as OrganizationId.
            With oOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.SimpleProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "ORG"
            End With
            oSchema.Add(oOrganizationUnitId)

            ' PARENT PRODUCT
            oParentProduct = New StringValuePropertyInfo
            ' ParentProduct is key part 3 and allows up to 24 characters; unlike the two
            ' organization keys, it sets no capitalization rule.
            With oParentProduct
                .Name = "ParentProduct"
                .ColumnName = "PARENT_PRODUCT"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.SimpleProperty
                .Caption = "Parent Product"
                .Description = "This value property displays teh parent product."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "PRODUCT_CODE"
            End With
            oSchema.Add(oParentProduct)

            ' STATEMENT DATE
            oStatementDate = New DateValuePropertyInfo
            ' StatementDate completes the key as part 4; being a date, it has no length limit.
            With oStatementDate
                .Name = "StatementDate"
                .ColumnName = "STATEMENT_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.SimpleProperty
                .Caption = "Statement Date"
                .Description = "This value property displays the statement date."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 4
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "datetime"
            End With
            oSchema.Add(oStatementDate)

            ' POST EXPIRE
            oPostExpire = New DecimalValuePropertyInfo
            ' The bounds allow up to ten integer digits either side of zero; QualifiedNonPaid and
            ' QualifiedPaid use the same range.
            With oPostExpire
                .Name = "PostExpire"
                .ColumnName = "POST_EXPIRE"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.SimpleProperty
                .Caption = "Post Expire"
                .Description = "This value property displays the post expire."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -9999999999D
                .MaxValue = 9999999999D
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "numeric"
            End With
            oSchema.Add(oPostExpire)

            ' AVERAGE ANNUAL PRICE
            oAverageAnnualPrice = New DecimalValuePropertyInfo
            ' Unlike the other decimal columns, this range allows two fractional digits, from
            ' -9999999999.99 to 9999999999.99.
            With oAverageAnnualPrice
                .Name = "AverageAnnualPrice"
                .ColumnName = "AVERAGE_ANNUAL_PRICE"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.SimpleProperty
                .Caption = "Average Annual Price"
                .Description = "This value property displays the average annual price."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -9999999999.99D
                .MaxValue = 9999999999.99D
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "PRICE"
            End With
            oSchema.Add(oAverageAnnualPrice)

            ' QUALIFIED NON PAID
            oQualifiedNonPaid = New DecimalValuePropertyInfo
            ' Same whole-number range as PostExpire: from -9999999999 to 9999999999.
            With oQualifiedNonPaid
                .Name = "QualifiedNonPaid"
                .ColumnName = "QUALIFIED_NON_PAID"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.SimpleProperty
                .Caption = "Qualified Non Paid"
                .Description = "This value property displays the qualified non-paid."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -9999999999D
                .MaxValue = 9999999999D
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "numeric"
            End With
            oSchema.Add(oQualifiedNonPaid)


            ' CIRCULATION CLAIM YEAR
            oCirculationClaimYear = New DecimalValuePropertyInfo
            ' Although typed as Decimal, this value is bounded to 1900 through 9999.
            With oCirculationClaimYear
                .Name = "CirculationClaimYear"
                .ColumnName = "CIRCULATION_CLAIM_YEAR"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.SimpleProperty
                .Caption = "Circulation Claim Year"
                .Description = "This value property displays the circulation claim year."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 1900
                .MaxValue = 9999
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "numeric"
            End With
            oSchema.Add(oCirculationClaimYear)

            ' QUALIFIED PAID
            oQualifiedPaid = New DecimalValuePropertyInfo
            ' Holds the same range as QualifiedNonPaid; TotalQualified is described as the sum of
            ' the two.
            With oQualifiedPaid
                .Name = "QualifiedPaid"
                .ColumnName = "QUALIFIED_PAID"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.SimpleProperty
                .Caption = "Qualified Paid"
                .Description = "This value property displays the qualified paid."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -9999999999D
                .MaxValue = 9999999999D
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "numeric"
            End With
            oSchema.Add(oQualifiedPaid)


            ' ADDED BY
            oAddedBy = New StringValuePropertyInfo
            ' AddedBy and AddedOn are both required, and the user id is limited to 20 upper-case
            ' characters.
            With oAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.SimpleProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oAddedBy)


            ' ADDED ON
            oAddedOn = New DateValuePropertyInfo
            ' AddedOn is a required DateTime stored in the ADDDATE column.
            With oAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.SimpleProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "datetime"
            End With
            oSchema.Add(oAddedOn)


            ' CHANGED BY
            oChangedBy = New StringValuePropertyInfo
            ' ChangedBy and ChangedOn do not set IsRequired, unlike the added-by pair.
            With oChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.SimpleProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oChangedBy)


            ' CHANGED ON
            oChangedOn = New DateValuePropertyInfo
            ' ChangedOn maps to MODDATE and, like ChangedBy, is optional.
            With oChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.SimpleProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "datetime"
            End With
            oSchema.Add(oChangedOn)


            ' CONCURRENCY ID
            oConcurrencyId = New LongValuePropertyInfo
            ' ConcurrencyId is a required Int64 that defaults to 0 and is bounded to twelve digits
            ' either side of zero.
            With oConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.SimpleProperty
                .Caption = "Concurrency ID"
                .Description = "This value porperty displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Friend
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oConcurrencyId)


            ' TOTAL QUALIFIED
            oTotalQualified = New LongValuePropertyInfo
            ' TotalQualified sets no ColumnName or TypeRef, so it maps to no table column; nothing
            ' in this class computes the sum it describes.
            With oTotalQualified
                .Name = "TotalQualified"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.SimpleProperty
                .Caption = "Total Qualified"
                .Description = "This transient property displays the sum of the qualified paid plus the qualified non-paid.  "
                .IsValueType = True
                .AccessModifier = AccessModifiers.Friend
                .DefaultValue = 0
            End With
            ' The schema is added to Schemas only after all fifteen definitions are in place, in
            ' the order shown.
            oSchema.Add(oTotalQualified)


            ' Add the schema to the base collection's Schemas collection.
            Me.Schemas.Add(oSchema)

#End Region

        End Sub

#End Region

#End Region


    End Class

End Namespace

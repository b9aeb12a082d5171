' Keeps a typed, bindable list of BPA Paragraph 3B business objects on top of
' BusinessObjectCollection. InitializeClass names the collection and resolves the concrete list
' and item types from their interfaces. InitializeSchema then uses the list interface's name to
' build a schema that maps each item property to a column of the BPA_PARAGRAPH_3B table, with six
' key columns. Fill loads items by setting one filter entry per key column, in key order, and then
' calling the parameterless Fill. The Item, Add, AddNew, CreateNew and Remove members cast base
' results to IBPAParagraph3B. The shared PropertyDescriptors function finds the item type's
' descriptors by reflection.
Option Strict On
Option Explicit On
Imports System.Runtime.Serialization
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Shared
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MiscellaneousInfo

Namespace MiscellaneousInfo

    '''<summary>
    ''' A collection of BPA Paragraph 3B objects
    '''</summary>
    <Serializable(), Description("A collection of BPA Paragraph 3B objects"), ListBindable(True), Bindable(True)> Public Class BPAParagraph3Bs
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph3Bs


        ''' <summary>
        ''' Parameterless constructor; it only passes through to the base.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructor that hands the organization and org unit ids straight to the base; this
        ''' class stores neither value itself.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Constructor for a collection that has a name and a parent object, both passed unchanged
        ''' to the base.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Constructor with the standard serialization signature, matching the Serializable
        ''' attribute; it passes the stored state to the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#Region " Class Initialization "

        ''' <summary>
        ''' Sets the collection's identity and resolves its types. InitializeSchema reads
        ''' _ListInterface, so this must have run before the schema is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' A name that is already non-empty is kept; only an empty name is replaced with the
            ' default.
            If Me.Name.Length = 0 Then Me.Name = "BPAParagraph3Bs"
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MiscellaneousInfo

            ' set the Interface and Type information for this collection
            _ListInterface = GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph3Bs)
            ' The concrete list type comes from the App interface-to-type lookup, so
            ' _ListInterface must be assigned before this line.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph3B)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

        ''' <summary>
        ''' Returns Nothing for an index outside the list instead of throwing. With three items,
        ''' indexes 0 to 2 return items, while 3 or -1 return Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IBPAParagraph3B Implements IBPAParagraph3Bs.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' CType throws InvalidCastException if the stored object does not implement
                    ' IBPAParagraph3B.
                    Return CType(MyBase.Item(nIndex), IBPAParagraph3B)
                Else
                    Return Nothing
                End If
            End Get
        End Property


        ''' <summary>
        ''' Loads the collection for one key tuple. The six filter names match the six key columns
        ''' in InitializeSchema, in KeyPosition order.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Publication As String, ByVal StatementDate As System.DateTime, ByVal IssueSeq As System.Int64, ByVal QualificationMethodCode As String) Implements IBPAParagraph3Bs.Fill
            ' Clears earlier filter entries so a second Fill does not combine its keys with those
            ' of a previous call.
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("Publication", Publication)
            ' CStr formats the date using the current culture, and it drops the time part when the
            ' time is midnight. The filter text therefore depends on the thread's culture.
            Filter.Add("StatementDate", CStr(StatementDate))
            ' The Int64 value is turned into plain digits, so 42 becomes "42".
            Filter.Add("IssueSeq", CStr(IssueSeq))
            Filter.Add("QualificationMethodCode", QualificationMethodCode)

            ' This call must come after the filter is built, because it runs with whatever entries
            ' are in Filter at that point.
            Fill()
        End Sub

        ''' <summary>
        ''' Returns Count - 1 after the base Add. With two items already present, the result is 2,
        ''' which is the new item's index when the base appends to the end.
        ''' </summary>
        Public Function Add(ByVal Item As IBPAParagraph3B) As Integer Implements IBPAParagraph3Bs.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' Casts the object returned by the base AddNew to the item interface.
        ''' </summary>
        Public Function AddNew() As IBPAParagraph3B Implements IBPAParagraph3Bs.AddNew
            Return CType(MyBase.AddNew, IBPAParagraph3B)
        End Function

        ''' <summary>
        ''' Gets an object from BaseCreateNew and sets IsNewObjectFlag on it before returning it as
        ''' an IBPAParagraph3B.
        ''' </summary>
        Public Function CreateNew() As IBPAParagraph3B Implements IBPAParagraph3Bs.CreateNew
            Dim Obj As IBusinessObject = MyBase.BaseCreateNew()
            Obj.IsNewObjectFlag = True
            Return CType(Obj, IBPAParagraph3B)
        End Function

        ''' <summary>
        ''' Passes the item to the base Remove without checking whether it is in the list.
        ''' </summary>
        Public Sub Remove(ByVal Item As IBPAParagraph3B) Implements IBPAParagraph3Bs.Remove
            MyBase.Remove(Item)
        End Sub

#Region " Schema Properties "

        ''' <summary>
        ''' Builds one schema that describes every item property and its column. It is registered
        ''' only at the end, through Schemas.Add.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim Schema As ISchema = New Schema
            ' _ListInterface is set in InitializeClass. If that has not run, this line throws a
            ' NullReferenceException.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "BPA Paragraph 3B"
            Schema.TableName = "BPA_PARAGRAPH_3B"
            ' Marks the schema as backed by a table rather than another kind of database object.
            Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

            ' set any schema values

            Dim PropInfo As StringValuePropertyInfo = New StringValuePropertyInfo
            ' The key columns are OrganizationId (1), OrganizationUnitId (2), Publication (3),
            ' StatementDate (4), IssueSeq (5) and QualificationMethodCode (6). This is the same
            ' order Fill uses to build its filter.
            With PropInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition is set through a ValuePropertyInfo cast, and the same pattern is
                ' used for every key column below.
                CType(PropInfo, ValuePropertyInfo).KeyPosition = 1
                ' The organization id is limited to 8 characters and has an uppercase
                ' capitalization rule.
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "ORG"
            End With
            Schema.Add(PropInfo)

            PropInfo = New StringValuePropertyInfo
            With PropInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                ' The org unit id is the second key column; it has the same 8-character, uppercase
                ' rules as the organization id.
                CType(PropInfo, ValuePropertyInfo).KeyPosition = 2
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "ORG"
            End With
            Schema.Add(PropInfo)

            PropInfo = New StringValuePropertyInfo
            With PropInfo
                .Name = "Publication"
                .ColumnName = "PUBLICATION"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Publication"
                .Description = "This value property displays the publication."
                .IsValueType = True
                .IsRequired = True
                CType(PropInfo, ValuePropertyInfo).KeyPosition = 3
                ' Publication allows up to 24 characters and, unlike the two org ids, has no
                ' capitalization rule.
                .MaxLength = 24
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "PRODUCT_CODE"
            End With
            Schema.Add(PropInfo)
            ' Date properties use DateValuePropertyInfo, which has no length limit. StatementDate
            ' is the fourth key column.
            Dim DateValPropInfo As DateValuePropertyInfo = New DateValuePropertyInfo
            With DateValPropInfo
                .Name = "StatementDate"
                .ColumnName = "STATEMENT_DATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Statement Date"
                .Description = "This value property displays the statement date."
                .IsValueType = True
                .IsRequired = True
                CType(DateValPropInfo, ValuePropertyInfo).KeyPosition = 4
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "datetime"
            End With
            Schema.Add(DateValPropInfo)
            ' Int64 properties use LongValuePropertyInfo with a range bound instead of a length
            ' limit. IssueSeq is the fifth key column.
            Dim NumValPropInfo As LongValuePropertyInfo = New LongValuePropertyInfo
            With NumValPropInfo
                .Name = "IssueSeq"
                .ColumnName = "ISSUE_SEQ"
                .Type = GetType(Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Issue Sequence"
                .Description = "This value property displays the issue sequence."
                .IsValueType = True
                .IsRequired = True
                CType(NumValPropInfo, ValuePropertyInfo).KeyPosition = 5
                ' The bounds are plus or minus twelve nines, well inside Int64, so the schema
                ' range is narrower than the .NET type allows.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(NumValPropInfo)
            ' The decimal properties from here on share a bound of plus or minus ten nines and are
            ' all required.
            Dim DecValPropInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
            With DecValPropInfo
                .Name = "QualifiedWithin1YR"
                .ColumnName = "QUALIFIED_WITHIN_1YR"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Qualified within 1 YR"
                ' Though the description speaks of "whether", this column is typed Decimal, not
                ' Boolean.
                .Description = "This value property displays whether you will be qualified within one year."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -9999999999D
                .MaxValue = 9999999999D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "numeric"
            End With
            Schema.Add(DecValPropInfo)
            DecValPropInfo = New DecimalValuePropertyInfo
            With DecValPropInfo
                .Name = "QualifiedWithin2YR"
                .ColumnName = "QUALIFIED_WITHIN_2YR"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Qualified within 2 YR"
                .Description = "This value property displays whether you will be qualified within two years."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -9999999999D
                .MaxValue = 9999999999D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "numeric"
            End With
            Schema.Add(DecValPropInfo)
            DecValPropInfo = New DecimalValuePropertyInfo
            With DecValPropInfo
                .Name = "QualifiedWithin3YR"
                .ColumnName = "QUALIFIED_WITHIN_3YR"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Qualified within 3 YR"
                .Description = "This value property displays whether you will be qualified within three years."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -9999999999D
                .MaxValue = 9999999999D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "numeric"
            End With
            Schema.Add(DecValPropInfo)
            DecValPropInfo = New DecimalValuePropertyInfo
            With DecValPropInfo
                .Name = "TotalQualifiedPaid"
                .ColumnName = "TOTAL_QUALIFIED_PAID"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Total Qualified Paid"
                .Description = "This value property displays the total qualified paid years."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -9999999999D
                .MaxValue = 9999999999D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "numeric"
            End With
            Schema.Add(DecValPropInfo)
            DecValPropInfo = New DecimalValuePropertyInfo
            With DecValPropInfo
                .Name = "TotalQualifiedNonPaid"
                .ColumnName = "TOTAL_QUALIFIED_NON_PAID"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Total Qualified Non Paid"
                .Description = "This value property displays the total qualified non-paid years."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -9999999999D
                .MaxValue = 9999999999D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "numeric"
            End With
            Schema.Add(DecValPropInfo)
            ' QualificationSource reuses the string PropInfo variable and allows up to 8000
            ' characters, with no capitalization rule.
            PropInfo = New StringValuePropertyInfo
            With PropInfo
                .Name = "QualificationSource"
                .ColumnName = "QUALIFICATION_SOURCE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Qualification Source"
                .Description = "This value property displays the qualification source."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8000
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "varchar"
            End With
            Schema.Add(PropInfo)
            DateValPropInfo = New DateValuePropertyInfo
            With DateValPropInfo
                .Name = "IssueDate"
                .ColumnName = "ISSUE_DATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Issue Date"
                .Description = "This value property displays the issue date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "datetime"
            End With
            Schema.Add(DateValPropInfo)
            ' JobId uses the same twelve-nine Int64 range as IssueSeq but is not part of the key.
            NumValPropInfo = New LongValuePropertyInfo
            With NumValPropInfo
                .Name = "JobId"
                .ColumnName = "JOB_ID"
                .Type = GetType(Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Job"
                .Description = "This value property displays the job ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(NumValPropInfo)
            DecValPropInfo = New DecimalValuePropertyInfo
            With DecValPropInfo
                ' The row number is declared as Decimal, not Int64, and uses the ten-nine bound.
                .Name = "RowNumber"
                .ColumnName = "ROW_NO"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Row Number"
                .Description = "This value property displays the row number."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -9999999999D
                .MaxValue = 9999999999D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "numeric"
            End With
            Schema.Add(DecValPropInfo)
            PropInfo = New StringValuePropertyInfo
            With PropInfo
                ' AddedBy and AddedOn are required, but ChangedBy and ChangedOn below leave
                ' IsRequired unset.
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                ' The user columns allow 20 characters and have an uppercase rule.
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "USER_ID"
            End With
            Schema.Add(PropInfo)
            DateValPropInfo = New DateValuePropertyInfo
            With DateValPropInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "datetime"
            End With
            Schema.Add(DateValPropInfo)
            PropInfo = New StringValuePropertyInfo
            With PropInfo
                ' IsRequired is not set here, unlike AddedBy.
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "USER_ID"
            End With
            Schema.Add(PropInfo)
            DateValPropInfo = New DateValuePropertyInfo
            With DateValPropInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modiified."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "datetime"
            End With
            Schema.Add(DateValPropInfo)
            ' ConcurrencyId is required and has a default of 0, so a new item starts at 0.
            NumValPropInfo = New LongValuePropertyInfo
            With NumValPropInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(NumValPropInfo)
            ' The code property's type is AppCode, not String. Its Type parameter is
            ' QUALIFICATION_METHOD, and it is the sixth key column, the last value that Fill puts
            ' into the filter.
            Dim CodePropInfo As CodePropertyInfo = New CodePropertyInfo
            With CodePropInfo
                .Name = "QualificationMethodCode"
                .ColumnName = "QUALIFICATION_METHOD_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Qualification Method"
                .Description = "Qualification Method"
                CType(CodePropInfo, ValuePropertyInfo).KeyPosition = 6
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Internal
                .Parameters.Add(New CodeParameter("Type", "QUALIFICATION_METHOD", False))
            End With
            Schema.Add(CodePropInfo)
            ' The schema is registered only after all properties have been added to it.
            Schemas.Add(Schema)

        End Sub

#End Region

#Region " Property PropertyDescriptors "

        ''' <summary>
        ''' Returns the item type's property descriptors without needing an instance. It looks for a
        ''' public static PropertyDescriptors method on the concrete item type, including inherited
        ''' statics through FlattenHierarchy.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim objType As Type
            Dim MethodInfo As Reflection.MethodInfo
            objType = App.GetAPITypeForInterface(GetType(IBPAParagraph3B))
            ' GetMethod by name alone throws AmbiguousMatchException if more than one public
            ' static overload with this name is visible.
            MethodInfo = objType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If MethodInfo Is Nothing Then
                ' If no such method exists, the descriptors come from TypeDescriptor for the
                ' concrete item type.
                Return TypeDescriptor.GetProperties(objType)
            Else
                ' The method is invoked statically with no arguments, and its result is cast to
                ' PropertyDescriptorCollection.
                Return CType(MethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace

' Provides a typed collection of BPA paragraph 9 records on top of the generic business-object
' collection, handing items out as IBPAParagraph9 rather than IBusinessObject. InitializeClass
' resolves the concrete list and item types from their interfaces through App. InitializeSchema
' describes the BPA_PARAGRAPH_9 table column by column and registers that description in Schemas.
' The typed Fill overload turns its five arguments into filter entries named after the schema's
' five key properties, then hands off to the base load. Add, AddNew, CreateNew and Remove only
' cast between the typed interface and IBusinessObject around base calls, and the shared
' PropertyDescriptors gives binding code descriptors for the item type without needing an
' instance.
Imports System.ComponentModel
Imports CALNENIX.API.MiscellaneousInfo

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace MiscellaneousInfo

    ''' <summary>
    ''' The attributes let the collection be serialized and offered as a data-binding list source,
    ''' and Description supplies the text designers show for the type.
    ''' </summary>
    <Serializable(),
  Description("A collection of BPA Paragraph 9 objects"),
    ListBindable(True), Bindable(True)> _
    Public Class BPAParagraph9S
        Inherits BusinessObjectCollection
        Implements IBPAParagraph9S

#Region "Constructors"

        ''' <summary>
        ''' Adds nothing to the base's default construction, and the other overloads likewise
        ''' forward their arguments unchanged.
        ''' </summary>
        Public Sub New()
            '
            ' Constructor
            '
        End Sub

        ''' <summary>
        ''' Passes the organization and org unit straight to the base; the typed Fill overload takes
        ''' its own organization arguments for filtering rather than reading these.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            '
            ' Load me up
            '
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Forwards a name and an owning business object to the base, for a collection that belongs
        ''' to a parent record.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Hands the serialized state to the base's matching constructor, the signature .NET
        ''' deserialization calls under the ISerializable pattern for a Serializable type.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the type metadata the base collection works with. Each interface field is assigned
        ''' before the GetAPITypeForInterface call that reads it, and InitializeSchema later reads
        ''' _ListInterface as well.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            '
            ' Initialize values
            '
            If Name.Length = 0 Then
                ' The default name applies only when Name is empty, so a name already supplied,
                ' for example through the Name/ParentObject constructor, is kept.
                Name = "BPAParagraph9S"
            End If

            '
            ' Namespace
            '
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MiscellaneousInfo
            '
            ' Collection object type
            '
            Me._ListInterface = GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph9S)
            ' The concrete list type comes from whatever App maps the list interface to, not from
            ' GetType(Me), so it is a lookup result rather than a fixed type.
            Me._ListType = App.GetAPITypeForInterface(_ListInterface)
            '
            ' Item object type
            '
            Me._ItemInterface = GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph9)
            ' PropertyDescriptors repeats this same lookup for IBPAParagraph9 on its own, because
            ' a shared method cannot read this instance field.
            Me._ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region "Item"

        ''' <summary>
        ''' Typed default indexer, so callers can write list(i) and receive an IBPAParagraph9
        ''' without casting.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal nIndex As Integer) As IBPAParagraph9 Implements IBPAParagraph9S.Item
            Get

                ' With three items, indexes 0 to 2 return an element, while -1 or 3 return Nothing
                ' instead of raising an exception, so callers must test for Nothing. And (not
                ' AndAlso) evaluates both comparisons, which is harmless because neither has side
                ' effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' DirectCast raises InvalidCastException if a stored element does not
                    ' implement IBPAParagraph9.
                    Return DirectCast(MyBase.Item(nIndex), IBPAParagraph9)
                Else
                    Return Nothing
                End If

            End Get
        End Property

#End Region

#Region "Fill"

        ''' <summary>
        ''' Loads the records matching one full composite key. Each argument corresponds to one of
        ''' the five properties given KeyPosition 1 to 5 in InitializeSchema.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String _
    , ByVal Publication As String, ByVal StatementDate As Date, ByVal CirculationClaimYear As String _
        ) Implements IBPAParagraph9S.Fill
            ' Clears criteria from any earlier Fill, so repeated calls on the same collection do
            ' not combine old and new filters.
            Filter.Reset()
            ' The filter keys match the Name values in InitializeSchema, not the ColumnName values
            ' such as ORG_ID.
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("Publication", Publication)
            ' CStr formats the date with the current culture's short date pattern and adds the
            ' time only when it is not midnight, so the filter text for the same date differs
            ' between locales.
            Filter.Add("StatementDate", CStr(StatementDate))
            Filter.Add("CirculationClaimYear", CirculationClaimYear)
            ' The parameterless Fill runs only after all five filter entries are in place.
            Fill()
        End Sub

#End Region

#Region "Add"

        ''' <summary>
        ''' Returns Count - 1 after the base add. Adding to a two-item collection makes Count 3 and
        ''' returns 2, which is the new item's index when the base appends to the end.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IBPAParagraph9) As Integer Implements IBPAParagraph9S.Add
            MyBase.Add(DirectCast(Item, IBusinessObject))
            Return Me.Count - 1
        End Function

#End Region

#Region "AddNew"

        ''' <summary>
        ''' Creation and insertion are left entirely to the base AddNew; this overload only casts
        ''' the result to the item interface.
        ''' </summary>
        Public Overloads Function AddNew() As IBPAParagraph9 Implements IBPAParagraph9S.AddNew
            Return DirectCast(MyBase.AddNew(), IBPAParagraph9)
        End Function

#End Region

#Region "CreateNew"

        Public Function CreateNew() As IBPAParagraph9 Implements IBPAParagraph9S.CreateNew
            ' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag itself
            ' before returning the object.
            Dim o As IBusinessObject = MyBase.BaseCreateNew()
            o.IsNewObjectFlag = True
            Return DirectCast(o, IBPAParagraph9)
        End Function

#End Region

#Region "Remove"
        Public Overloads Sub Remove(ByVal Item As IBPAParagraph9) Implements IBPAParagraph9S.Remove
            ' The cast lets the base remove by IBusinessObject; a Nothing argument passes through
            ' DirectCast unchanged to the base.
            MyBase.Remove(DirectCast(Item, IBusinessObject))
        End Sub

#End Region


#Region "Schema"

        ''' <summary>
        ''' Builds one Schema for the table behind this collection. The first five properties carry
        ''' KeyPosition 1 to 5 and form the key that the typed Fill filters on, the rest are data
        ''' and audit columns, and the finished schema is registered at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim m As ISchema = New Schema
            ' The full interface name becomes the schema name, and this line raises
            ' NullReferenceException if _ListInterface has not been set by InitializeClass.
            m.Name = _ListInterface.FullName
            m.ItemCaption = "BPA Paragraph 9"
            m.TableName = "BPA_PARAGRAPH_9"
            m.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim l As StringValuePropertyInfo

            l = New StringValuePropertyInfo
            With l
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MaxLength = 8
                ' Both org fields force uppercase, while Publication below sets no capitalization
                ' rule, so its case is kept as given.
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "ORG"
            End With
            m.Add(l)

            Dim s As StringValuePropertyInfo

            s = New StringValuePropertyInfo
            With s
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "ORG"
            End With
            m.Add(s)

            Dim n As StringValuePropertyInfo

            n = New StringValuePropertyInfo
            With n
                .Name = "Publication"
                .ColumnName = "PUBLICATION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Publication"
                .Description = "This value property displays the publication."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "PRODUCT_CODE"
            End With
            m.Add(n)

            Dim o As DateValuePropertyInfo

            o = New DateValuePropertyInfo
            With o
                .Name = "StatementDate"
                .ColumnName = "STATEMENT_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Statement Date"
                .Description = "This value property displays the statement date."
                .IsValueType = True
                .IsRequired = True
                ' StatementDate is the fourth key part and, being a date, has no MaxLength.
                .KeyPosition = 4
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "datetime"
            End With
            m.Add(o)

            Dim p As StringValuePropertyInfo

            p = New StringValuePropertyInfo
            With p
                .Name = "CirculationClaimYear"
                .ColumnName = "CIRCULATION_CLAIM_YEAR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Circulation Claim Year"
                .Description = "This value property displays the circulation claim year."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 5
                ' CirculationClaimYear is a string key part with MaxLength 8000 and TypeRef
                ' varchar, unlike the short, specifically typed string keys before it.
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "varchar"
            End With
            m.Add(p)

            Dim q As DateValuePropertyInfo

            q = New DateValuePropertyInfo
            With q
                ' From IssueDate onward no property sets KeyPosition, so these columns do not take
                ' part in the key.
                .Name = "IssueDate"
                .ColumnName = "ISSUE_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Issue Date"
                .Description = "This value property displays the issue date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "datetime"
            End With
            m.Add(q)

            Dim r As LongValuePropertyInfo

            r = New LongValuePropertyInfo
            With r
                .Name = "IssueSeq"
                .ColumnName = "ISSUE_SEQ"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Issue Sequence"
                .Description = "This value property displays the issue sequence."
                .IsValueType = True
                .IsRequired = True
                ' The range is twelve nines each way, from -999999999999 to 999999999999, which is
                ' well within Long.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "NUMERIC_ID"
            End With
            m.Add(r)

            Dim t As DecimalValuePropertyInfo

            t = New DecimalValuePropertyInfo
            With t
                .Name = "QualifiedNonPaid"
                .ColumnName = "QUALIFIED_NON_PAID"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Qualified Non Paid"
                .Description = "This value property displays the qualified non-paid amount."
                .IsValueType = True
                .IsRequired = True
                ' The three amounts share a ten-digit range with no fractional part in the bounds,
                ' -9999999999 to 9999999999, and the D suffix makes the literals Decimal.
                .MinValue = -9999999999D
                .MaxValue = 9999999999D
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "numeric"
            End With
            m.Add(t)
            Dim u As DecimalValuePropertyInfo

            u = New DecimalValuePropertyInfo
            With u
                .Name = "QualifiedPaid"
                .ColumnName = "QUALIFIED_PAID"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Qualified Paid"
                .Description = "This value property displays the qualified paid amount."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -9999999999D
                .MaxValue = 9999999999D
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "numeric"
            End With
            m.Add(u)

            Dim v As DecimalValuePropertyInfo

            v = New DecimalValuePropertyInfo
            With v
                .Name = "PostExpire"
                .ColumnName = "POST_EXPIRE"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Post Expire"
                .Description = "This value property displays the post expired amount."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -9999999999D
                .MaxValue = 9999999999D
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "numeric"
            End With
            m.Add(v)

            Dim w As DecimalValuePropertyInfo

            w = New DecimalValuePropertyInfo
            With w
                .Name = "AverageAnnualPrice"
                .ColumnName = "AVERAGE_ANNUAL_PRICE"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Average Annual Price"
                .Description = "This value property displays the average annual price."
                .IsValueType = True
                .IsRequired = True
                ' Unlike the amounts above, the price bounds carry two decimal places, so
                ' 9999999999.99 is the largest value allowed.
                .MinValue = -9999999999.99D
                .MaxValue = 9999999999.99D
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "PRICE"
            End With
            m.Add(w)


            '
            ' Audit Fields
            '
            '
            ' Job
            '
            Dim x As LongValuePropertyInfo
            ' JobId opens the audit block and uses the same NUMERIC_ID type reference and
            ' twelve-digit range as IssueSeq.
            x = New LongValuePropertyInfo
            With x
                .Name = "JobId"
                .ColumnName = "JOB_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Job"
                .Description = "This value property displays the job ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "NUMERIC_ID"
            End With
            m.Add(x)

            '
            ' AddedBy
            '
            Dim Aa As StringValuePropertyInfo
            ' AddedBy and AddedOn set IsRequired, while ChangedBy and ChangedOn below omit it, so
            ' only the added pair is marked required.
            Aa = New StringValuePropertyInfo
            With Aa
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                ' User IDs allow 20 characters and are forced to uppercase like the org IDs.
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "USER_ID"
            End With
            m.Add(Aa)

            '
            ' AddedOn
            '
            Dim Ab As DateValuePropertyInfo
            Ab = New DateValuePropertyInfo
            With Ab
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "datetime"
            End With
            m.Add(Ab)

            '
            ' ChangedBy
            '
            Dim Ac As StringValuePropertyInfo
            Ac = New StringValuePropertyInfo
            With Ac
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "USER_ID"
            End With
            m.Add(Ac)

            '
            ' ChangedOn
            '
            Dim Ad As DateValuePropertyInfo
            Ad = New DateValuePropertyInfo
            With Ad
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "datetime"
            End With
            m.Add(Ad)

            '
            ' ConcurrencyId
            '
            Dim Ae As LongValuePropertyInfo
            Ae = New LongValuePropertyInfo
            With Ae
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' ConcurrencyId is the only property in this schema that sets a DefaultValue,
                ' starting at 0.
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                .TypeRef = "CONCURRENCY_ID"
            End With
            m.Add(Ae)
            '
            ' AuditAgency
            '
            Dim af As CodePropertyInfo
            ' AuditAgencyCode is the only code property: it is typed as AppCode, uses
            ' PropertyTypeEnum.CodeProperty and sets no TypeRef.
            af = New CodePropertyInfo
            With af
                .Name = "AuditAgencyCode"
                .ColumnName = "AUDIT_AGENCY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Audit Agency"
                .Description = "Audit Agency"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.PublicReadWrite
                ' Attaches one parameter named Type with the value AUDIT_AGENCY to this code
                ' property.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "AUDIT_AGENCY", False))
            End With
            m.Add(af)

            ' Registration happens only after every property has been added, so the schema is
            ' complete when it enters Schemas.
            Schemas.Add(m)

        End Sub

#End Region

#Region " Property Descriptors "

        ''' <summary>
        ''' Returns the property descriptors for this class.
        ''' </summary>
        ''' <remarks>Use the TypeDescriptor object to generate a new property descriptor collection. The prototypes
        ''' are set with the same values as is defined in the schema.</remarks>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            '
            ' Look up the API type for this object
            '
            Dim t As Type = App.GetAPITypeForInterface(GetType(IBPAParagraph9))
            '
            ' Check for a shared method here
            '
            Dim method As System.Reflection.MethodInfo _
                    = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static _
                               Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            '
            ' Execute
            '
            If method Is Nothing Then
                ' Return a default collection
                Return TypeDescriptor.GetProperties(t)
            Else
                ' Invoke with Nothing for both target and arguments calls the shared method
                ' without parameters. A found method that expects parameters would raise
                ' TargetParameterCountException, and a result that is not a
                ' PropertyDescriptorCollection makes DirectCast raise InvalidCastException.
                Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

#End Region


    End Class

End Namespace

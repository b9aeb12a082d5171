' Defines the typed collection of subscription product records and the metadata schema that maps
' each record to the SUB_PRODUCT table. The constructors only forward to BusinessObjectCollection.
' InitializeClass records the list and item interfaces and resolves their concrete types through
' [Global].App, and InitializeSchema later reads _ListInterface to name the schema it builds. The
' typed members (Item, Fill, Add, AddNew, CreateNew, Remove) cast between ISubscriptionProduct and
' IBusinessObject and pass the work to the base collection. The shared PropertyDescriptors
' function resolves the concrete item type at run time and either calls that type's own descriptor
' method or falls back to reflection through TypeDescriptor.
Option Explicit On

Imports CALNENIX.API.Core

Namespace SubscriptionInfo
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' A collection of SubscriptionProduct objects
    ''' </summary>
    <Serializable(), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Bindable(True), _
    System.ComponentModel.Description("A collection of SubscriptionProduct objects.")> _
    Public Class SubscriptionProducts
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.SubscriptionInfo.ISubscriptionProducts

#Region "Init Methods"
        ''' <summary>
        ''' Parameterless constructor that passes straight to the base; any setup beyond that comes
        ''' from the base collection and the Initialize overrides below.
        ''' </summary>
        Public Sub New()

            MyBase.New()
        End Sub

        ''' <summary>
        ''' Builds the collection for a given organisation and organisation unit; both strings go to
        ''' the base constructor unchanged, with no checks here.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)

            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Builds the collection under a name and a parent business object. A non-empty Name passed
        ''' here is kept by InitializeClass, which only sets the default name when Name is empty.
        ''' </summary>
        Public Sub New(Name As String, ByVal ParentObject As IBusinessObject)

            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Constructor with the signature the .NET serialization runtime calls to rebuild an
        ''' ISerializable object; together with the Serializable attribute it lets a stored
        ''' collection be restored through the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Sets up the collection's identity and type bindings. InitializeSchema reads
        ''' _ListInterface to name the schema, so this method must have set that field before
        ''' InitializeSchema runs.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' The default name is applied only when no name was given, so a name from the
            ' Name/ParentObject constructor survives; a collection named "Products" stays
            ' "Products", while an empty name becomes "SubscriptionProducts".
            If Me.Name.Length = 0 Then Me.Name = "SubscriptionProducts"
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.SubscriptionInfo
            ' The interface types are fixed at compile time, but the concrete list and item types
            ' are looked up at run time. Any substitution registered with [Global].App for these
            ' interfaces therefore changes which classes the collection creates.
            _ListInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionProducts)
            ' _ListType and _ItemType come from the same lookup as the interfaces above them, so
            ' each concrete type always matches its interface entry in [Global].App.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionProduct)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region "ISubscriptionProduct Methods"
        ''' <summary>
        ''' Shadows the base Item, so this typed, bounds-checked version is reached only through a
        ''' SubscriptionProducts or ISubscriptionProducts reference; a call through a
        ''' BusinessObjectCollection reference gets the base member instead.
        ''' </summary>
        Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct Implements CALNENIX.API.SubscriptionInfo.ISubscriptionProducts.Item
            Get
                ' Valid indexes run from 0 to Items.Count - 1. With three items, index 2 returns
                ' the third item, while index 3 or -1 falls to the Else branch. The
                ' non-short-circuit And evaluates both comparisons, which is harmless here because
                ' neither can throw.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(Me.Items.Item(nIndex), CALNENIX.API.SubscriptionInfo.ISubscriptionProduct)
                Else
                    ' An index out of range gives Nothing rather than an exception, so callers
                    ' must check the result before using it.
                    Return Nothing
                End If
            End Get
        End Property

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Fills the collection with the Subscription objects
        ''' matching the spplied Key values
        ''' </summary>
        Public Overridable Overloads Sub Fill(ProductId As Long) _
             Implements CALNENIX.API.SubscriptionInfo.ISubscriptionProducts.Fill

            ' Reset runs before the ProductId criterion is added, so the new criterion is placed
            ' after whatever Reset does to the shared Filter and cannot be undone by it.
            Filter.Reset()
            ' The key "ProductId" matches the Name of the key property defined in InitializeSchema
            ' (KeyPosition 1), not its column name PRODUCT_ID.
            Filter.Add("ProductId", ProductId)
            ' The parameterless base Fill does the actual load using the Filter as prepared above;
            ' this overload adds only the single-key criterion.
            Me.Fill()
        End Sub


        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Adds the specified ISubscriptionProduct object to the list of objects
        ''' </summary>
        Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct) As Integer _
             Implements CALNENIX.API.SubscriptionInfo.ISubscriptionProducts.Add

            ' The typed item is cast up to IBusinessObject so the base Add stores it; an object
            ' that does not implement IBusinessObject fails this cast with an
            ' InvalidCastException.
            MyBase.Add(CType(Item, IBusinessObject))
            ' The index is taken as Count - 1 after the base call. It points at the new item when
            ' the base Add appends one entry at the end: with two items before the call, the
            ' result is 2.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Create a new object and add it to the collection
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct _
             Implements CALNENIX.API.SubscriptionInfo.ISubscriptionProducts.AddNew

            ' The base AddNew creates and adds the object; this shadowing version only narrows the
            ' return type to ISubscriptionProduct. A base object that does not implement that
            ' interface fails the CType.
            Return CType(MyBase.AddNew(), CALNENIX.API.SubscriptionInfo.ISubscriptionProduct)
        End Function

        ''' <summary>
        ''' Create a new Subscription object without adding it to the collection
        ''' </summary>
        Public Shadows Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct _
             Implements CALNENIX.API.SubscriptionInfo.ISubscriptionProducts.CreateNew

            ' Unlike AddNew, this path uses BaseCreateNew and does not place the object in the
            ' collection; the caller owns the result until it passes it to Add.
            Dim obj As IBusinessObject
            obj = MyBase.BaseCreateNew()
            ' The object is flagged as new explicitly here, since this method sets no other state
            ' on it before returning it.
            obj.IsNewObjectFlag = True

            Return CType(obj, CALNENIX.API.SubscriptionInfo.ISubscriptionProduct)
        End Function

        ''' <summary>
        ''' Removes the ISubscriptionProduct object from the collection
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct) _
             Implements CALNENIX.API.SubscriptionInfo.ISubscriptionProducts.Remove

            ' Removal passes the item, cast to IBusinessObject, to the base Remove. Any check that
            ' the item belongs to this collection is left to the base.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub
#End Region

        ''' <summary>
        ''' Builds the one schema this collection registers. Each property info pairs an API Name
        ''' with a SUB_PRODUCT ColumnName where there is one, and adds type, caption, limits and
        ''' defaults. The properties are added to Schema in the order they appear here, and the
        ''' finished schema is handed to Schemas only at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            'SUB_PRODUCT
            Dim Schema As ISchema
            Dim propProductId As LongValuePropertyInfo
            Dim propRenewWindowNumber As IntegerValuePropertyInfo
            Dim propCutoffWindowNumber As IntegerValuePropertyInfo
            Dim propSpecialShippingFlag As BooleanValuePropertyInfo
            Dim propDefaultGraceIssues As IntegerValuePropertyInfo
            Dim propStartDateChngFlag As BooleanValuePropertyInfo
            Dim propEndDateChngFlag As BooleanValuePropertyInfo
            Dim propIndustryFlag As BooleanValuePropertyInfo
            Dim propJobTitleFlag As BooleanValuePropertyInfo
            Dim propJobFunctionFlag As BooleanValuePropertyInfo
            Dim propCompanySizeFlag As BooleanValuePropertyInfo
            Dim propSicCodeFlag As BooleanValuePropertyInfo
            Dim propAddedBy As StringValuePropertyInfo
            Dim propAddedOn As DateValuePropertyInfo
            Dim propChangedBy As StringValuePropertyInfo
            Dim propChangedOn As DateValuePropertyInfo
            Dim propConcurrencyId As LongValuePropertyInfo
            Dim propUpdateTranscriptServiceDateFlag As BooleanValuePropertyInfo
            Dim propICNCode As StringValuePropertyInfo
            Dim propDigitalEditionFlag As BooleanValuePropertyInfo
            Dim propPrintEditionFlag As BooleanValuePropertyInfo
            Dim propFieldServed As StringValuePropertyInfo
            Dim propUseCentralQualificationDataFlag As BooleanValuePropertyInfo
            Dim propProvideDigitalAlertOptOutValue As BooleanValuePropertyInfo
            Dim propFulfillmentTypeCode As CodePropertyInfo
            Dim propRenewWindowCode As CodePropertyInfo
            Dim propCutoffWindowCode As CodePropertyInfo
            Dim propStartIssueCode As CodePropertyInfo
            Dim propAuditAgencyCode As CodePropertyInfo
            Dim propShipLocationCode As CodePropertyInfo
            Dim propShipCountryCode As CodePropertyInfo
            Dim propFrequencyCode As CodePropertyInfo
            Dim propIssues As ListPropertyInfo
            Dim propQualMasters As ListPropertyInfo
            Dim propProduct As ListPropertyInfo
            Dim propAuditRegionMasters As ListPropertyInfo
            Dim propSubsystem As StringValuePropertyInfo
            Dim propAuditReportHistory As ObjectValuePropertyInfo
            Dim propIssueIntervalList As ObjectValuePropertyInfo
            Dim propIssueInterval As StringValuePropertyInfo
            Dim propNextSystemIssueId As IntegerValuePropertyInfo
            Dim propNextIssueDate As DateValuePropertyInfo
            Dim propIsIssueBased As BooleanValuePropertyInfo
            Dim propIsVolumeBased As BooleanValuePropertyInfo
            Dim prpIssueStartAndEndDateList As ObjectValuePropertyInfo
            Dim propLastFulFilledIssueDate As DateValuePropertyInfo

            ' A new Schema instance is created on each call and added to Schemas at the end, so
            ' every run of this method adds one more entry.
            Schema = New Schema
            ' The schema is named after the list interface's full type name, which is why
            ' _ListInterface has to be set by InitializeClass first; if it were Nothing, reading
            ' FullName would throw.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Subscription Product"
            ' SUB_PRODUCT is the table that every ColumnName below refers to; the entries without
            ' a ColumnName are not tied to it.
            Schema.TableName = "SUB_PRODUCT"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


            ' PRODUCT_ID
            propProductId = New LongValuePropertyInfo
            ' ProductId is the only property in this schema given a KeyPosition, so it alone forms
            ' the key that Fill(ProductId) filters on and that the list relationships below join
            ' through.
            With propProductId
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1 marks the first, and here only, key column.
                .KeyPosition = 1
                .MinValue = 0
                ' The upper limit 999999999999 has twelve digits, which fits in a Long but would
                ' overflow a 32-bit Integer; that is why this property is typed Long.
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(propProductId)

            'RENEW_WINDOW_NUMBER
            propRenewWindowNumber = New IntegerValuePropertyInfo
            ' Required integer from 0 to 99 with default 3. A new record therefore starts at 3 and
            ' is paired with RenewWindowCode, whose default is "MONTH".
            With propRenewWindowNumber
                .Name = "RenewWindowNumber"
                .ColumnName = "RENEW_WINDOW_NUMBER"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Renew Window"
                .Description = "This value property displays the renew window number."
                .IsValueType = True
                .IsRequired = True
                ' The default of 3 lies inside the 0–99 range set on the next lines, so a new
                ' record passes the range limits without any edit.
                .DefaultValue = 3
                .MinValue = 0
                .MaxValue = 99
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            Schema.Add(propRenewWindowNumber)

            'CUTOFF_WINDOW_NUMBER
            propCutoffWindowNumber = New IntegerValuePropertyInfo
            ' Not marked required, unlike RenewWindowNumber; it has the same 0–99 range but a
            ' default of 0, and it sits beside CutoffWindowCode, which has no default.
            With propCutoffWindowNumber
                .Name = "CutoffWindowNumber"
                .ColumnName = "CUTOFF_WINDOW_NUMBER"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Cut-off Number"
                .Description = "This value property displays the cut-off window number."
                .IsValueType = True
                ' The default of 0 is also the lower bound, so an untouched value sits exactly at
                ' MinValue.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 99
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            Schema.Add(propCutoffWindowNumber)

            'SPECIAL_SHIPPING_FLAG
            propSpecialShippingFlag = New BooleanValuePropertyInfo
            ' Boolean flag with no DefaultValue set here, unlike StartDateChngFlag and
            ' EndDateChngFlag, which default to True.
            With propSpecialShippingFlag
                .Name = "SpecialShippingFlag"
                .ColumnName = "SPECIAL_SHIPPING_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Special Shipping"
                .Description = "This value property allows for the setting of the Special Shipping flag."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(propSpecialShippingFlag)

            'DEFAULT_GRACE_UNITS
            propDefaultGraceIssues = New IntegerValuePropertyInfo
            ' The variable is named for issues, but the API Name is "DefaultGraceUnits" and the
            ' column is DEFAULT_GRACE_UNITS; code that looks the property up by name must use
            ' "DefaultGraceUnits".
            With propDefaultGraceIssues
                ' Required, with a 0–999 range and a default of 0, so a new record holds 0 until
                ' it is set.
                .Name = "DefaultGraceUnits"
                .ColumnName = "DEFAULT_GRACE_UNITS"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Default Grace Issues"
                .Description = "This value property displays the amount of defaulted grace issues."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            Schema.Add(propDefaultGraceIssues)


            'START_DATE_CHNG_FLAG
            propStartDateChngFlag = New BooleanValuePropertyInfo
            ' Defaults to True, as EndDateChngFlag does; the Description text for this entry
            ' contains a double space before "flag".
            With propStartDateChngFlag
                .Name = "StartDateChngFlag"
                .ColumnName = "START_DATE_CHNG_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Can Change Start Date"
                .Description = "This value property allows for the setting of the Can Change Start Date  flag."
                .IsValueType = True
                ' DefaultValue is set as a Boolean here, while the code properties below take
                ' string defaults such as "ISSUE".
                .DefaultValue = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(propStartDateChngFlag)


            'END_DATE_CHNG_FLAG
            propEndDateChngFlag = New BooleanValuePropertyInfo
            With propEndDateChngFlag
                .Name = "EndDateChngFlag"
                .ColumnName = "END_DATE_CHNG_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Can Change End Date"
                .Description = "This value property allows for the setting of the Can Change End Date flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(propEndDateChngFlag)

            'INDUSTRY_FLAG
            propIndustryFlag = New BooleanValuePropertyInfo
            ' This flag and the four that follow (job title, job function, company size, SIC code)
            ' share the same shape: Boolean, TypeRef "YES_NO", and no default or required setting.
            With propIndustryFlag
                .Name = "IndustryFlag"
                .ColumnName = "INDUSTRY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Industry"
                .Description = "This vallue property allows for the setting of the Industry flag."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(propIndustryFlag)


            'JOB_TITLE_FLAG
            propJobTitleFlag = New BooleanValuePropertyInfo
            ' Same pattern as IndustryFlag, mapped to JOB_TITLE_FLAG.
            With propJobTitleFlag
                .Name = "JobTitleFlag"
                .ColumnName = "JOB_TITLE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Job Title"
                .Description = "This value property allows for the setting of the Job Title flag."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(propJobTitleFlag)

            'JOB_FUNCTION_FLAG
            propJobFunctionFlag = New BooleanValuePropertyInfo
            ' Same pattern as IndustryFlag, mapped to JOB_FUNCTION_FLAG.
            With propJobFunctionFlag
                .Name = "JobFunctionFlag"
                .ColumnName = "JOB_FUNCTION_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Job Function"
                .Description = "This value property allows for the setting of the Job Function flag."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(propJobFunctionFlag)

            'COMPANY_SIZE_FLAG
            propCompanySizeFlag = New BooleanValuePropertyInfo
            ' Same pattern as IndustryFlag, mapped to COMPANY_SIZE_FLAG.
            With propCompanySizeFlag
                .Name = "CompanySizeFlag"
                .ColumnName = "COMPANY_SIZE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Company Size"
                .Description = "This value property allows for the setting of the Company Size flag."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(propCompanySizeFlag)

            'SIC_CODE_FLAG
            propSicCodeFlag = New BooleanValuePropertyInfo
            ' Same pattern as IndustryFlag, mapped to SIC_CODE_FLAG.
            With propSicCodeFlag
                .Name = "SicCodeFlag"
                .ColumnName = "SIC_CODE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "SIC Code"
                .Description = "This value property allows for the setting of the SIC Code flag."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(propSicCodeFlag)


            'ADDOPER
            propAddedBy = New StringValuePropertyInfo
            ' AddedBy maps to the column ADDOPER and is required, while its counterpart ChangedBy
            ' (MODOPER) is not.
            With propAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                ' Limited to 20 characters with the Upper capitalization rule, the same settings
                ' as ChangedBy; both use TypeRef "USER_ID".
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Schema.Add(propAddedBy)


            'ADDDATE
            propAddedOn = New DateValuePropertyInfo
            ' AddedOn maps to the column ADDDATE; unlike AddedBy, it is not marked required.
            With propAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(propAddedOn)


            'MODOPER
            propChangedBy = New StringValuePropertyInfo
            ' ChangedBy maps to MODOPER and has the same length and capitalization rules as
            ' AddedBy, but without IsRequired.
            With propChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Schema.Add(propChangedBy)


            'MODDATE
            propChangedOn = New DateValuePropertyInfo
            With propChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(propChangedOn)


            'CONCURRENCY_ID
            propConcurrencyId = New LongValuePropertyInfo
            ' Long with the same 0 to 999999999999 range as ProductId, but not required and not
            ' part of the key.
            With propConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(propConcurrencyId)

            'UPDATE_TRN_SERVICE_DATE_FLAG
            propUpdateTranscriptServiceDateFlag = New BooleanValuePropertyInfo
            ' The API Name "UpdateTranscriptServiceDateFlag" differs from the shorter column name
            ' UPDATE_TRN_SERVICE_DATE_FLAG; lookups by name must use the former.
            With propUpdateTranscriptServiceDateFlag
                .Name = "UpdateTranscriptServiceDateFlag"
                .ColumnName = "UPDATE_TRN_SERVICE_DATE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Update Transcript Service Date"
                .Description = "This value property allows for the setting of the Update Transcript Service Date flag."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(propUpdateTranscriptServiceDateFlag)

            'ICN_CODE
            propICNCode = New StringValuePropertyInfo
            ' Up to 24 characters with the Upper capitalization rule, and TypeRef "CODE_CODE".
            With propICNCode
                .Name = "ICNCode"
                .ColumnName = "ICN_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "ICN Code"
                .Description = "This value property displays the ICN code."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(propICNCode)

            'DIGITAL_EDITION_FLAG
            propDigitalEditionFlag = New BooleanValuePropertyInfo
            ' The two edition flags have opposite defaults: DigitalEditionFlag starts False and
            ' PrintEditionFlag starts True.
            With propDigitalEditionFlag
                .Name = "DigitalEditionFlag"
                .ColumnName = "DIGITAL_EDITION_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Digital Edition"
                .Description = "This value property allows for the setting of the Digital Edition flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(propDigitalEditionFlag)

            'PRINT_EDITION_FLAG
            propPrintEditionFlag = New BooleanValuePropertyInfo
            ' Defaults to True, the opposite of DigitalEditionFlag's default.
            With propPrintEditionFlag
                .Name = "PrintEditionFlag"
                .ColumnName = "PRINT_EDITION_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Print Edition"
                .Description = "This value property allows for the setting of the Print Edition flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(propPrintEditionFlag)

            'FIELD_SERVED
            propFieldServed = New StringValuePropertyInfo
            ' Free-text string with no MaxLength set here; its TypeRef is "COMMENTS_MEDIUM".
            With propFieldServed
                .Name = "FieldServed"
                .ColumnName = "FIELD_SERVED"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Field Served"
                .Description = "This value property displays the field served."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            Schema.Add(propFieldServed)

            'AUTOMATE_QUALIFICATION_DATA_FLAG
            propUseCentralQualificationDataFlag = New BooleanValuePropertyInfo
            ' The API Name "UseCentralQualificationDataFlag" and the column
            ' AUTOMATE_QUALIFICATION_DATA_FLAG differ; it defaults to True and has an empty
            ' Description.
            With propUseCentralQualificationDataFlag
                .Name = "UseCentralQualificationDataFlag"
                .ColumnName = "AUTOMATE_QUALIFICATION_DATA_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Use Central Qualification Data"
                .Description = ""
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(propUseCentralQualificationDataFlag)

            'PROVIDE_DIGITAL_ALERT_OPT_OUT_FLAG
            propProvideDigitalAlertOptOutValue = New BooleanValuePropertyInfo
            ' The API Name is "ProvideEmailAlertOptOut", not the variable name; the column is
            ' PROVIDE_DIGITAL_ALERT_OPT_OUT_FLAG, and no default is set.
            With propProvideDigitalAlertOptOutValue
                .Name = "ProvideEmailAlertOptOut"
                .ColumnName = "PROVIDE_DIGITAL_ALERT_OPT_OUT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Provide Opt-Out of Digital Email Alert"
                .Description = "Provide Opt-Out of Digital Email Alert"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            Schema.Add(propProvideDigitalAlertOptOutValue)

            'FULFILLMENT_TYPE_CODE
            propFulfillmentTypeCode = New CodePropertyInfo
            ' This is the first of the code properties: values are AppCode entries selected by the
            ' parameters added below rather than free values. It is required and available for
            ' advanced search.
            With propFulfillmentTypeCode
                .Name = "FulfillmentTypeCode"
                .ColumnName = "FULFILLMENT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Fulfill Type"
                .Description = "This code property displays the Fulfillment Type code."
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' The Subsystem "SUB" and Type "FULFILLMENT_TYPE" parameters choose the code list
                ' that values are drawn from; most code properties here pair "SUB" with their own
                ' Type.
                .Parameters.Add(New CodeParameter("Subsystem", "SUB"))
                .Parameters.Add(New CodeParameter("Type", "FULFILLMENT_TYPE"))
                ' The string default "ISSUE" must exist in the FULFILLMENT_TYPE code list chosen
                ' above.
                .DefaultValue = "ISSUE"
            End With
            Schema.Add(propFulfillmentTypeCode)

            'RENEW_WINDOW_CODE
            propRenewWindowCode = New CodePropertyInfo
            ' Required AppCode from the RENEW_WINDOW list with default "MONTH"; it is paired with
            ' the numeric RenewWindowNumber, default 3.
            With propRenewWindowCode
                .Name = "RenewWindowCode"
                .ColumnName = "RENEW_WINDOW_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Renew Window"
                .Description = "This code property displays the Renew Window code."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "SUB"))
                .Parameters.Add(New CodeParameter("Type", "RENEW_WINDOW"))
                .DefaultValue = "MONTH"
            End With
            Schema.Add(propRenewWindowCode)

            'CUTOFF_WINDOW_CODE
            propCutoffWindowCode = New CodePropertyInfo
            ' CutoffWindowCode is not required and has no default, unlike RenewWindowCode.
            With propCutoffWindowCode
                .Name = "CutoffWindowCode"
                .ColumnName = "CUTOFF_WINDOW_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Cut-off Period"
                .Description = "This code property displays the Cutoff Window code."
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "SUB"))
                .Parameters.Add(New CodeParameter("Type", "CUTOFF_WINDOW"))
            End With
            Schema.Add(propCutoffWindowCode)

            'START_ISSUE_CODE
            propStartIssueCode = New CodePropertyInfo
            ' Optional AppCode drawn from the START_ISSUE list in subsystem "SUB", with no
            ' default.
            With propStartIssueCode
                .Name = "StartIssueCode"
                .ColumnName = "START_ISSUE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Start Issue Code"
                .Description = "This code property displays the Start Issue code."
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "SUB"))
                .Parameters.Add(New CodeParameter("Type", "START_ISSUE"))
            End With
            Schema.Add(propStartIssueCode)

            'AUDIT_AGENCY_CODE
            propAuditAgencyCode = New CodePropertyInfo
            ' Available for advanced search like FulfillmentTypeCode. Its value is also the join
            ' key for the AuditRegionMasters relationship further down.
            With propAuditAgencyCode
                .Name = "AuditAgencyCode"
                .ColumnName = "AUDIT_AGENCY_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Audit Agency"
                .Description = "This code property displays the Audit Agency code."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "SUB"))
                .Parameters.Add(New CodeParameter("Type", "AUDIT_AGENCY"))
            End With
            Schema.Add(propAuditAgencyCode)

            'SHIPPING_LOCATION
            propShipLocationCode = New CodePropertyInfo
            ' The only AppCode property here given just a Type parameter ("SHIP_LOCATION") and no
            ' Subsystem parameter.
            With propShipLocationCode
                .Name = "ShippingLocation"
                .ColumnName = "SHIPPING_LOCATION"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Ship Location"
                .Description = "This code property displays the Shipping Location code."
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "SHIP_LOCATION"))
            End With
            Schema.Add(propShipLocationCode)

            'SHIPPING_COUNTRY
            propShipCountryCode = New CodePropertyInfo
            ' Typed CountryCode instead of AppCode and given no parameters at all; it is required.
            With propShipCountryCode
                .Name = "ShippingCountry"
                .ColumnName = "SHIPPING_COUNTRY"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                ' With CountryCode as the type, values come from that type rather than from a
                ' subsystem/type code list.
                .Type = GetType(CountryCode)
                .Caption = "Ship Country"
                .Description = "This code propery displays the Shipping Country code."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(propShipCountryCode)

            'FREQUENCY_CODE
            propFrequencyCode = New CodePropertyInfo
            ' The only property here with DatabaseFillPriority set, to priority E.
            With propFrequencyCode
                .Name = "FrequencyCode"
                .ColumnName = "FREQUENCY_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Frequency"
                .Description = "This code property displays the Frequency code."
                ' This priority affects only FrequencyCode; every other property keeps whatever
                ' the default priority is.
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.E
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "SUB"))
                .Parameters.Add(New CodeParameter("Type", "FREQUENCY"))
            End With
            Schema.Add(propFrequencyCode)

            'SUBSCRIPTION_ISSUES
            propIssues = New ListPropertyInfo
            ' List property with no ColumnName. Its contents come from the ISubscriptionIssues
            ' collection, linked one-to-many by matching ProductId on both sides.
            With propIssues
                .Name = "Issues"
                .Type = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionIssues)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the issues."
                .IsValueType = False
                ' The target collection interface matches the declared Type here; for Product
                ' below they differ.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionIssues)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' The pair joins this record's ProductId to the ProductId of each issue, so a
                ' product with ProductId 42 relates to the issues whose ProductId is 42.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId"))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(propIssues)

            'SUBSCRIPTION_QUAL_MASTERS
            propQualMasters = New ListPropertyInfo
            ' Same ProductId join as Issues, but the relationship type is Child instead of
            ' OneToMany.
            With propQualMasters
                .Name = "QualMasters"
                .Type = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the quality masters."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionQualMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId"))
                ' The Child relationship type sets this list apart from Issues, which uses
                ' OneToMany on the same key.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Child
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(propQualMasters)

            'PRODUCT
            propProduct = New ListPropertyInfo
            ' Declared as a single IProduct while the relationship targets the IProducts
            ' collection; with MaxOccurs 1 it links to at most one product through ProductId.
            With propProduct
                .Name = "Product"
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Product"
                .Description = "This list property displays the product."
                .IsValueType = False
                ' The related object is loaded through the IProducts collection interface, while
                ' the property itself exposes the IProduct item type.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                ' MinOccurs 0 and MaxOccurs 1 allow a subscription product to have either no
                ' matching product or exactly one.
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId"))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(propProduct)

            'AUDIT_REGION_MASTERS
            propAuditRegionMasters = New ListPropertyInfo
            ' The only relationship here that joins on something other than ProductId; it matches
            ' on AuditAgencyCode.
            With propAuditRegionMasters
                .Name = "AuditRegionMasters"
                .Type = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMasters)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Audit Region Masters"
                .Description = "This list property displays the audit region masters."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionAuditRegionMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Records are related by equal AuditAgencyCode values, so every subscription
                ' product with the same agency code relates to the same audit region masters.
                .Relationship.Add(New RelationshipPair("AuditAgencyCode", "AuditAgencyCode"))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(propAuditRegionMasters)

            ' SUBSYSTEM
            propSubsystem = New StringValuePropertyInfo
            ' From here to the end, the properties have no ColumnName and are described as
            ' transient, so they carry values that are not mapped to SUB_PRODUCT columns.
            With propSubsystem
                .Name = "Subsystem"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Subsystem"
                .Description = "This transient property displays the subsystem."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(propSubsystem)

            ' AuditReportHistory
            propAuditReportHistory = New ObjectValuePropertyInfo
            ' Transient property typed as the ISubscriptionAuditHistories collection, although it
            ' is declared as a DataProperty with IsValueType True.
            With propAuditReportHistory
                .Name = "AuditReportHistory"
                .Type = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionAuditHistories)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Audit Report History"
                .Description = "This transient property displays the audit report history."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(propAuditReportHistory)

            ' IssueIntervalList
            propIssueIntervalList = New ObjectValuePropertyInfo
            ' Transient property holding an ICodeList, declared as a DataProperty without any code
            ' parameters.
            With propIssueIntervalList
                .Name = "IssueIntervalList"
                .Type = GetType(Core.ICodeList)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Issue Interval List"
                .Description = "This transient property displays the issue interval list."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(propIssueIntervalList)

            ' IssueInterval
            propIssueInterval = New StringValuePropertyInfo
            ' Transient string, listed next to IssueIntervalList; no link between the two is
            ' defined in this schema.
            With propIssueInterval
                .Name = "IssueInterval"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Issue Interval"
                .Description = "This transient property displays the interval between issues."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(propIssueInterval)

            ' NEXT_SYSTEM_ISSUE_ID
            propNextSystemIssueId = New IntegerValuePropertyInfo
            ' Transient Integer with no range, default or required setting.
            With propNextSystemIssueId
                .Name = "NextSystemIssueId"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Next System Issue Id"
                .Description = "This transient property displays the next system issue ID."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(propNextSystemIssueId)


            ' NextIssueDate
            propNextIssueDate = New DateValuePropertyInfo
            ' Transient date with no column mapping.
            With propNextIssueDate
                .Name = "NextIssueDate"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Next Issue Date"
                .Description = "This transient property displays the date of the next issue."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(propNextIssueDate)

            ' IsIssueBased
            propIsIssueBased = New BooleanValuePropertyInfo
            ' IsIssueBased and IsVolumeBased are two separate transient Booleans; their
            ' descriptions call them opposites, but the schema does not enforce that link.
            With propIsIssueBased
                .Name = "IsIssueBased"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Is Issue Based"
                .Description = "This transient property is TRUE if the subscription is issue based and FALSE if it is volume based."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(propIsIssueBased)


            'IsVolumeBased
            propIsVolumeBased = New BooleanValuePropertyInfo
            ' Its description calls it the inverse of IsIssueBased; both are stored as independent
            ' values.
            With propIsVolumeBased
                .Name = "IsVolumeBased"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Is Volume Based"
                .Description = "This transient property is TRUE if the subscription is volume based and FALSE if it is issue based."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(propIsVolumeBased)

            ' IssueStartAndEndDateList
            prpIssueStartAndEndDateList = New ObjectValuePropertyInfo
            ' Typed ISubscriptionIssues, the same type as the Issues list, but it has no
            ' Relationship or join key and is held as a transient data value.
            With prpIssueStartAndEndDateList
                .Name = "IssueStartAndEndDateList"
                .Type = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionIssues)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Issue Start And End Date List"
                .Description = "This transient property displays the issue start and end dates."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(prpIssueStartAndEndDateList)

            ' LastFulFilledIssueDate
            propLastFulFilledIssueDate = New DateValuePropertyInfo
            ' The Caption repeats the raw name "LastFulFilledIssueDate" instead of a spaced
            ' caption.
            With propLastFulFilledIssueDate
                .Name = "LastFulFilledIssueDate"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "LastFulFilledIssueDate"
                .Description = "This transient property provides date of last fulfilled issue."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(propLastFulFilledIssueDate)

            ' Registers the finished schema only after every property has been added, so Schemas
            ' never holds a partly built SUB_PRODUCT schema from this method.
            Me.Schemas.Add(Schema)
        End Sub

        ''' <summary>
        ''' Returns property descriptors for the concrete item type that [Global].App maps to
        ''' ISubscriptionProduct. It does not use the collection's own type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim appType As System.Type
            Dim minfo As System.Reflection.MethodInfo
            ' The item type is resolved again here rather than read from _ItemType, because this
            ' is a Shared method and has no instance field to read.
            appType = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionProduct))
            ' FlattenHierarchy together with Public and Static means a public static
            ' PropertyDescriptors defined on a base class of the item type is also found.
            minfo = appType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type has no such method, the standard TypeDescriptor reflection over
            ' the type's public properties supplies the collection.
            If minfo Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(appType)
            Else
                ' The method found is invoked with no target and no arguments, so it has to be
                ' static and parameterless, and its result must cast to
                ' PropertyDescriptorCollection.
                Return CType(minfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
    End Class

End Namespace

' Defines a typed collection of transcript-customer records on top of BusinessObjectCollection,
' and describes how each record maps to the TRN_CUS_TRANSCRIPT table. InitializeClass sets the
' default name, the namespace and the list and item interfaces, then asks App for the concrete
' types behind them. InitializeSchema reads the list interface that InitializeClass stored, so it
' relies on that setup being done first. It builds one schema of column-mapped values, code
' lookups, related child lists and column-less values. The accessors convert between the
' transcript interface and IBusinessObject so callers never cast. The whole class is compiled only
' when the conditional constant GENERATE_CODE compares equal to 0.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports CALNENIX.Shared
Imports System.Linq
Imports CALNENIX.API.Core
Imports CALNENIX.API
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.TranscriptInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Common.Constants

#If GENERATE_CODE = 0 Then

Namespace TranscriptInfo
    ''' <summary>
    ''' The collection is marked serializable and bindable so it can be stored, deserialized through
    ''' the constructor taking SerializationInfo, and bound directly as a list data source. Items
    ''' are exposed through ITranscriptCustomerTranscript rather than a concrete class, and the
    ''' concrete item type is resolved at run time in InitializeClass.
    ''' </summary>
    <Serializable()> _
        <System.ComponentModel.Description("A collection of TranscriptCustomerTranscript objects.")> _
        <System.ComponentModel.ListBindable(True)> <System.ComponentModel.Bindable(True)> _
        Public Class TranscriptCustomerTranscripts
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts

#Region "Constructors"
        ''' <summary>
        ''' Creates an empty collection with no organization context or parent. Everything else is
        ''' left to the base constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Passes the organization and organization unit identifiers straight to the base
        ''' collection. Those two values correspond to the ORG_ID and ORG_UNIT_ID columns that every
        ''' row of this schema requires.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Creates a collection that is named and attached to a parent business object.
        ''' InitializeClass only replaces Name when it is empty, so a non-empty name given here
        ''' survives if it is stored before that method runs.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' This is the deserialization constructor used by .NET serialization for ISerializable
        ''' types. Removing it would stop a serialized collection from being rebuilt.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                        ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Initialize "
        ''' <summary>
        ''' Sets the identity of the collection: its default name, its namespace, and the
        ''' interface/type pairs for the list and its items. The interface of each pair has to be
        ''' assigned before its type, because the type is looked up from the interface field just
        ''' set.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The default name applies only when no name was supplied. An empty name becomes
            ' "TranscriptCustomerTranscripts", while any other name, such as one passed to the
            ' Name/ParentObject constructor, is kept.
            If Name.Length = 0 Then
                Me.Name = "TranscriptCustomerTranscripts"
            End If
            ' Tags the collection with the TranscriptInfo namespace value from the shared
            ' enumeration.
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.TranscriptInfo
            _ListInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
            ' The list type is whatever App maps to ITranscriptCustomerTranscripts, which is not
            ' necessarily this class. Code that needs the runtime type should read _ListType
            ' instead of assuming TranscriptCustomerTranscripts.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript)
            ' The item type is resolved the same way, so the concrete class created for each row
            ' comes from App's mapping of ITranscriptCustomerTranscript. AddNew, CreateNew and
            ' PropertyDescriptors all depend on that mapping.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub
#End Region

#Region " Accessors "
        ''' <summary>
        ''' Returns the item at a zero-based position, typed as the transcript interface. Any index
        ''' outside 0 to Items.Count - 1 yields Nothing instead of throwing. For example, with three
        ''' items, index 2 returns the last item, while 3 or -1 return Nothing, so callers must
        ''' check for Nothing.
        ''' </summary>
        Default Public ReadOnly Overloads Property Item(ByVal nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The stored item is converted with CType. An element that does not implement
                    ' ITranscriptCustomerTranscript would raise InvalidCastException here rather
                    ' than return Nothing.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the collection with the rows matching one transcript ID. Any filter conditions
        ''' already present are cleared first, so earlier criteria do not narrow this lookup.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal TranscriptCustomerTranscriptId As Long)
            ' Resetting before adding matters: without it, a second call with a different ID would
            ' carry the first ID's condition into the new load.
            Me.Filter.Reset()
            ' The long ID is turned into its plain decimal text before it goes into the filter;
            ' for example, 1234 becomes "1234". The key name matches the
            ' TranscriptCustomerTranscriptId property defined in the schema below.
            Me.Filter.Add("TranscriptCustomerTranscriptId", CStr(TranscriptCustomerTranscriptId))
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Appends an item through the base collection and returns Count - 1. That value is the new
        ''' item's index when the base appends at the end. For example, two items before the call
        ''' give a Count of 3, so 2 is returned.
        ''' </summary>
        Public Overloads Function Add(Byval Item As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript) As Integer
            ' DirectCast to IBusinessObject requires the item's runtime object to implement that
            ' interface. If it does not, InvalidCastException is thrown before anything is added.
            MyBase.Add(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
            Return Me.Count - 1
        End Function
        ''' <summary>
        ''' Shadows the base AddNew to return the transcript interface instead of a general business
        ''' object. DirectCast throws if the object made by the base does not implement
        ''' ITranscriptCustomerTranscript, which depends on the item type resolved in
        ''' InitializeClass.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript)
        End Function
        ''' <summary>
        ''' Produces a transcript object through BaseCreateNew and marks it as new before returning
        ''' it. The IsNewObjectFlag is set here so that later processing of the object can tell it
        ''' apart from one that was loaded.
        ''' </summary>
        Public Shadows Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts.CreateNew
            Dim obj As IBusinessObject = BaseCreateNew()
            ' The flag is set on the IBusinessObject reference before conversion. The returned
            ' interface therefore already carries the new-object state.
            obj.IsNewObjectFlag = True
            Return CType(obj, CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript)
        End Function
        ''' <summary>
        ''' Removes the given transcript by passing it to the base as an IBusinessObject. DirectCast
        ''' fails with InvalidCastException for an object that does not implement that interface.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript)
            MyBase.Remove(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
        End Sub

#End Region

#Region " Methods "
        ''' <summary>
        ''' Any call that reaches this implementation throws NotImplementedException, including
        ''' calls made through the ITranscriptCustomerTranscripts interface. The method is
        ''' Overridable, so a derived type has to supply the real uniqueness check for callers to
        ''' get a Boolean back.
        ''' </summary>
        Public Overridable Function CheckforUniqueTranscripts() as boolean Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts.CheckforUniqueTranscripts
            Throw new notimplementedexception(" CheckforUniqueTranscripts is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
#End Region

#Region " InitializeSchema "
        ''' <summary>
        ''' Builds the single schema for this collection: table-backed data properties, code
        ''' properties, one-to-one child lists and finally column-less properties. The schema is
        ''' registered in Schemas only after every property is added, so nothing sees a partly built
        ''' schema through that list.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim oSchema As ISchema = New Schema
            ' The schema is keyed by the list interface's full name. This reads the _ListInterface
            ' field set in InitializeClass, so this method must run after that one.
            oSchema.Name = Me._ListInterface.FullName
            oSchema.ItemCaption = "Transcript Customer Transcript"
            ' All ColumnName values that follow are columns of this table, read as a table rather
            ' than a view or other object type.
            oSchema.TableName = "TRN_CUS_TRANSCRIPT"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Primary key of the row (KeyPosition 1). It is auto-numbered with the number
            ' generated upfront, required, and fixed once the row exists (read-only on update).
            ' Its range of 0 to 999999999999 allows at most twelve digits.
            Dim propTranscriptCustomerTranscriptId As New LongValuePropertyInfo
            With propTranscriptCustomerTranscriptId
                .Name = "TranscriptCustomerTranscriptId"
                .ColumnName = "TRN_CUS_TRANSCRIPT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Transcript ID"
                .Description = "This value property displays the transcript ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(propTranscriptCustomerTranscriptId)

            ' Organization unit code of at most 8 characters, stored in upper case and required.
            ' It joins this row to orders, products, programs, courses, exams and control records
            ' in the relationships defined below.
            Dim propOrganizationUnitId As New StringValuePropertyInfo
            With propOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "ORG"
            End With
            oSchema.Add(propOrganizationUnitId)

            ' Organization code with the same rules as the unit: required, up to 8 characters,
            ' upper case. It is one half of the organization pair used in most child
            ' relationships.
            Dim propOrganizationId As New StringValuePropertyInfo
            With propOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "ORG"
            End With
            oSchema.Add(propOrganizationId)

            ' Customer identifier that, together with SubCustomerId, ties the transcript to a
            ' customer through CustomerInfo and TranscriptCustomerControlInfo. It cannot change
            ' after insert.
            Dim propMasterCustomerId As New StringValuePropertyInfo
            With propMasterCustomerId
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Customer ID"
                .Description = "This value property displays the customer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' The maximum length is not fixed; it comes from the runtime parameter
                ' CustomerIDLength and is converted with CInt. A change in that setting changes
                ' the allowed length here and in the sponsor and co-sponsor ID properties alike.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                ' The customer ID is set for left padding with the character '0' and an empty
                ' prefix. The sponsor and co-sponsor IDs use the same settings, so all three
                ' compare in the same format when matched against customers.
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(propMasterCustomerId)

            ' Sub-customer number from 0 to 999, defaulting to 0 and required. Unlike the sponsor
            ' sub numbers below, negative values are outside its range.
            Dim propSubCustomerId As New integerValuePropertyInfo
            With propSubCustomerId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(propSubCustomerId)

            ' Title of the program, required and up to 500 characters. It is one of the properties
            ' flagged for advanced search.
            Dim propProgramTitle As New StringValuePropertyInfo
            With propProgramTitle
                .Name = "ProgramTitle"
                .ColumnName = "PROGRAM_TITLE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Program Title"
                .Description = "This value property displays the program's title."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 500
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(propProgramTitle)

            ' Optional product reference, fixed after insert. With the organization pair it forms
            ' the join to ProductInfo. Its twelve-digit range matches the primary key's.
            Dim propProductId As New LongValuePropertyInfo
            With propProductId
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(propProductId)

            ' Upload batch identifier of up to 10 upper-case characters, which cannot be changed
            ' after insert.
            Dim propUploadBatchId As New StringValuePropertyInfo
            With propUploadBatchId
                .Name = "UploadBatchId"
                .ColumnName = "UPLOAD_BATCH_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Upload Batch"
                .Description = "This value property displays the upload batch ID."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 10
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "BATCH_ID"
            End With
            oSchema.Add(propUploadBatchId)

            ' Sponsor's customer ID, formatted exactly like MasterCustomerId (length from
            ' CustomerIDLength, left padding with '0', upper case). It maps onto a customer's
            ' MasterCustomerId in the SponsorInfo relationship, so the formats must stay in step.
            Dim propSponsorMasterCustomer As New StringValuePropertyInfo
            With propSponsorMasterCustomer
                .Name = "SponsorMasterCustomer"
                .ColumnName = "SPONSOR_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sponsor ID"
                .Description = "This value property displays the sponser's customer ID."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(propSponsorMasterCustomer)

            ' Sponsor's sub-customer number. Its range is -999 to 999 with no default, wider than
            ' SubCustomerId's 0 to 999 even though both pair with a customer's SubCustomerId.
            Dim propSponsorSubCustomer As New integerValuePropertyInfo
            With propSponsorSubCustomer
                .Name = "SponsorSubCustomer"
                .ColumnName = "SPONSOR_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the sponser's subcustomer ID."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(propSponsorSubCustomer)

            ' Free-text sponsor name of up to 80 characters, searchable in advanced search.
            ' Nothing in this schema ties it to SponsorInfo.
            Dim propSponsorName As New StringValuePropertyInfo
            With propSponsorName
                .Name = "SponsorName"
                .ColumnName = "SPONSOR_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sponsor"
                .Description = "This value property displays the sponsor's name."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "FULL_NAME"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(propSponsorName)

            ' Co-sponsor's customer ID, with the same length, padding and case rules as the
            ' sponsor and main customer IDs. It feeds the JointSponsorInfo relationship.
            Dim propJointSponsorMasterCustomer As New StringValuePropertyInfo
            With propJointSponsorMasterCustomer
                .Name = "JointSponsorMasterCustomer"
                .ColumnName = "JOINT_SPONSOR_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Co-Sponsor ID"
                .Description = "This value property displays the co-sponser's customer ID."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(propJointSponsorMasterCustomer)

            ' Co-sponsor's sub-customer number, -999 to 999, fixed after insert. It pairs with
            ' JointSponsorMasterCustomer in JointSponsorInfo.
            Dim propJointSponsorSubCustomer As New integerValuePropertyInfo
            With propJointSponsorSubCustomer
                .Name = "JointSponsorSubCustomer"
                .ColumnName = "JOINT_SPONSOR_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the co-sponser's subcustomer ID."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(propJointSponsorSubCustomer)

            ' Free-text co-sponsor name of up to 80 characters, available in advanced search.
            Dim propJointSponsorName As New StringValuePropertyInfo
            With propJointSponsorName
                .Name = "JointSponsorName"
                .ColumnName = "JOINT_SPONSOR_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Co-Sponsor"
                .Description = "This value property displays the co-sponser's name."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "FULL_NAME"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(propJointSponsorName)

            ' Location name of up to 80 characters, fixed after insert and searchable in advanced
            ' search.
            Dim propLocationName As New StringValuePropertyInfo
            With propLocationName
                .Name = "LocationName"
                .ColumnName = "LOCATION_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Location"
                .Description = "This value property displays the location."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "FULL_NAME"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(propLocationName)

            ' Decimal count of CE credits, defaulting to 0. The bounds of plus or minus
            ' 999999999999999999 (eighteen nines) allow negative credit values as well as positive
            ' ones.
            Dim propCECredits As New DecimalValuePropertyInfo
            With propCECredits
                .Name = "CECredits"
                .ColumnName = "CE_CREDITS"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "CE Credits"
                .Description = "This value property displays the CE credits."
                .IsValueType = True
                .DefaultValue = 0.0
                .MinValue = -999999999999999999D
                .MaxValue = 999999999999999999D
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "CE_CREDIT"
            End With
            oSchema.Add(propCECredits)

            ' Description of a related product of up to 50 characters, fixed after insert.
            Dim propRelatedProductDescription As New StringValuePropertyInfo
            With propRelatedProductDescription
                .Name = "RelatedProductDescription"
                .ColumnName = "RELATED_PRODUCT_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Related Product"
                .Description = "This value property displays a description of a related product."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            oSchema.Add(propRelatedProductDescription)

            ' Start date of the activity. It can be set on insert and update and is searchable in
            ' advanced search.
            Dim propStartDate As New DateValuePropertyInfo
            With propStartDate
                .Name = "StartDate"
                .ColumnName = "START_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Begin Date"
                .Description = "This value property displays the start date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(propStartDate)

            ' End date is read-only on both insert and update. This object does not write it in
            ' either operation, although it can still be read and searched.
            Dim propEndDate As New DateValuePropertyInfo
            With propEndDate
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "End Date"
                .Description = "This value property displays the end date."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(propEndDate)

            ' Order number of up to 10 characters, fixed after insert, and part of the four-part
            ' OrderInfo join. Its padding uses '0' on the left with a prefix of "1", unlike the
            ' customer IDs, which use an empty prefix.
            Dim propOrderNumber As New StringValuePropertyInfo
            With propOrderNumber
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "ORDER_NO"
            End With
            oSchema.Add(propOrderNumber)

            ' Order line number stored as a long in the range -9999999999 to 9999999999. With the
            ' organization pair and OrderNumber it identifies one order detail in OrderInfo.
            Dim propOrderLineNumber As New LongValuePropertyInfo
            With propOrderLineNumber
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MinValue = -9999999999
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "int"
            End With
            oSchema.Add(propOrderLineNumber)

            ' Verified flag, off (False) by default.
            Dim propTranscriptVerifyFlag As New BooleanValuePropertyInfo
            With propTranscriptVerifyFlag
                .Name = "TranscriptVerifyFlag"
                .ColumnName = "TRN_VERIFY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Verified"
                .Description = "This value property allows for the setting of the Transcript Verify flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(propTranscriptVerifyFlag)

            ' Date of certification, which cannot be changed after insert.
            Dim propCertificateDate As New DateValuePropertyInfo
            With propCertificateDate
                .Name = "CertificateDate"
                .ColumnName = "CERTIFICATE_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Certificate Date"
                .Description = "This value property displays the date of certification."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "datetime"
            End With
            oSchema.Add(propCertificateDate)

            ' User ID of whoever printed the certificate, up to 20 upper-case characters.
            Dim propCertificatePrintedByUser As New StringValuePropertyInfo
            With propCertificatePrintedByUser
                .Name = "CertificatePrintedByUser"
                .ColumnName = "CERTIFICATE_PRINTED_BY_USER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Certificate Printed by"
                .Description = "This value property displays the name of the person who printed the certificate."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(propCertificatePrintedByUser)

            ' Short free-text comment of up to 100 characters.
            Dim propComments As New StringValuePropertyInfo
            With propComments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Comments"
                .Description = "This value property displays any comments."
                .IsValueType = True
                .MaxLength = 100
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "COMMENTS_SHORT"
            End With
            oSchema.Add(propComments)

            ' Audit column ADDOPER for the creating user, up to 20 upper-case characters. It is
            ' the only one of the four audit columns marked required.
            Dim propAddedBy As New StringValuePropertyInfo
            With propAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(propAddedBy)

            ' Audit column ADDDATE for when the row was created. It is not required.
            Dim propAddedOn As New DateValuePropertyInfo
            With propAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "datetime"
            End With
            oSchema.Add(propAddedOn)

            ' Audit column MODOPER for the last user who changed the row. It is optional, since a
            ' row that was never modified may have none.
            Dim propChangedBy As New StringValuePropertyInfo
            With propChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(propChangedBy)

            ' Audit column MODDATE for the time of the last change.
            Dim propChangedOn As New DateValuePropertyInfo
            With propChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "datetime"
            End With
            oSchema.Add(propChangedOn)

            ' Concurrency counter kept as a long from 0 to 999999999999. It is not required and
            ' not read-only.
            Dim propConcurrencyId As New LongValuePropertyInfo
            With propConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(propConcurrencyId)

            ' Date the CE credit was given. It is required, unlike StartDate and EndDate.
            Dim propCECreditDate As New DateValuePropertyInfo
            With propCECreditDate
                .Name = "CECreditDate"
                .ColumnName = "CE_CREDIT_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "CE Credit Date"
                .Description = "This value property displays the date that CE credit was given."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "datetime"
            End With
            oSchema.Add(propCECreditDate)

            ' Sub-program text of up to 24 characters, with no case rule.
            Dim propSubProgram As New StringValuePropertyInfo
            With propSubProgram
                .Name = "SubProgram"
                .ColumnName = "SUB_PROGRAM"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sub-Program"
                .Description = "This value property displays the sub-program."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "varchar"
            End With
            oSchema.Add(propSubProgram)

            ' Test version text of up to 24 characters, with no case rule.
            Dim propTestVersion As New StringValuePropertyInfo
            With propTestVersion
                .Name = "TestVersion"
                .ColumnName = "TEST_VERSION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Test Version"
                .Description = "This value property displays the test version."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "varchar"
            End With
            oSchema.Add(propTestVersion)

            ' Attendance flag, which defaults to True. That is the opposite of
            ' TranscriptVerifyFlag's False default, so a new record counts as attended but not
            ' verified.
            Dim propAttendanceFlag As New BooleanValuePropertyInfo
            With propAttendanceFlag
                .Name = "AttendanceFlag"
                .ColumnName = "ATTENDANCE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Attendance"
                .Description = "This value property allows for the setting of the Attendance flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(propAttendanceFlag)

            ' Exam code of up to 24 upper-case characters, fixed after insert. With the
            ' organization pair it is the join key for ExamInfo.
            Dim propExamCode As New StringValuePropertyInfo
            With propExamCode
                .Name = "ExamCode"
                .ColumnName = "EXAM_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Exam Code"
                .Description = "This value property displays the exam code."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "CODE_CODE"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(propExamCode)

            ' Course code of up to 24 upper-case characters, fixed after insert. With the
            ' organization pair it forms the CourseInfo join.
            Dim propCourseCode As New StringValuePropertyInfo
            With propCourseCode
                .Name = "CourseCode"
                .ColumnName = "COURSE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Course Code"
                .Description = "This value property displays the course code."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "CODE_CODE"
            End With
            oSchema.Add(propCourseCode)

            ' Program identifier stored in column PROGRAM_ID, up to 24 upper-case characters and
            ' fixed after insert. The CE credit type parameter below refers to that column name.
            Dim propProgramID As New StringValuePropertyInfo
            With propProgramID
                .Name = "ProgramID"
                .ColumnName = "PROGRAM_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Program ID"
                .Description = "This value property displays the program ID."
                .IsValueType = true
                .IsReadOnly.OnUpdate = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "CODE_CODE"
            End With
            oSchema.Add(propProgramID)

            ' Exam form identifier of up to 24 upper-case characters, fixed after insert.
            Dim propExamFormId As New StringValuePropertyInfo
            With propExamFormId
                .Name = "ExamFormId"
                .ColumnName = "EXAM_FORM_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = ""
                .Description = "This value property displays the exam form ID."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "CODE_CODE"
            End With
            oSchema.Add(propExamFormId)

            ' Long description of an ad hoc activity, up to 2000 characters, the largest text
            ' limit in this schema.
            Dim propAdHocActivityDescription As New StringValuePropertyInfo
            With propAdHocActivityDescription
                .Name = "AdHocActivityDescription"
                .ColumnName = "AD_HOC_ACTIVITY_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Activity Description"
                .Description = "This value property describes the Ad Hoc activity."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "COMMENTS_LONG"
            End With
            oSchema.Add(propAdHocActivityDescription)

            ' Requirement identifier of up to 24 upper-case characters. It stays editable on
            ' update.
            Dim propRequirementId As New StringValuePropertyInfo
            With propRequirementId
                .Name = "RequirementId"
                .ColumnName = "REQUIREMENT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Requirement Id"
                .Description = "This value property displays the requirement ID."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Locked
                .TypeRef = "CODE_CODE"
            End With
            oSchema.Add(propRequirementId)

            ' Course type held as an AppCode with parameters Subsystem "TRN" and Type
            ' "COURSE_TYPE". It is read-only on insert and update, so this object never writes it.
            Dim propCourseTypeCode As New CodePropertyInfo
            With propCourseTypeCode
                .Name = "CourseTypeCode"
                .ColumnName = "COURSE_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Course Type"
                .Description = "This code property displays the Course Type code."
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Locked
                .Parameters.Add(new CodeParameter("Subsystem", "TRN", False))
                .Parameters.Add(new CodeParameter("Type", "COURSE_TYPE", False))
            End With
            oSchema.Add(propCourseTypeCode)

            ' CE credit type uses its own CECreditTypeCode type rather than AppCode. Its only
            ' parameter is ProgramId with the value "PROGRAM_ID" and a True flag, whereas the
            ' other code properties pass literal subsystem and type values with False.
            Dim propCECreditTypeCode As New CodePropertyInfo
            With propCECreditTypeCode
                .Name = "CECreditTypeCode"
                .ColumnName = "CE_CREDIT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(CECreditTypeCode)
                .Caption = "CE Credit Type"
                .Description = "This code property displays the CE Credit Type code."
                .AccessModifier = AccessModifiers.Locked
                .Parameters.Add(new CodeParameter("ProgramId", "PROGRAM_ID", True))
            End With
            oSchema.Add(propCECreditTypeCode)

            ' Activity type as an AppCode (TRN / ACTIVITY_TYPE). It can be set on insert but not
            ' changed afterwards, and is searchable in advanced search.
            Dim propActivityTypeCode As New CodePropertyInfo
            With propActivityTypeCode
                .Name = "ActivityTypeCode"
                .ColumnName = "ACTIVITY_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Activity Type"
                .Description = "This code property displays the Activity Type code."
                .IsReadOnly.OnUpdate = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Locked
                .Parameters.Add(new CodeParameter("Subsystem", "TRN", False))
                .Parameters.Add(new CodeParameter("Type", "ACTIVITY_TYPE", False))
            End With
            oSchema.Add(propActivityTypeCode)

            ' Content type as an AppCode (TRN / CONTENT_TYPE), with the same insert-only editing
            ' and search settings as ActivityTypeCode.
            Dim propContentTypeCode As New CodePropertyInfo
            With propContentTypeCode
                .Name = "ContentTypeCode"
                .ColumnName = "CONTENT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Codeproperty
                .Type = GetType(AppCode)
                .Caption = "Content Type"
                .Description = "This code property displays the Content Type code."
                .IsReadOnly.OnUpdate = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Locked
                .Parameters.Add(new CodeParameter("Subsystem", "TRN", False))
                .Parameters.Add(new CodeParameter("Type", "CONTENT_TYPE", False))
            End With
            oSchema.Add(propContentTypeCode)

            ' Certification code as an AppCode (TRN / CERTIFICATION), editable on insert and
            ' update.
            Dim propCertificationCode As New CodePropertyInfo
            With propCertificationCode
                .Name = "CertificationCode"
                .ColumnName = "CERTIFICATION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Codeproperty
                .Type = GetType(AppCode)
                .Caption = "Certification"
                .Description = "This code property displays the Certification code."
                .AccessModifier = AccessModifiers.Locked
                .Parameters.Add(new CodeParameter("Subsystem", "TRN", False))
                .Parameters.Add(new CodeParameter("Type", "CERTIFICATION", False))
            End With
            oSchema.Add(propCertificationCode)

            ' Pass/fail result as an AppCode (TRN / PASS_FAIL), editable on insert and update.
            Dim propPassFailCode As New CodePropertyInfo
            With propPassFailCode
                .Name = "PassFailCode"
                .ColumnName = "PASS_FAIL_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Codeproperty
                .Type = GetType(AppCode)
                .Caption = "Pass Fail"
                .Description = "This code property displays the Pass Fail code."
                .AccessModifier = AccessModifiers.Locked
                .Parameters.Add(new CodeParameter("Subsystem", "TRN", False))
                .Parameters.Add(new CodeParameter("Type", "PASS_FAIL", False))
            End With
            oSchema.Add(propPassFailCode)

            ' Transcript status as an AppCode with type TRANSCRIPT_STATUS, editable on insert and
            ' update.
            Dim propTranscriptStatusCode As New CodePropertyInfo
            With propTranscriptStatusCode
                .Name = "TranscriptStatusCode"
                .ColumnName = "TRANSCRIPT_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Codeproperty
                .Type = GetType(AppCode)
                .Caption = "Transcript Status Code"
                .Description = "This code property displays the Transcript Status code."
                .AccessModifier = AccessModifiers.Locked
                .Parameters.Add(new CodeParameter("subsystem", "TRN", False))
                .Parameters.Add(new CodeParameter("Type", "TRANSCRIPT_STATUS", False))
            End With
            oSchema.Add(propTranscriptStatusCode)

            ' Grade as an AppCode (TRN / GRADE), editable on insert and update.
            Dim propGradeCode As New CodePropertyInfo
            With propGradeCode
                .Name = "GradeCode"
                .ColumnName = "GRADE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Codeproperty
                .Type = GetType(AppCode)
                .Caption = "Grade Code"
                .Description = "This code property displays the Grade code."
                .AccessModifier = AccessModifiers.Locked
                .Parameters.Add(new CodeParameter("Subsystem", "TRN", False))
                .Parameters.Add(new CodeParameter("Type", "GRADE", False))
            End With
            oSchema.Add(propGradeCode)

            ' Links the transcript to at most one customer (MinOccurs 0, MaxOccurs 1, one-to-one),
            ' loaded through ICustomers. The join matches MasterCustomerId and SubCustomerId by
            ' the same names on both sides, and each pair is flagged to propagate values in both
            ' directions.
            Dim propCustomerInfo As New ListPropertyInfo
            With propCustomerInfo
                .Name = "CustomerInfo"
                .Type = GetType(ICustomer)
                .PropertyType = PropertyTypeEnum.ChildListProperty
                .Caption = "CustomerInfo"
                .Description = "This list property represents customer information for whom a transcript record is being created."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Locked
            End With
            oSchema.Add(propCustomerInfo)

            ' Links to at most one order detail row. The join uses four fields with identical
            ' names on both sides (organization unit, organization, order number and line number),
            ' all set to propagate in both directions.
            Dim propOrderInfo As New ListPropertyInfo
            With propOrderInfo
                .Name = "OrderInfo"
                .Type = GetType(IOrderDetail)
                .PropertyType = PropertyTypeEnum.ChildListProperty
                .Caption = "OrderInfo"
                .Description = "This list property represents order detail information for the transcript customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IOrderDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Locked
            End With
            oSchema.Add(propOrderInfo)

            ' Links to at most one product, matched on the organization pair plus ProductId.
            ' Because ProductId is optional, a row without one has nothing to match here.
            Dim propProductInfo As New ListPropertyInfo
            With propProductInfo
                .Name = "ProductInfo"
                .Type = GetType(IProduct)
                .PropertyType = PropertyTypeEnum.ChildListProperty
                .Caption = "ProductInfo"
                .Description = "This list property represents product information for the transcript customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(new RelationshipPair("ProductId", "ProductId", true, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Locked
            End With
            oSchema.Add(propProductInfo)

            ' Links to at most one transcript program, matched on the organization pair plus
            ' ProgramId. Each field pair is marked for two-way propagation.
            Dim propProgramInfo As New ListPropertyInfo
            With propProgramInfo
                .Name = "ProgramInfo"
                .Type = GetType(ITranscriptProgram)
                .PropertyType = PropertyTypeEnum.ChildListProperty
                .Caption = "Program Info"
                .Description = "This list property displays the transcript program information for the transcript customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ITranscriptPrograms)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(new RelationshipPair("ProgramId", "ProgramId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Locked
            End With
            oSchema.Add(propProgramInfo)

            ' Links to at most one transcript course, matched on the organization pair plus
            ' CourseCode.
            Dim propCourseInfo As New ListPropertyInfo
            With propCourseInfo
                .Name = "CourseInfo"
                .Type = GetType(ITranscriptCourse)
                .PropertyType = PropertyTypeEnum.ChildListProperty
                .Caption = ""
                .Description = "This list property displays the transcript course information for the transcript customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ITranscriptCourses)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("CourseCode", "CourseCode", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Locked
            End With
            oSchema.Add(propCourseInfo)

            ' Links to at most one transcript exam, matched on the organization pair plus
            ' ExamCode.
            Dim propExamInfo As New ListPropertyInfo
            With propExamInfo
                .Name = "ExamInfo"
                .Type = GetType(ITranscriptExam)
                .PropertyType = PropertyTypeEnum.ChildListProperty
                .Caption = ""
                .Description = "This list property displays the transcript exam information for the transcript customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ITranscriptExams)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(new RelationshipPair("ExamCode", "ExamCode", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Locked
            End With
            oSchema.Add(propExamInfo)

            ' Second link to ICustomers, this time through the sponsor fields.
            ' SponsorMasterCustomer maps to the customer's MasterCustomerId and SponsorSubCustomer
            ' to SubCustomerId, so the target is found by the sponsor pair rather than the row's
            ' own customer pair.
            Dim propSponsorInfo As New ListPropertyInfo
            With propSponsorInfo
                .Name = "SponsorInfo"
                .Type = GetType(ICustomer)
                .PropertyType = PropertyTypeEnum.ChildListProperty
                .Caption = ""
                .Description = "This list property represents sponsor information for the customer for whom a transcript record is being created."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("SponsorMasterCustomer", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("SponsorSubCustomer", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Locked
            End With
            oSchema.Add(propSponsorInfo)

            ' Third link to ICustomers, through the co-sponsor pair. JointSponsorMasterCustomer
            ' and JointSponsorSubCustomer map onto the customer's MasterCustomerId and
            ' SubCustomerId, with two-way propagation like the other relationships.
            Dim propJointSponsorInfo As New ListPropertyInfo
            With propJointSponsorInfo
                .Name = "JointSponsorInfo"
                .Type = GetType(ICustomer)
                .PropertyType = PropertyTypeEnum.ChildListProperty
                .Caption = "Join Sponsor Info"
                .Description = "This list property represents joint sponsor information for the customer for whom a transcript record is being created."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("JointSponsorMasterCustomer", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("JointSponsorSubCustomer", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Locked
            End With
            oSchema.Add(propJointSponsorInfo)

            ' Links to at most one transcript customer control record. The match uses four fields:
            ' the organization pair plus the customer's master and sub IDs.
            Dim propTranscriptCustomerControlInfo As New ListPropertyInfo
            With propTranscriptCustomerControlInfo
                .Name = "TranscriptCustomerControlInfo"
                .Type = GetType(ITranscriptCustomerControl)
                .PropertyType = PropertyTypeEnum.ChildListProperty
                .Caption = ""
                .Description = "This list property displays records that are created for customers when customers purchase 'SUBSCRIPTION' or 'PRINTED TRANSCRIPT' transcript products. "
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ITranscriptCustomerControls)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Locked
            End With
            oSchema.Add(propTranscriptCustomerControlInfo)

            ' No ColumnName is set, so unlike the properties above this value is not mapped to a
            ' TRN_CUS_TRANSCRIPT column. Its description calls it a transient display value.
            Dim propCustomerLabelName As New StringValuePropertyInfo
            With propCustomerLabelName
                .Name = "CustomerLabelName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = ""
                .Description = "This transient property displays the customer label name."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Locked
            End With
            oSchema.Add(propCustomerLabelName)

            ' Another column-less transient string, described as combining the order number and
            ' order line number for display.
            Dim propOrderNumberLineNumber As New StringValuePropertyInfo
            With propOrderNumberLineNumber
                .Name = "OrderNumberLineNumber"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = ""
                .Description = "This transient property displays the order number and order line number."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Locked
            End With
            oSchema.Add(propOrderNumberLineNumber)

            ' Object-valued property typed as ICodeList with no column mapping. It holds the
            ' certification code list rather than a stored field.
            Dim propCertificationCodeList As New ObjectValuePropertyInfo
            With propCertificationCodeList
                .Name = "CertificationCodeList"
                .Type = GetType(ICodeList)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Certification Code List"
                .Description = "This property will return the certification code list."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Locked
            End With
            oSchema.Add(propCertificationCodeList)

            ' Registers the finished schema in the collection's Schemas only after every property,
            ' code and relationship has been added to it.
            Me.Schemas.Add(oSchema)
        End Sub
#End Region

#Region "PropertyDescriptors"
        ''' <summary>
        ''' Shared, so it can be called without a collection instance, for example when setting up
        ''' binding. It returns the item type's property descriptors by resolving the concrete item
        ''' class through App and calling that class's public static PropertyDescriptors by
        ''' reflection. FlattenHierarchy lets an inherited static method count as a match.
        ''' </summary>
        Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim objectType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript))
            ' GetMethod by name alone throws AmbiguousMatchException if more than one public
            ' static method with this name is visible on the item type. It returns Nothing when
            ' there is none.
            Dim methodInfo As System.Reflection.MethodInfo = objectType.GetMethod("PropertyDescriptors", _
                                                System.Reflection.BindingFlags.Static Or _
                                                System.Reflection.BindingFlags.Public Or _
                                                System.Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type offers no such method, the descriptors come from
            ' TypeDescriptor.GetProperties for that type. That gives its ordinary component-model
            ' properties instead of raising an error.
            If methodInfo Is Nothing Then
                'Instead of throwing an error let's find the parent types property descriptors
                Return System.ComponentModel.TypeDescriptor.GetProperties(objectType)
            Else
                ' The method is invoked as static (no target object) with no arguments. CType then
                ' throws InvalidCastException if its result is not a PropertyDescriptorCollection.
                Return CType(methodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
#End Region
    End Class
End Namespace

#End If

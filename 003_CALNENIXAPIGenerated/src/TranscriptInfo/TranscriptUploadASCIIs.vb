' Holds a typed, bindable list of transcript upload ASCII business objects on top of the core
' BusinessObjectCollection. Each constructor hands its arguments to the base class.
' InitializeClass records the list and item interfaces and looks up their concrete types through
' App. InitializeSchema then reads that list interface to describe how each item property maps to
' a column of the TRN_UploadASCII table, with every property marked read-only and SequenceNumber
' as the only key. The typed Item, Add, AddNew, CreateNew, Remove and Fill members cast between
' the item interface and IBusinessObject so callers never handle the untyped base list directly.
Imports CALNENIX.API.Core
Imports CALNENIX.API.TranscriptInfo

Namespace TranscriptInfo

  ''' <summary>
  ''' A collection of Transcript UploadASCII objects
  ''' </summary>
  <System.Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Transcript UploadASCII objects"), System.ComponentModel.ListBindable(True)>
  Public Class TranscriptUploadASCIIs
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements ITranscriptUploadASCIIs

#Region " Constructors "

    ''' <summary>
    ''' TranscriptUploadASCIIs
    ''' </summary>
    Public Sub New()
      ' This default constructor is required and should not be removed. 
    End Sub

    ''' <summary>
    ''' TranscriptUploadASCIIs
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    Public Sub New(OrgId As String, OrgUnitId As String)
      ' Passes the organization and organization unit identifiers to the base unchanged; nothing
      ' in this class reads them back.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' TranscriptUploadASCIIs
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="ParentObject"></param>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
      ' This constructor is required if this collection is contained within another object. 
      ' Do not delete this constructor.  
    End Sub

    ''' <summary>
    ''' TranscriptUploadASCIIs
    ''' </summary>
    ''' <param name="info"></param>
    ''' <param name="context"></param>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      ' This constructor is required for serialization. Do not delete it.
    End Sub

#End Region

#Region " Class Methods " ' Business methods that are implemented at the class level


    ''' <summary>
    ''' Sets up the collection's identity and must run before InitializeSchema, because the schema
    ''' name is taken from _ListInterface, and a Nothing interface there would fail on FullName. A
    ''' blank Name is replaced with the default collection name, while a caller-supplied name is
    ''' kept as given.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      'If no name is provided, set to default collection name here.
      If Name.Length = 0 Then Name = "TranscriptUploadASCIIs"

      'Set the CALNENIX Namespace for this object.
      CALNENIXNamespace = Enumerations.NamespaceEnum.TranscriptInfo

      'Set the interface that defines this object.
      _ListInterface = GetType(ITranscriptUploadASCIIs)
      ' The concrete list and item types are looked up from their interfaces through App rather
      ' than named here, so the class that backs each interface is whatever App maps it to. Each
      ' lookup needs the interface field set on the line before it.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(ITranscriptUploadASCII)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Shared so that binding code can get the item columns without an instance of the collection.
    ''' It resolves the concrete item type the same way InitializeClass does, then looks for a
    ''' public shared PropertyDescriptors method on it. FlattenHierarchy lets the search also find
    ''' that method when it is declared on a base class. When such a method exists, its result is
    ''' returned; otherwise the plain TypeDescriptor properties of the item type are used.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim mi As System.Reflection.MethodInfo
      Dim itemType As System.Type = App.GetAPITypeForInterface(GetType(ITranscriptUploadASCII))
      mi = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If mi Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
      End If
      ' The method is invoked with no target because it is shared, and with no arguments, so it
      ' must take no parameters. Its result must also be a PropertyDescriptorCollection, or the
      ' DirectCast throws.
      Return DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region

#Region " Object Properties "

    ''' <summary>
    ''' Allow array access to the list by returning the appropriately cast object reference.
    ''' </summary>
    Default Public ReadOnly Property Item(nIndex As Integer) As ITranscriptUploadASCII Implements ITranscriptUploadASCIIs.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing. For example, with three items,
        ' index 3 or index -1 both give Nothing, so callers must test the result. And evaluates
        ' both comparisons, which is harmless here because neither has side effects.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), ITranscriptUploadASCII)
        End If
        Return Nothing
      End Get
    End Property

#End Region

#Region " Business Methods "

#Region "  Overloaded Add and New methods"


    ''' <summary>
    ''' Loads the rows that match a single sequence number, the column that the schema marks as the
    ''' only key. Reset comes first so that criteria left from an earlier Fill do not narrow this
    ''' load. The number is stored as text, so 42 becomes "42", and the parameterless base Fill then
    ''' runs with that filter. The filter stays set after the call returns.
    ''' </summary>
    Public Overridable Overloads Sub Fill(SequenceNumber As Long) Implements ITranscriptUploadASCIIs.Fill
      Filter.Reset()
      Filter.Add("SequenceNumber", CStr(SequenceNumber))
      Fill()
    End Sub

    ''' <summary>
    ''' The returned index assumes the base Add appends at the end. For example, adding to a list of
    ''' three items returns 3. An item that does not also implement IBusinessObject fails the cast
    ''' before anything is added.
    ''' </summary>
    Public Overloads Function Add(Item As ITranscriptUploadASCII) As Integer Implements ITranscriptUploadASCIIs.Add
      MyBase.Add(DirectCast(Item, IBusinessObject))
      Return Count - 1
    End Function

    ''' <summary>
    ''' Creation and insertion are done by the base AddNew; this overload only narrows the result to
    ''' the item interface.
    ''' </summary>
    Public Overloads Function AddNew() As ITranscriptUploadASCII Implements ITranscriptUploadASCIIs.AddNew
      Return DirectCast(MyBase.AddNew(), ITranscriptUploadASCII)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this goes through BaseCreateNew, makes no Add call here, and sets
    ''' IsNewObjectFlag explicitly. Callers therefore receive an object already flagged as new,
    ''' whether or not it ever goes into the list.
    ''' </summary>
    Public Function CreateNew() As ITranscriptUploadASCII Implements ITranscriptUploadASCIIs.CreateNew
      Dim retv As IBusinessObject = MyBase.BaseCreateNew()
      retv.IsNewObjectFlag = True
      Return DirectCast(retv, ITranscriptUploadASCII)
    End Function

    ''' <summary>
    ''' The item is cast to IBusinessObject so the base Remove is the overload that runs.
    ''' </summary>
    Public Overloads Sub Remove(Item As ITranscriptUploadASCII) Implements ITranscriptUploadASCIIs.Remove
      MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub

#End Region

#End Region

#Region " Schema "

    ''' <summary>
    ''' Builds one Schema for the items in this collection. Each block maps a property Name to a
    ''' ColumnName in TRN_UploadASCII, with a type, caption, limits and TypeRef. The finished schema
    ''' is registered only at the end, so a partly built schema is never added to Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim Schema As Core.ISchema = New Core.Schema

      ' Depends on InitializeClass having set _ListInterface first.
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Transcript Uploadascii"
      Schema.TableName = "TRN_UploadASCII"
      Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

      ' A new property-info object is created for each property before it is added. Reusing one
      ' instance would add the same reference several times, and each later With block would
      ' overwrite the earlier settings.
      Dim pi As IPropertyInfo

      ' The job id accepts any Long of up to twelve digits, from -999999999999 to 999999999999,
      ' and maps to TRS_JOB_ID.
      pi = New Core.LongValuePropertyInfo()
      With DirectCast(pi, Core.LongValuePropertyInfo)
        .Name = "ReportingJobId"
        .ColumnName = "TRS_JOB_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Reporting Job Id"
        .Description = "This value property displays the reporting job ID."
        .IsValueType = True
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(pi)

      ' The batch id is capped at 10 characters and uses the All capitalization rule, like the
      ' other identifier-style strings in this schema.
      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "UploadBatchId"
        .ColumnName = "UPLOAD_BATCH_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Upload Batch Id"
        .Description = "This value property displays the upload batch ID."
        .IsValueType = True
        .MaxLength = 10
        .Capitalization = Enumerations.CapitalizationRuleEnum.All
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "BATCH_ID"
      End With
      Schema.Add(pi)

      ' Unlike the other string lengths here, the customer id length comes from
      ' ApplicationRuntimeParameters rather than a literal, so the cap follows the runtime
      ' setting. Left padding with the character 0 and an empty prefix is configured alongside it.
      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "MasterCustomerId"
        .ColumnName = "Master_Customer_id"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Master Customer Id"
        .Description = "This value property displays the customer ID."
        .IsValueType = True
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = Enumerations.CapitalizationRuleEnum.All
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = String.Empty
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CUSTOMER_ID"
      End With
      Schema.Add(pi)

      ' The only Integer property; it defaults to 0 and is bounded to -999 through 999.
      pi = New Core.IntegerValuePropertyInfo()
      With DirectCast(pi, Core.IntegerValuePropertyInfo)
        .Name = "SubCustomerId"
        .ColumnName = "sub_customer_id"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Sub Customer Id"
        .Description = "This value property displays the subcustomer ID."
        .IsValueType = True
        .DefaultValue = 0
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "SUB_SEQUENCE"
      End With
      Schema.Add(pi)

      ' Names use the FirstLetterOfEachWord rule rather than All, and are capped at 60 characters.
      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "LastName"
        .ColumnName = "Last_Name"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Last Name"
        .Description = "This value property displays the customer's last name."
        .IsValueType = True
        .MaxLength = 60
        .Capitalization = Enumerations.CapitalizationRuleEnum.FirstLetterOfEachWord
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "LAST_NAME"
      End With
      Schema.Add(pi)

      ' Option1, Option2 and TestVersion share the 8000-character limit with the generic varchar
      ' TypeRef.
      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "Option1"
        .ColumnName = "Option_1"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Option 1"
        .Description = "This value property displays Option 1."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      Schema.Add(pi)

      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "Option2"
        .ColumnName = "Option_2"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Option 2"
        .Description = "This value property displays Option 2."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      Schema.Add(pi)

      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "SubProgram"
        .ColumnName = "Sub_Program"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Sub Program"
        .Description = "This value property displays the sub-program."
        .IsValueType = True
        .MaxLength = 24
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      Schema.Add(pi)

      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "ParentProduct"
        .ColumnName = "Parent_Product"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Parent Product"
        .Description = "This value property displays the parent product."
        .IsValueType = True
        .MaxLength = 24
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "PRODUCT_CODE"
      End With
      Schema.Add(pi)

      ' The bounds allow eight integer digits and two decimal places, from -99999999.99 to
      ' 99999999.99.
      pi = New Core.DecimalValuePropertyInfo()
      With DirectCast(pi, Core.DecimalValuePropertyInfo)
        .Name = "CECredits"
        .ColumnName = "CE_Credits"
        .Type = GetType(Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "CE Credits"
        .Description = "This value property displays the CE credits."
        .IsValueType = True
        .MinValue = -99999999.99D
        .MaxValue = 99999999.99D
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CE_CREDIT"
      End With
      Schema.Add(pi)

      ' Date properties in this schema set no minimum or maximum, unlike the numeric ones.
      pi = New Core.DateValuePropertyInfo()
      With DirectCast(pi, Core.DateValuePropertyInfo)
        .Name = "CECreditDate"
        .ColumnName = "ce_credit_date"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "CE Credit Date"
        .Description = "This value property displays the date the CE credit was given."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      Schema.Add(pi)

      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "Result"
        .ColumnName = "Result"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Result"
        .Description = "This value property displays the result."
        .IsValueType = True
        .MaxLength = 5
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      Schema.Add(pi)

      ' A Boolean property tied to the YES_NO TypeRef.
      pi = New Core.BooleanValuePropertyInfo()
      With DirectCast(pi, Core.BooleanValuePropertyInfo)
        .Name = "AttendanceFlag"
        .ColumnName = "Attendance_Flag"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Attendance Flag"
        .Description = "This value property allows for the setting of the Attendance flag."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "YES_NO"
      End With
      Schema.Add(pi)

      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "TestVersion"
        .ColumnName = "Test_Version"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Test Version"
        .Description = "This value property displays the version of test being given."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      Schema.Add(pi)

      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "ErrorDescription"
        .ColumnName = "error_description"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Error Description"
        .Description = "This value property gives an error description."
        .IsValueType = True
        .MaxLength = 400
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      Schema.Add(pi)

      ' AddedBy, AddedOn, ChangedBy and ChangedOn map to the ADDOPER, ADDDATE, MODOPER and MODDATE
      ' columns. The two user fields are capped at 20 characters and use the All capitalization
      ' rule.
      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.All
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      Schema.Add(pi)

      pi = New Core.DateValuePropertyInfo()
      With DirectCast(pi, Core.DateValuePropertyInfo)
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Added On"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      Schema.Add(pi)

      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Changed By"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.All
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      Schema.Add(pi)

      pi = New Core.DateValuePropertyInfo()
      With DirectCast(pi, Core.DateValuePropertyInfo)
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      Schema.Add(pi)

      ' ConcurrencyId is the only property in this schema marked IsRequired. It defaults to 0 and
      ' shares the twelve-digit range of ReportingJobId.
      pi = New Core.LongValuePropertyInfo()
      With DirectCast(pi, Core.LongValuePropertyInfo)
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(pi)

      ' ProgramLinkedCode, ProgramId, GradeCode and CECreditTypeCode all use the CODE_CODE
      ' TypeRef, the All capitalization rule and a 24-character limit. ProgramId and
      ' CECreditTypeCode are also the two join values for ProgramCEInfo below.
      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "ProgramLinkedCode"
        .ColumnName = "PROGRAM_LINKED_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Program Linked Code"
        .Description = "This value property displays the program linked code."
        .IsValueType = True
        .MaxLength = 24
        .Capitalization = Enumerations.CapitalizationRuleEnum.All
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CODE_CODE"
      End With
      Schema.Add(pi)

      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "ProgramId"
        .ColumnName = "PROGRAM_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Program Id"
        .Description = "This value property displays the program ID."
        .IsValueType = True
        .MaxLength = 24
        .Capitalization = Enumerations.CapitalizationRuleEnum.All
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CODE_CODE"
      End With
      Schema.Add(pi)

      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "GradeCode"
        .ColumnName = "GRADE_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Grade"
        .Description = "This value property displays the grade."
        .IsValueType = True
        .MaxLength = 24
        .Capitalization = Enumerations.CapitalizationRuleEnum.All
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CODE_CODE"
      End With
      Schema.Add(pi)

      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "CECreditTypeCode"
        .ColumnName = "CE_CREDIT_TYPE_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "CE Credit Type"
        .Description = "This value property displays the CE credit type."
        .IsValueType = True
        .MaxLength = 24
        .Capitalization = Enumerations.CapitalizationRuleEnum.All
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "CODE_CODE"
      End With
      Schema.Add(pi)

      ' KeyPosition 1 appears on no other property, so SequenceNumber alone identifies a row. It
      ' is also the value that Fill filters on. Its range is 0 to 99999, and its caption is left
      ' empty.
      pi = New Core.LongValuePropertyInfo()
      With DirectCast(pi, Core.LongValuePropertyInfo)
        .Name = "SequenceNumber"
        .ColumnName = "SEQUENCE_NO"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = String.Empty
        .Description = "This value property displays the sequence number."
        .IsValueType = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 99999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "int"
      End With
      Schema.Add(pi)

      ' OrganizationId and OrganizationUnitId set no MaxLength, unlike the other string properties
      ' here.
      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Organization Id"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .Capitalization = Enumerations.CapitalizationRuleEnum.All
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      Schema.Add(pi)

      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .Capitalization = Enumerations.CapitalizationRuleEnum.All
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      Schema.Add(pi)

      pi = New Core.StringValuePropertyInfo()
      With DirectCast(pi, Core.StringValuePropertyInfo)
        .Name = "AdHocActivityDescription"
        .ColumnName = "AD_HOC_ACTIVITY_DESCR"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Ad-Hoc Activity"
        .Description = "This value property displays a description of the Ad Hoc activity."
        .IsValueType = True
        .MaxLength = 50
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      Schema.Add(pi)

      ' PassFailCode is typed as AppCode instead of a plain string. Its two parameters select the
      ' TRN subsystem and the PASS_FAIL code type.
      pi = New Core.CodePropertyInfo()
      With DirectCast(pi, Core.CodePropertyInfo)
        .Name = "PassFailCode"
        .ColumnName = "PASS_FAIL_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Pass Fail"
        .Description = "This code property displays the Pass Fail code."
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .Parameters.Add(New Core.CodeParameter("Subsystem", "TRN", False))
        .Parameters.Add(New Core.CodeParameter("Type", "PASS_FAIL", False))
      End With
      Schema.Add(pi)

      ' ProgramCEInfo has no ColumnName, so it is not read from this table. It is a related
      ' ITranscriptProgramCEs list, matched on the item's ProgramId and CECreditTypeCode against
      ' the same-named properties of the target. Both pairs are flagged with
      ' ValuePropogationFlags.Both.
      pi = New Core.ListPropertyInfo()
      With DirectCast(pi, Core.ListPropertyInfo)
        .Name = "ProgramCEInfo"
        .Type = GetType(ITranscriptProgramCE)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = String.Empty
        .Description = "This list property displays the transcript program CE credits information for the selected program."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(ITranscriptProgramCEs)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New Core.RelationshipPair("ProgramId", "ProgramId", True, Enumerations.ValuePropogationFlags.Both))
        .Relationship.Add(New Core.RelationshipPair("CECreditTypeCode", "CECreditTypeCode", True, Enumerations.ValuePropogationFlags.Both))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneTo_Many
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      End With
      Schema.Add(pi)

      ' Added only after every property has been attached, so the registered schema is complete
      ' when anything reads it.
      Schemas.Add(Schema)

    End Sub

#End Region

  End Class

End Namespace

' Defines a typed collection of certification customer related document records, along with the
' schema that maps each record's properties to columns of the CRT_CUS_CERTIFICATION_RELATED_DOC
' table. InitializeClass resolves the list and item types through App. InitializeSchema then
' builds one schema named after the list interface, so class setup must happen before the schema
' is built. The seven-argument Fill turns a full seven-part key into named filter entries and then
' calls the base Fill. The other public members wrap untyped base members in typed signatures.
' Option Strict On is why every conversion to the item interface or to a filter string is written
' out with CType or CStr.
Option Strict On
Option Explicit On
Option Infer Off

Imports CALNENIX.API.Core
Imports CALNENIX.API.CertificationInfo
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared.Utility


Namespace CertificationInfo

''' <summary>
''' A collection of Certification Customer Certification Related Document objects
''' </summary>
''' <remarks>This object contains related documents for a certification and customer.</remarks>
<Serializable(), Bindable(true), ComponentModel.Description("A collection of Certification Customer Certification Related Document objects"), ComponentModel.ListBindable(True)> Public Class CertificationCustomerCertificationRelatedDocuments
  Inherits BusinessObjectCollection
  Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCertificationRelatedDocuments

#Region "    Constructors    "
  ''' <summary>
  ''' Each constructor only forwards its arguments to the matching BusinessObjectCollection
  ''' constructor and adds no setup of its own here.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Scopes the collection to an organization and organization unit, handed to the base unchanged;
  ''' these values are not checked against the schema's OrganizationId and OrganizationUnitId limits
  ''' here.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub


  ''' <summary>
  ''' Creates the collection with a name and a parent business object, both passed to the base;
  ''' InitializeClass only assigns its default name when Name is still empty, so a name already set
  ''' is left alone.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Has the constructor signature that .NET serialization uses to rebuild ISerializable objects;
  ''' all reading of the stored state is left to the base constructor.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  
#End Region

#Region "    Private Methods    "

  ''' <summary>
  ''' Sets the collection's identity: a default name, the CertificationInfo namespace, and the list
  ''' and item types. Each type is looked up from its interface through App.GetAPITypeForInterface
  ''' rather than named directly, so the concrete classes are whatever App maps those interfaces to.
  ''' </summary>
  Protected Overrides Sub InitializeClass()

    If Me.Name.Length = 0 Then
      Me.Name = "CertificationCustomerCertificationRelatedDocuments"
    End If

    Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CertificationInfo

    ' _ListInterface has to be set before InitializeSchema runs, because the schema takes its Name
    ' from _ListInterface.FullName and that call fails on Nothing.
    _ListInterface = GetType(ICertificationCustomerCertificationRelatedDocuments)
    _ListType = App.GetAPITypeForInterface(_ListInterface)

    ' The item interface set here is the one that Item, AddNew and CreateNew cast to; the Shared
    ' PropertyDescriptors resolves the same interface again itself because it cannot read these
    ' instance fields.
    _ItemInterface = GetType(ICertificationCustomerCertificationRelatedDocument)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)

  End Sub

#End Region

#Region "    Public Interface    "

  ''' <summary>
  ''' Typed indexer that hides the base Item. Out-of-range indexes return Nothing instead of
  ''' throwing: with three items, indexes 0 to 2 return a document, while 3 or -1 return Nothing, so
  ''' callers must check the result. And does not short-circuit, so both comparisons are always
  ''' evaluated.
  ''' </summary>
  Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As ICertificationCustomerCertificationRelatedDocument
     Get
           If (nIndex >= 0) And (nIndex < Items.Count) Then
             ' CType succeeds only when the stored object implements
             ' ICertificationCustomerCertificationRelatedDocument and throws InvalidCastException
             ' otherwise; Option Strict requires this explicit cast.
             Return CType(MyBase.Item(nIndex), ICertificationCustomerCertificationRelatedDocument)
           Else
             Return Nothing
           End If
     End Get
   End Property

  ''' <summary>
  ''' Loads the collection for one exact record key. The seven parameters are the seven key columns
  ''' numbered 1 to 7 by KeyPosition in InitializeSchema, so a change to the key must be made in
  ''' both places. The argument order differs from key order, which is fine because filters are
  ''' added by name.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal CertificationCustomerRelatedDocumentId As Date, ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal CertificationCode As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ApplicationDate As Date) 
    ' Reset clears criteria left from an earlier Fill, so only the seven entries added below apply
    ' and a second call on the same collection cannot carry over an old key.
    Me.Filter.Reset()
    ' Filter values are strings, so dates and numbers go through CStr, which formats a Date using
    ' the current culture; a SubCustomerId of 5, for example, becomes "5". The filter names are
    ' schema property names, not column names.
    Me.Filter.Add("CertificationCustomerRelatedDocumentId", CStr(CertificationCustomerRelatedDocumentId))
    Me.Filter.Add("OrganizationId", OrganizationId)
    Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
    Me.Filter.Add("CertificationCode", CertificationCode)
    Me.Filter.Add("MasterCustomerId", MasterCustomerId)
    Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))
    Me.Filter.Add("ApplicationDate", CStr(ApplicationDate))
    ' The parameterless Fill runs only after all seven entries are in place, so it sees the
    ' complete key.
    Me.Fill()
  End Sub

  ''' <summary>
  ''' Returns Count - 1 after the base Add as the new item's index: with two items already present
  ''' the count becomes 3 and 2 is returned. That value is the item's position only if the base Add
  ''' appends at the end.
  ''' </summary>
  Public Overloads Function Add(ByVal Item As ICertificationCustomerCertificationRelatedDocument) As Integer 
      MyBase.Add(Item)
      Return Me.Count-1
  End Function

  ''' <summary>
  ''' Returns the base AddNew result cast to the item interface; how the item is created, and
  ''' whether it joins the collection, is decided by the base.
  ''' </summary>
  Public Overloads Function AddNew() As ICertificationCustomerCertificationRelatedDocument
    Return CType(MyBase.AddNew(), ICertificationCustomerCertificationRelatedDocument)
  End Function

  ''' <summary>
  ''' Builds an item through BaseCreateNew and sets IsNewObjectFlag to True on it before returning
  ''' it, which is the only state this method adds; AddNew in this class does not set the flag
  ''' itself.
  ''' </summary>
  Public Overloads Function CreateNew() As ICertificationCustomerCertificationRelatedDocument
    Dim BaseObject As IBusinessObject
    BaseObject = BaseCreateNew()
    BaseObject.IsNewObjectFlag = True 
    Return CType(BaseObject, ICertificationCustomerCertificationRelatedDocument)
  End Function

  ''' <summary>
  ''' Typed overload that forwards to the base Remove; accepting only this item interface makes the
  ''' compiler reject other object types.
  ''' </summary>
  Public Overloads Sub Remove(ByVal Item As ICertificationCustomerCertificationRelatedDocument)
      MyBase.Remove(Item)
  End Sub

#End Region

#Region "    Schema    "

  ''' <summary>
  ''' Describes every persisted property of an item: its column, type, caption, key position,
  ''' whether it is required, its length or range limits, and its lookup parameters. All of these
  ''' are gathered into one Schema that is added to Schemas at the end. The method depends on
  ''' InitializeClass having already set _ListInterface.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()

    ' Initialize the schema for the object

    Dim piSchema As ISchema
    Dim piBooleanValuePropertyInfo As BooleanValuePropertyInfo
    Dim piStringValuePropertyInfo As StringValuePropertyInfo
    Dim piDateValuePropertyInfo As DateValuePropertyInfo
    Dim piCodePropertyInfo As CodePropertyInfo
    Dim piLongValuePropertyInfo As LongValuePropertyInfo
    Dim piIntegerValuePropertyInfo As IntegerValuePropertyInfo
    
    ' Initialize the schema information
    piSchema = New Schema

    piSchema.Name = _ListInterface.FullName

    piSchema.ItemCaption = "Certification Customer Certification Related Document"
                              
    ' TableName, together with the ColumnName on each property below, ties property names to
    ' database names; the filter entries built in Fill use the property names.
    piSchema.TableName = "CRT_CUS_CERTIFICATION_RELATED_DOC"
    piSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
     
    ' Create a 'CertificationCustomerRelatedDocumentId' ValuePropertyInfo object
        piDateValuePropertyInfo = New DateValuePropertyInfo
        With piDateValuePropertyInfo

            .Name = "CertificationCustomerRelatedDocumentId"
            .ColumnName = "CRT_CUS_RELATED_DOC_ID"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Certification Customer Related Document Id"
            .Description = "This value property displays the certification document as it relates to the customer."
            .IsValueType = True
            .IsRequired = True
            ' This Date-typed id is key position 7, the last of the seven key columns, even though
            ' Fill takes it as its first argument.
            .KeyPosition = 7
            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "datetime"           

        End With
        ' The same variables are reused for every property of a given kind, so each object is
        ' added to the schema right after its With block, before the variable is replaced.
        piSchema.Add(piDateValuePropertyInfo) 

    ' Create a 'OrganizationId' ValuePropertyInfo object
        piStringValuePropertyInfo = New StringValuePropertyInfo
        With piStringValuePropertyInfo

            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization Id"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' Marks the column as read-only on update of an existing row, as the other identifying
            ' columns below also do.
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
                                                
            ' Organization ids are limited to 8 characters and carry the uppercase capitalization
            ' rule; OrganizationUnitId below uses the same limits.
            .MaxLength = 8
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase

            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "ORG"           

        End With
        piSchema.Add(piStringValuePropertyInfo) 

    ' Create a 'OrganizationUnitId' ValuePropertyInfo object
        piStringValuePropertyInfo = New StringValuePropertyInfo
        With piStringValuePropertyInfo

            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization Unit Id"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
                                                
            .MaxLength = 8
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase

            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "ORG"           

        End With
        piSchema.Add(piStringValuePropertyInfo) 

    ' Create a 'MasterCustomerId' ValuePropertyInfo object
        piStringValuePropertyInfo = New StringValuePropertyInfo
        With piStringValuePropertyInfo

            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Master Customer Id"
            .Description = "This value property displays the master customer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 4
                                                
            ' The maximum length comes from a runtime parameter read once, when this schema is
            ' built; CInt is required by Option Strict and fails if that value cannot be converted
            ' to an Integer.
            .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            ' Customer ids are padded on the left with the character 0 and get an empty prefix.
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""

            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "CUSTOMER_ID"           

        End With
        piSchema.Add(piStringValuePropertyInfo) 

    ' Create a 'SubCustomerId' ValuePropertyInfo object
        piIntegerValuePropertyInfo = New IntegerValuePropertyInfo
        With piIntegerValuePropertyInfo

            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Sub Customer Id"
            .Description = "This value property displays the subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 5

            ' Sub customer ids are bounded by -999 and 999, so a value such as 1000 falls outside
            ' the range.
            .MinValue = -999
            .MaxValue = 999

            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "SUB_SEQUENCE"           

        End With
        piSchema.Add(piIntegerValuePropertyInfo) 

    ' Create a 'ApplicationDate' ValuePropertyInfo object
        piDateValuePropertyInfo = New DateValuePropertyInfo
        With piDateValuePropertyInfo

            .Name = "ApplicationDate"
            .ColumnName = "APPLICATION_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Application Date"
            .Description = "This value property displays the application date."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 6
            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "datetime"           

        End With
        piSchema.Add(piDateValuePropertyInfo) 

    ' Create a 'DocumentFileName' ValuePropertyInfo object
        piStringValuePropertyInfo = New StringValuePropertyInfo
        With piStringValuePropertyInfo

            .Name = "DocumentFileName"
            .ColumnName = "DOCUMENT_FILE_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Document File Name"
            .Description = "This value property displays the file name of the document."
            .IsValueType = True
            .IsRequired = True
                                    
            ' The file name is limited to 40 characters, while the full location in
            ' RelatedDocumentFilepath may be up to 8000 characters.
            .MaxLength = 40

            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "FILE_NAME"           

        End With
        piSchema.Add(piStringValuePropertyInfo) 

    ' Create a 'Description' ValuePropertyInfo object
        piStringValuePropertyInfo = New StringValuePropertyInfo
        With piStringValuePropertyInfo

            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Description"
            .Description = "This value property displays the description."
            .IsValueType = True
            .IsRequired = True
                                    
            .MaxLength = 50

            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "MEDIUM_DESCRIPTION"           

        End With
        piSchema.Add(piStringValuePropertyInfo) 

    ' Create a 'DocumentationUploadDate' ValuePropertyInfo object
        piDateValuePropertyInfo = New DateValuePropertyInfo
        With piDateValuePropertyInfo

            .Name = "DocumentationUploadDate"
            .ColumnName = "DOCUMENTATION_UPLOAD_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Documentation Upload Date"
            .Description = "This value property displays the date to upload the documentation."
            .IsValueType = True
            .IsRequired = True
             ' The default is computed once, when this method runs, as the App server date
             ' truncated to midnight; it is not recomputed for each new item.
             .DefaultValue = App.ServerDateTime.Date
            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "datetime"           

        End With
        piSchema.Add(piDateValuePropertyInfo) 

    ' Create a 'ActiveFlag' ValuePropertyInfo object
        piBooleanValuePropertyInfo = New BooleanValuePropertyInfo
        With piBooleanValuePropertyInfo

            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Active Flag"
            .Description = "This value property displays whether document is active."
            .IsValueType = True
              
            ' ActiveFlag is the one value property here with a default but no IsRequired; its
            ' default is True.
            .DefaultValue = True 
            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "YES_NO"           

        End With
        piSchema.Add(piBooleanValuePropertyInfo) 

    ' Create a 'Comments' ValuePropertyInfo object
        piStringValuePropertyInfo = New StringValuePropertyInfo
        With piStringValuePropertyInfo

            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Comments"
            .Description = "This value property displays the user comments."
            .IsValueType = True
                                    
            ' Comments is optional and allows up to 255 characters.
            .MaxLength = 255

            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "COMMENTS_MEDIUM"           

        End With
        piSchema.Add(piStringValuePropertyInfo) 

    ' Create a 'RelatedDocumentFilepath' ValuePropertyInfo object
        piStringValuePropertyInfo = New StringValuePropertyInfo
        With piStringValuePropertyInfo

            .Name = "RelatedDocumentFilepath"
            .ColumnName = "RELATED_DOC_FILEPATH"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Related Document Filepath"
            .Description = "This value property displays the related document filepath."
            .IsValueType = True
            .IsRequired = True
                                    
            .MaxLength = 8000

            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "varchar"           

        End With
        piSchema.Add(piStringValuePropertyInfo) 

    ' Create a 'AddedBy' ValuePropertyInfo object
        piStringValuePropertyInfo = New StringValuePropertyInfo
        With piStringValuePropertyInfo

            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            ' AddedBy is required, unlike ChangedBy below; both are uppercased and limited to 20
            ' characters.
            .IsRequired = True
                                    
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase

            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "USER_ID"           

        End With
        piSchema.Add(piStringValuePropertyInfo) 

    ' Create a 'AddedOn' ValuePropertyInfo object
        piDateValuePropertyInfo = New DateValuePropertyInfo
        With piDateValuePropertyInfo

            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added On"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .IsRequired = True
             ' AddedOn defaults to the local machine's date, not the App server time used by
             ' DocumentationUploadDate; Date.Today has no time part, so .Date changes nothing.
             ' Like the other defaults, the value is fixed when the schema is built.
             .DefaultValue = Date.Today.Date
            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "datetime"           

        End With
        piSchema.Add(piDateValuePropertyInfo) 

    ' Create a 'ChangedBy' ValuePropertyInfo object
        piStringValuePropertyInfo = New StringValuePropertyInfo
        With piStringValuePropertyInfo

            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Changed By"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
                                    
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase

            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "USER_ID"           

        End With
        piSchema.Add(piStringValuePropertyInfo) 

    ' Create a 'ChangedOn' ValuePropertyInfo object
        piDateValuePropertyInfo = New DateValuePropertyInfo
        With piDateValuePropertyInfo

            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            ' ChangedOn sets neither IsRequired nor a default, unlike AddedOn.
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "datetime"           

        End With
        piSchema.Add(piDateValuePropertyInfo) 

    ' Create a 'ConcurrencyId' ValuePropertyInfo object
        piLongValuePropertyInfo = New LongValuePropertyInfo
        With piLongValuePropertyInfo

            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
             ' ConcurrencyId starts at 0. Its bounds of plus or minus 999999999999 exceed the
             ' Integer range, which is why it uses LongValuePropertyInfo and GetType(Long).
             .DefaultValue = 0
 
            .MinValue = -999999999999
            .MaxValue = 999999999999

            .AccessModifier = AccessModifiers.Private 
            .TypeRef = "CONCURRENCY_ID"           

        End With
        piSchema.Add(piLongValuePropertyInfo) 

    ' Create a 'CertificationCode' CodePropertyInfo object
        piCodePropertyInfo = New CodePropertyInfo
        With piCodePropertyInfo

            ' CertificationCode is key position 3 and is typed as CertificationCode rather than
            ' AppCode; its lookup is narrowed by the Type parameter CERTIFICATION.
            .Name = "CertificationCode"
            .ColumnName = "CERTIFICATION_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(CertificationCode)
            .Caption = "Certification Code"
            .Description = "This code property displays the Certification code."
            .KeyPosition = 3
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.Private 
            .Parameters.Add(New CodeParameter("Type","CERTIFICATION", False))

        End With
        piSchema.Add(piCodePropertyInfo) 

    ' Create a 'DocumentTypeCode' CodePropertyInfo object
        piCodePropertyInfo = New CodePropertyInfo
        With piCodePropertyInfo

            ' DocumentTypeCode uses AppCode with Type DOCUMENT_TYPE under subsystem CRT, and is
            ' the only code property here not marked required.
            .Name = "DocumentTypeCode"
            .ColumnName = "DOCUMENT_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Document Type Code"
            .Description = "This code property displays the Document Type code."
            .AccessModifier = AccessModifiers.Private 
            .Parameters.Add(New CodeParameter("Type","DOCUMENT_TYPE", False))
            .Parameters.Add(New CodeParameter("Subsystem","CRT", False))

        End With
        piSchema.Add(piCodePropertyInfo) 

    ' Create a 'FileTypeCode' CodePropertyInfo object
        piCodePropertyInfo = New CodePropertyInfo
        With piCodePropertyInfo

            ' FileTypeCode uses the same AppCode type, but with Type FILE_TYPE under subsystem
            ' APP, and it is required.
            .Name = "FileTypeCode"
            .ColumnName = "FILE_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "File Type Code"
            .Description = "This code property displays the File Type code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.Private 
            .Parameters.Add(New CodeParameter("Type","FILE_TYPE", False))
            .Parameters.Add(New CodeParameter("Subsystem","APP", False))

        End With
        piSchema.Add(piCodePropertyInfo) 

    ' Add the schema to the collection
    Me.Schemas.Add(piSchema)

  End Sub

#End Region

#Region "    Property Descriptors    "

  ''' <summary>
  ''' Shared replacement for the base PropertyDescriptors that describes the item type rather than
  ''' the list. It resolves the concrete item class from the interface through App, then calls that
  ''' class's public static PropertyDescriptors method if one exists, including one inherited from a
  ''' base class because of FlattenHierarchy. Otherwise it falls back to
  ''' TypeDescriptor.GetProperties for the type.
  ''' </summary>
  Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim t As System.Type = App.GetAPITypeForInterface(GetType(ICertificationCustomerCertificationRelatedDocument))
    ' GetMethod without parameter types matches by name alone, so two public static overloads of
    ' PropertyDescriptors on the item class would make it throw AmbiguousMatchException.
    Dim method As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public)
    If method Is Nothing Then
      Return TypeDescriptor.GetProperties(t)
    Else
      ' Both Invoke arguments are Nothing because the method found is static and takes no
      ' parameters; the result is cast back with CType under Option Strict.
      Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End If
  End Function


#End Region

End Class 

End Namespace

' Serves as the typed collection for transcript exam CE items. InitializeClass resolves the list
' and item types from their interfaces through App.GetAPITypeForInterface. InitializeSchema then
' maps each item property to a column of table TRN_EXAM_CE, so it depends on InitializeClass
' having already set _ListInterface. The typed Item, Add, AddNew, CreateNew and Remove members
' wrap the base collection and cast to ITranscriptExamCE. Fill loads rows by writing the four key
' columns into the shared Filter before calling the base Fill.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core

Namespace TranscriptInfo
<Serializable()> <ListBindable(True)> <Bindable(True)> _
<Description("A collection of Transcript Exam CE objects")> _
Public Class TranscriptExamCEs
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCEs

#Region " Class Setup Data "

#Region " Base Class Shadowed Properties "

#End Region

#Region " Base Class Method Overiders "

    ''' <summary>
    ''' Sets up the name, namespace and the interface/type pairs that the rest of the class reads. A
    ''' name that is already non-empty is kept, and only an empty name receives the default
    ''' "TranscriptExamCEs".
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        'Set the base list class name
        If Me.Name.Length = 0 Then Me.Name = "TranscriptExamCEs"
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.TranscriptInfo
        'These two types are used by the main container to
        'implement a grid for this object.
        Me._ListInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExamCEs)
        ' The concrete list type is looked up from the interface mapping rather than named
        ' directly, so a type registered for ITranscriptExamCEs is used even if it is not this
        ' class.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)

        Me._ItemInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExamCE)
        ' The item type is resolved the same way, and PropertyDescriptors below relies on this
        ' same mapping for the item interface.
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

#End Region

#End Region

#Region " Constructors "

    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Passes the organization and unit IDs straight to the base constructor, with no checks here.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

        MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Passes a name to the base; InitializeClass keeps it only when it is non-empty at that point.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

        MyBase.New(Name, ParentObject)

    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        MyBase.New(info, context)

    End Sub

#End Region

#Region " Public Members "

    ''' <summary>
    ''' Shadows the base indexer to return the typed interface.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptExamCE Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCEs.Item
        Get
            ' Out-of-range indexes return Nothing instead of raising an error. For example, with
            ' three items, index 3 or -1 yields Nothing, while index 2 returns the last item.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.TranscriptInfo.ITranscriptExamCE)
            End If
            Return Nothing
        End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ExamCode As String, ByVal CECreditTypeCode As String) Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCEs.Fill

        ' Clearing first stops conditions from an earlier Fill call from piling up with the new
        ' ones.
        Filter.Reset()
        ' The four filter names match schema properties with KeyPosition 1 to 4, so a call that
        ' supplies all four targets one composite key.
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("ExamCode", ExamCode)
        Filter.Add("CECreditTypeCode", CECreditTypeCode)

        ' The parameterless base Fill runs with the filter just built.
        Fill()

    End Sub

    Public Overloads Function Add(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptExamCE) As Integer Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCEs.Add

        MyBase.Add(Item)

        ' The returned index assumes the base appended the item at the end. For example, adding to
        ' a list of two gives Count 3 and returns 2.
        Return Me.Count - 1

    End Function

    Public Overloads Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptExamCE Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCEs.AddNew

        Return CType(MyBase.AddNew(), CALNENIX.API.TranscriptInfo.ITranscriptExamCE)

    End Function

    Public Overloads Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptExamCE Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCEs.CreateNew

        ' Unlike AddNew, this path goes through BaseCreateNew and then flags the object itself.
        Dim item As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()

        ' Marks the object as new before it is handed back, so callers get an item already flagged
        ' as unsaved.
        item.IsNewObjectFlag = True

        Return CType(item, CALNENIX.API.TranscriptInfo.ITranscriptExamCE)

    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptExamCE) Implements CALNENIX.API.TranscriptInfo.ITranscriptExamCEs.Remove

        MyBase.Remove(Item)

    End Sub

#End Region

#Region " Protected and Private members "

    ''' <summary>
    ''' Builds the single schema for this collection. Each PropertyInfo Name must match the string
    ''' key that TranscriptExamCE passes to Getter and Setter, such as "CECredits".
    ''' </summary>
    Protected Overrides Sub InitializeSchema()


        Dim oSchema As CALNENIX.API.Core.ISchema
        oSchema = New CALNENIX.API.Core.Schema()
        ' Reads _ListInterface, so InitializeClass must already have run or this line fails on
        ' Nothing.
        oSchema.Name = Me._ListInterface.FullName
        oSchema.ItemCaption = "Transcript Exam CE"
        oSchema.TableName = "TRN_EXAM_CE"
        oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        '-----------------------------------------
        'Add the 'OrganizationId' PropertyInfo
        'begin property OrganizationId

        Dim pi As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo

        With pi
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Organization Id"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' Key positions 1 to 4 (OrganizationId, OrganizationUnitId, ExamCode,
            ' CECreditTypeCode) form the composite key, in the same order Fill filters on.
            .KeyPosition = 1
            .MaxLength = 8
            ' The organization IDs are limited to 8 characters and marked for uppercase.
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With

        oSchema.Add(pi)
        'end property OrganizationId

        '-----------------------------------------
        'Add the 'OrganizationUnitId' PropertyInfo
        'begin property OrganizationUnitId

        pi = New Core.StringValuePropertyInfo

        With pi
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Organization Unit Id"
            .Description = "This value propety displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With

        oSchema.Add(pi)
        'end property OrganizationUnitId

        '-----------------------------------------
        'Add the 'CECredits' PropertyInfo
        'begin property CECredits

        Dim piNumDecimal As Core.DecimalValuePropertyInfo
        piNumDecimal = New CALNENIX.API.Core.DecimalValuePropertyInfo
        With piNumDecimal
            .Name = "CECredits"
            .ColumnName = "CE_CREDITS"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "CE Credits"
            .Description = "This value property displays the CE credits."
            .IsValueType = True
            .IsRequired = True
            ' Credits default to 0 and must lie in plus or minus 99999999.99, which allows eight
            ' integer digits and two decimals.
            .DefaultValue = 0
            .MinValue = -99999999.99D
            .MaxValue = 99999999.99D
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CE_CREDIT"
        End With

        oSchema.Add(piNumDecimal)
        'end property CECredits

        '-----------------------------------------
        'Add the 'AddedBy' PropertyInfo
        'begin property AddedBy

        pi = New Core.StringValuePropertyInfo

        With pi
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            ' Operator names are capped at 20 characters. AddedBy is required, while ChangedBy
            ' below is not.
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With

        oSchema.Add(pi)
        'end property AddedBy

        '-----------------------------------------
        'Add the 'AddedOn' PropertyInfo
        'begin property AddedOn

        Dim piDate As Core.DateValuePropertyInfo = New Core.DateValuePropertyInfo

        With piDate
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added On"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            ' Date.Today is evaluated when the schema is built, so the default is that day's date,
            ' not the day a record is created.
            .DefaultValue = Date.Today.Date
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With

        oSchema.Add(piDate)
        'end property AddedOn

        '-----------------------------------------
        'Add the 'ChangedBy' PropertyInfo
        'begin property ChangedBy

        pi = New Core.StringValuePropertyInfo

        ' IsRequired is not set here, unlike AddedBy, so ChangedBy may stay empty on a record that
        ' has never been modified.
        With pi
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Changed By"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With

        oSchema.Add(pi)
        'end property ChangedBy

        '-----------------------------------------
        'Add the 'ChangedOn' PropertyInfo
        'begin property ChangedOn

        piDate = New Core.DateValuePropertyInfo

        With piDate
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            ' ChangedOn has no DefaultValue and is not marked required, unlike AddedOn.
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With

        oSchema.Add(piDate)
        'end property ChangedOn

        '-----------------------------------------
        'Add the 'ConcurrencyId' PropertyInfo
        'begin property ConcurrencyId

        Dim piNumLong As Core.LongValuePropertyInfo
        piNumLong = New CALNENIX.API.Core.LongValuePropertyInfo
        With piNumLong
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            ' The twelve-digit literals are converted to Long so the limits are plus or minus
            ' 999999999999, with a default of 0.
            .MinValue = CType(-999999999999, Long)
            .MaxValue = CType(999999999999, Long)
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With

        oSchema.Add(piNumLong)
        'end property ConcurrencyId

        '-----------------------------------------
        'Add the 'ExamCode' PropertyInfo
        'begin property ExamCode

        Dim piCode As Core.CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo

        With piCode
            .Name = "ExamCode"
            .ColumnName = "EXAM_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            ' Code properties are typed as AppCode. The item class exposes them as ICode, plus a
            ' string form through the ExamCodeString setter.
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Exam Code"
            .Description = "This code property displays the Exam code."
            .KeyPosition = 3
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            ' Code parameters are name/value pairs. ExamCode gets only Type=EXAM, while
            ' CECreditTypeCode below also gets Subsystem=TRN.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "EXAM", False))
        End With

        oSchema.Add(piCode)
        'end property ExamCode

        '-----------------------------------------
        'Add the 'CECreditTypeCode' PropertyInfo
        'begin property CECreditTypeCode

        piCode = New CALNENIX.API.Core.CodePropertyInfo

        With piCode
            .Name = "CECreditTypeCode"
            .ColumnName = "CE_CREDIT_TYPE_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "CE Credit Type Code"
            .Description = "This code property displays the CE Credit Type code."
            .KeyPosition = 4
            .IsRequired = True
            ' CECreditTypeCode is flagged read-only on update even though it is part of the key,
            ' while ExamCode, also a key, has no such flag.
            .IsReadOnly.OnUpdate = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CE_CREDIT_TYPE", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "TRN", False))
        End With

        oSchema.Add(piCode)
        'end property CECreditTypeCode


        Me.Schemas.Add(oSchema)

    End Sub

#End Region

#Region " Shared members "

    ''' <summary>
    ''' Delegates to the shared PropertyDescriptors of the mapped item type via reflection. For
    ''' TranscriptExamCE, that returns the bindable properties sorted into its ten-name order.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim interfaceType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptExamCE))
        ' FlattenHierarchy together with Static lets the lookup also find a public shared method
        ' inherited from a base class of the mapped type.
        Dim pi As System.Reflection.MethodInfo = interfaceType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)

        If pi Is Nothing Then
            ' Fallback when the mapped type has no such method: TypeDescriptor returns all its
            ' properties, with no bindable filter and no custom sort.
            Return System.ComponentModel.TypeDescriptor.GetProperties(interfaceType)
        End If

        ' The method is shared and takes no arguments, so it is invoked with no target and no
        ' parameters.
        Return CType(pi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

    End Function

#End Region

End Class
End Namespace

' Defines a bindable, serializable list of read-only rows from the award nominee nomination
' database view, built on the framework's BusinessObjectCollection. InitializeClass names the list
' and resolves the concrete list and item types from their interfaces through [Global].App.
' InitializeSchema then reads the list interface set there and describes every column of
' AWD_NOMINEE_NOMINATION_VW, plus a code lookup and a link to the nominee. Fill(AwardNomineeId)
' replaces the inherited Filter with one criterion before handing off to the parameterless Fill.
' The typed Item, Add, AddNew, CreateNew and Remove members wrap base members and cast results to
' IAwardNomineeNominationView, while the shared PropertyDescriptors exposes the item's properties
' for binding without an instance.
Imports CALNENIX.API.Core
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.Enumerations

Namespace AwardInfo


    ''' <summary>
    ''' Serializable goes with the SerializationInfo constructor below, and ListBindable and
    ''' Bindable let designers and data-binding controls treat the list as a bindable row source.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("A collection of Award Nominee Nomination View objects")> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    Public Class AwardNomineeNominationViewList
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationViewList




#Region "  Constructors  "

        ''' <summary>
        ''' Each constructor only forwards its arguments to BusinessObjectCollection and adds no
        ''' setup of its own, so all class-specific setup lives in the InitializeClass and
        ''' InitializeSchema overrides.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Forwards the organization and unit identifiers unchanged to the base constructor.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' InitializeClass assigns the default list name only when Name is empty, so a non-empty
        ''' Name that reaches the base object through this constructor is kept.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' The deserialization constructor that the Serializable pattern needs; restoring state is
        ''' left entirely to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region


#Region "  Class Initialization  "

        ''' <summary>
        ''' The interface fields must be set before the type lookups that read them, and
        ''' InitializeSchema later reads _ListInterface.FullName, so it depends on this routine
        ''' having run first.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Keeps a caller-supplied name, and falls back to the class name only when Name has
            ' length zero.
            If Me.Name.Length = 0 Then
                Me.Name = "AwardNomineeNominationViewList"
            End If
            CALNENIXNamespace = NamespaceEnum.AwardInfo

            ' Only the interfaces are fixed here; the concrete list and item types come from
            ' GetAPITypeForInterface at runtime, so whatever implementation is registered for each
            ' interface is what the collection works with.
            _ListInterface = GetType(IAwardNomineeNominationViewList)
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

            _ItemInterface = GetType(IAwardNomineeNominationView)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)


        End Sub

#End Region

#Region "  Collection Items  "

#Region " Item(nIndex) "

        ''' <summary>
        ''' Shadows the base indexer so callers get the typed item interface without casting.
        ''' </summary>
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IAwardNomineeNominationView Implements IAwardNomineeNominationViewList.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing; with three items, index
                ' 3 and index -1 both give Nothing, and only 0 to 2 reach MyBase.Item. Both
                ' comparisons are evaluated because the operator is And, which is harmless here
                ' since neither side has side effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' DirectCast throws InvalidCastException if the stored object does not
                    ' implement IAwardNomineeNominationView.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.AwardInfo.IAwardNomineeNominationView)
                End If
                Return Nothing
            End Get
        End Property

#End Region

#End Region


#Region "  Methods  "

        ''' <summary>
        ''' Filter.Reset runs first so that criteria left from an earlier fill cannot narrow this
        ''' one. The key is the property name AwardNomineeId, which the schema marks with
        ''' KeyPosition 1, not the column name AWARD_NOMINEE_ID. CStr turns a value such as 1234
        ''' into the string "1234".
        ''' </summary>
        Public Overridable Overloads Sub Fill(AwardNomineeId As Long)

            Filter.Reset()
            Filter.Add("AwardNomineeId", CStr(AwardNomineeId))
            ' Calls the inherited parameterless overload, which works from the Filter just built.
            Fill()

        End Sub

        ''' <summary>
        ''' Returns Count - 1 after the base Add, which is the index of the last item; with two
        ''' items beforehand it returns 2.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardNomineeNominationView) As Integer Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationViewList.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' The cast to BindingList(Of IBusinessObject) is what selects the binding list's own
        ''' AddNew, so the item is created through its add-new path. An unqualified AddNew() here
        ''' would resolve to this same function and call itself without end.
        ''' </summary>
        Public Function AddNew() As CALNENIX.API.AwardInfo.IAwardNomineeNominationView Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationViewList.AddNew
            Return DirectCast(DirectCast(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.AwardInfo.IAwardNomineeNominationView)
        End Function

        ''' <summary>
        ''' Marks the object returned by BaseCreateNew as new before handing it back, so callers
        ''' always receive it with IsNewObjectFlag already True.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.AwardInfo.IAwardNomineeNominationView Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationViewList.CreateNew
            Dim o As IBusinessObject = MyBase.BaseCreateNew()
            o.IsNewObjectFlag = True
            Return DirectCast(o, CALNENIX.API.AwardInfo.IAwardNomineeNominationView)
        End Function

        ''' <summary>
        ''' Delegates straight to the base Remove with the item reference.
        ''' </summary>
        Sub Remove(Item As IAwardNomineeNominationView) Implements IAwardNomineeNominationViewList.Remove
            MyBase.Remove(Item)
        End Sub

#End Region


#Region "  Data Schema for items in the list  "

        ''' <summary>
        ''' Builds one schema whose source is a database view, and each property added to it is
        ''' given the ReadOnly access modifier. Its name comes from _ListInterface.FullName, so
        ''' InitializeClass must already have run or the FullName access fails.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()


            Dim s As ISchema = New Schema
            s.Name = Me._ListInterface.FullName
            s.ItemCaption = "Award Nominee Nomination View"
            s.TableName = "AWD_NOMINEE_NOMINATION_VW"
            ' The source is flagged as a view instead of a table, which matches the read-only
            ' access on every property below.
            s.DatabaseObjectType = DatabaseObjectTypeEnum.View

            ' Declared As Object, so each With p block is late-bound: members such as MaxLength
            ' and Capitalization are resolved at run time, and a misspelled member compiles but
            ' fails when the schema is built.
            Dim p As Object

            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Organization Id"
                .Description = "This value property displays the name of the organization."
                .IsValueType = True
                .IsRequired = True
                ' Organization identifiers are limited to 8 characters and kept in uppercase.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Organization Unit."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            s.Add(p)


            ' Held as ValuePropertyInfo, so MinValue and MaxValue are reached by casting to
            ' LongValuePropertyInfo. The range is twelve nines either side of zero, from
            ' -999,999,999,999 to 999,999,999,999.
            Dim AwardId As ValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
            With AwardId
                .Name = "AwardId"
                .ColumnName = "AWARD_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Award Id"
                .Description = "This value property displays the Award Id."
                .IsValueType = True
                .IsRequired = True
                DirectCast(AwardId, LongValuePropertyInfo).MinValue = -999999999999
                DirectCast(AwardId, LongValuePropertyInfo).MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            s.Add(AwardId)


            Dim AwardNomineeId As ValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
            With AwardNomineeId
                .Name = "AwardNomineeId"
                .ColumnName = "AWARD_NOMINEE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Award Nominee Id"
                .Description = "This value property displays the Award Nominee Id."
                .IsValueType = True
                .IsRequired = True
                ' AwardNomineeId is the only property in this schema given a KeyPosition, and its
                ' MinValue is 0 where the other ids allow negatives. CType does the same reference
                ' conversion as the DirectCast calls used elsewhere.
                CType(AwardNomineeId, LongValuePropertyInfo).KeyPosition = 1
                CType(AwardNomineeId, LongValuePropertyInfo).MinValue = 0
                CType(AwardNomineeId, LongValuePropertyInfo).MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            s.Add(AwardNomineeId)


            ' Boolean flags here set no IsRequired, unlike the id and date properties.
            p = New CALNENIX.API.Core.BooleanValuePropertyInfo
            With p
                .Name = "NomineeCreatedOnlineFlag"
                .ColumnName = "NOMINEE_CREATED_ONLINE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominee Created Online"
                .Description = "This value property displays Nominee Created Online."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
            End With
            s.Add(p)


            Dim AwardNomineeNominationId As ValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
            With AwardNomineeNominationId
                .Name = "AwardNomineeNominationId"
                .ColumnName = "AWARD_NOMINEE_NOMINATION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Award Nominee Nomination Id"
                .Description = "This value property displays Award Nominee Nomination Id."
                .IsValueType = True
                .IsRequired = True
                DirectCast(AwardNomineeNominationId, LongValuePropertyInfo).MinValue = -999999999999
                DirectCast(AwardNomineeNominationId, LongValuePropertyInfo).MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            s.Add(AwardNomineeNominationId)


            ' The nominee name and id strings all allow up to 8000 characters and set no
            ' capitalization rule, unlike the 8-character organization ids.
            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "NomineeMasterCustomerId"
                .ColumnName = "NOMINEE_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominee Master Customer Id"
                .Description = "This value property displays the Nominee Customer ID."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "NomineeSubCustomerId"
                .ColumnName = "NOMINEE_SUB_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominee Sub Customer Id"
                .Description = "This value property displays the Nominee Sub Customer Id."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "NomineeLabelName"
                .ColumnName = "NOMINEE_LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominee Label Name"
                .Description = "This value property displays Nominee Label Name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "NomineeFirstName"
                .ColumnName = "NOMINEE_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominee First Name"
                .Description = "This value property displays Nominee First Name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "NomineeMiddleName"
                .ColumnName = "NOMINEE_MIDDLE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominee Middle Name"
                .Description = "This value property displays Nominee Middle Name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "NomineeLastName"
                .ColumnName = "NOMINEE_LAST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominee Last Name"
                .Description = "This value property displays Nominee Last Name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "NomineeLastFirstName"
                .ColumnName = "NOMINEE_LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominee Last First Name"
                .Description = "This value property displays Nominee Last First Name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(p)


            ' The record type is a single character, so MaxLength is 1.
            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "NomineeRecordType"
                .ColumnName = "NOMINEE_RECORD_TYPE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominee Record Type"
                .Description = "This value property displays the nominee record type."
                .IsValueType = True
                .MaxLength = 1
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "char"
            End With
            s.Add(p)


            ' The FirstNominator properties map to columns without that prefix, such as
            ' NOMINATOR_MASTER_CUSTOMER_ID, so code that looks up by Name must not assume it
            ' matches ColumnName.
            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "FirstNominatorMasterCustomerId"
                .ColumnName = "NOMINATOR_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominator Master Customer Id"
                .Description = "This value property displays the Nominator Customer ID."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "FirstNominatorSubCustomerId"
                .ColumnName = "NOMINATOR_SUB_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominator Sub Customer Id"
                .Description = "This value property displays the Nominator Sub Customer Id."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "FirstNominatorLabelName"
                .ColumnName = "NOMINATOR_LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominator Label Name"
                .Description = "This value property displays Nominator Label Name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "FirstNominatorFirstName"
                .ColumnName = "NOMINATOR_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominator First Name"
                .Description = "This value property displays Nominator First Name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "FirstNominatorMiddleName"
                .ColumnName = "NOMINATOR_MIDDLE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominator Middle Name"
                .Description = "This value property displays Nominator Middle Name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "FirstNominatorLastName"
                .ColumnName = "NOMINATOR_LAST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominator Last Name"
                .Description = "This value property displays Nominator Last Name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "FirstNominatorLastFirstName"
                .ColumnName = "NOMINATOR_LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominator Last First Name"
                .Description = "This value property displays Nominator Last First Name."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "FirstNominatorRecordType"
                .ColumnName = "NOMINATOR_RECORD_TYPE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominator Record Type"
                .Description = "This value property displays the nominator record type."
                .IsValueType = True
                .MaxLength = 1
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "char"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.DateValuePropertyInfo
            With p
                .Name = "NominationDate"
                .ColumnName = "NOMINATION_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nomination Date"
                .Description = "This value property displays Nomination Date."
                .IsValueType = True
                .IsRequired = True
                ' The default is computed once, when this schema is built, and ServerDateTime.Date
                ' drops the time part. A schema built at 23:59 keeps that day as the default even
                ' for rows defaulted after midnight.
                .DefaultValue = [Global].App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            s.Add(p)


            ' The status description sets no MaxLength, so the length limit depends only on its
            ' TypeRef.
            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "NomineeStatusDescription"
                .ColumnName = "NOMINEE_STATUS_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Nominee Status"
                .Description = "This value property displays the nominator status description."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.DateValuePropertyInfo
            With p
                .Name = "NomineeStatusDate"
                .ColumnName = "NOMINEE_STATUS_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Status Date"
                .Description = "This value property displays Nominee Status Date."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = [Global].App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.BooleanValuePropertyInfo
            With p
                .Name = "FirstNominationFlag"
                .ColumnName = "FIRST_NOMINATION_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "First Nomination"
                .Description = "This value property displays First Nomination Flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
            End With
            s.Add(p)


            ' AverageScore and MedianScore are both Decimal with a default of 0.0 and share the
            ' CE_CREDIT TypeRef.
            p = New CALNENIX.API.Core.DecimalValuePropertyInfo
            With p
                .Name = "AverageScore"
                .ColumnName = "AVERAGE_SCORE"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Average Score"
                .Description = "This value property displays Average Score."
                .IsValueType = True
                .DefaultValue = 0.0
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CE_CREDIT"
            End With
            s.Add(p)


            ' AddedBy is required and ChangedBy is not. Both allow 20 uppercase characters.
            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who added this record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            s.Add(p)


            ' Unlike the nomination and status dates, the audit dates set no DefaultValue, and
            ' only AddedOn is required.
            p = New CALNENIX.API.Core.DateValuePropertyInfo
            With p
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "This value property displays the date when the record was added."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.StringValuePropertyInfo
            With p
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "This value property displays the name of the user that last modified this record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            s.Add(p)


            p = New CALNENIX.API.Core.DateValuePropertyInfo
            With p
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "This value property displays the date when this record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            s.Add(p)


            ' Required, with a default of 0 and the same twelve-digit range either side of zero as
            ' the other long ids.
            Dim ConcurrencyId As ValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
            With ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                DirectCast(ConcurrencyId, LongValuePropertyInfo).MinValue = -999999999999
                DirectCast(ConcurrencyId, LongValuePropertyInfo).MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            s.Add(ConcurrencyId)


            ' TotalScore is held as Long though its TypeRef is int, and unlike the other long
            ' properties it sets no MinValue or MaxValue, so no range is set for it in this
            ' schema.
            Dim TotalScore As ValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
            With TotalScore
                .Name = "TotalScore"
                .ColumnName = "TOTAL_SCORE"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Score"
                .Description = ""
                .IsValueType = True
                .DefaultValue = 0
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "int"
            End With
            s.Add(TotalScore)


            p = New CALNENIX.API.Core.DecimalValuePropertyInfo
            With p
                .Name = "MedianScore"
                .ColumnName = "MEDIAN_SCORE"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "Med Score"
                .Description = ""
                .IsValueType = True
                .DefaultValue = 0.0
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CE_CREDIT"
            End With
            s.Add(p)


            ' A code property typed as AppCode rather than a plain value. The Subsystem "AWD" and
            ' Type "NOMINEE_STATUS" parameters select which code set the NOMINEE_STATUS_CODE
            ' column is read against.
            Dim pc As CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
            With pc
                .Name = "NomineeStatusCode"
                .ColumnName = "NOMINEE_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Nominee Status"
                .Description = "This code property displays the Nominee Status Code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly

                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "AWD", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "NOMINEE_STATUS", False))
            End With
            s.Add(pc)

            ' Describes a link rather than a column, so no ColumnName is set. Each row relates to
            ' at most one IAwardNominees entry (MinOccurs 0, MaxOccurs 1), matched on four
            ' property pairs, and only the AwardNomineeId pair passes True as its third argument.
            ' All four pairs use Display propagation and the relationship is an aggregation.
            Dim pl As New CALNENIX.API.Core.ListPropertyInfo
            With pl
                .Name = "Nominee"
                .Type = GetType(CALNENIX.API.AwardInfo.IAwardNominee)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Nominee"
                .Description = "This list property displays the nominee details for an award program."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AwardInfo.IAwardNominees)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", False, ValuePropogationFlags.Display))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", False, ValuePropogationFlags.Display))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardNomineeId", "AwardNomineeId", True, ValuePropogationFlags.Display))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("AwardId", "AwardId", False, ValuePropogationFlags.Display))
                .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
                .AccessModifier = AccessModifiers.ReadOnly
            End With

            s.Add(pl)

            ' Nothing built above takes effect until the schema is added to the inherited Schemas
            ' collection.
            Schemas.Add(s)

        End Sub
#End Region


#Region "  Factories & Accessors  "

        ''' <summary>
        ''' Shared so that binding code can get the item's columns without creating a list. It
        ''' resolves the registered item type, then looks for a public static PropertyDescriptors
        ''' method, including inherited ones through FlattenHierarchy.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardNomineeNominationView))
            Dim dotNetMethodInfo As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public)

            ' With no such method, the standard TypeDescriptor properties of the item type are
            ' returned instead.
            If dotNetMethodInfo Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' Invokes the found method with no instance and no arguments. DirectCast throws
                ' InvalidCastException if its result is not a PropertyDescriptorCollection.
                Return DirectCast(dotNetMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class


End Namespace

' Holds a typed, bindable collection of committee nomination view objects on top of a generic
' business-object collection, and describes column by column the read-only database view
' COM_NOMINATION_VW that the collection is loaded from. InitializeClass names the list and
' resolves the concrete list and item types through App.GetAPITypeForInterface. InitializeSchema
' then uses the list interface's full name to name a Schema whose property-info entries map each
' item property to a view column, with its caption, limits, padding and code lookup parameters.
' The typed members Item, Add, AddNew, CreateNew and Remove cast between ICommitteeNominationView
' and IBusinessObject and hand the work to the base collection, while Fill(Long) narrows the base
' filter to one nomination ID before the base Fill runs. Option Strict Off allows implicit
' narrowing and late binding in this file, although the members here convert explicitly with CType
' and CStr.
Option Strict Off
Option Explicit On
Namespace CommitteeInfo
''' -----------------------------------------------------------------------------
''' Project	 : Generated
''' Class	 : CommitteeNominationViewList
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' A collection of Committee Nomination View objects
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Committee Nomination View objects")> Public Class CommitteeNominationViewList
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CommitteeInfo.ICommitteeNominationViewList

    ''' <summary>
    ''' Default constructor; all setup comes from the base constructor and from whatever it
    ''' triggers, so this class adds no state of its own here.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Builds an empty list scoped to an organization and organization unit; both strings are
    ''' passed unchanged to the base constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

        MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Builds a list with an explicit name and a parent business object. A non-empty Name here
    ''' keeps InitializeClass from replacing it with the default list name.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

        MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' The (SerializationInfo, StreamingContext) signature is the one .NET serialization looks for
    ''' when it rebuilds an instance of a Serializable type that does custom serialization. Without
    ''' it, a serialized list of this class could not be restored, so the base restores all state.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

    ''' <summary>
    ''' Sets up the identity and type metadata that the rest of the class reads. InitializeSchema
    ''' takes Schema.Name from _ListInterface, so this assignment has to happen before the schema is
    ''' built; if _ListInterface were Nothing, reading FullName would raise a
    ''' NullReferenceException.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' Only an empty name is replaced, so a name given through the (Name, ParentObject)
        ' constructor survives. For example, a list constructed as "Nominations" keeps that name,
        ' while one constructed with "" becomes "CommitteeNominationViewList".
        If (Me.Name.Length = 0) Then
            Me.Name = "CommitteeNominationViewList"
        End If
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CommitteeInfo
        Me._ListInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeNominationViewList)
        ' The concrete list class comes from the application's interface-to-type lookup rather
        ' than from GetType(Me). A registered subclass can therefore stand in for this one
        ' wherever the lists are created through the interface.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeNominationView)
        ' The concrete item type is resolved the same way. Base operations that create items, such
        ' as AddNew and BaseCreateNew, presumably build instances of this resolved type, which is
        ' why the casts to ICommitteeNominationView in this class are expected to succeed.
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

    ''' <summary>
    ''' Typed default indexer that satisfies the list interface and hides the untyped base indexer
    ''' behind a cast.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CommitteeInfo.ICommitteeNominationView Implements CALNENIX.API.CommitteeInfo.ICommitteeNominationViewList.Item
        Get

            ' An out-of-range index gives Nothing instead of an exception. With three items,
            ' nIndex values 0 to 2 return items, while 3 or -1 return Nothing, so callers must
            ' check the result for Nothing. And does not short-circuit, but both comparisons are
            ' plain integer tests, so evaluating both has no side effect.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' The base item is cast to the view interface. This cast succeeds as long as every
                ' stored object implements ICommitteeNominationView.
                Return CType(MyBase.Item(nIndex), CALNENIX.API.CommitteeInfo.ICommitteeNominationView)
            Else
                Return Nothing
            End If

        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <exclude/>
    ''' 
    ''' <summary>	
    ''' 	Fill this object collection from the database.
    ''' </summary>	
    ''' <param name="CommitteeNominationId">primary search key</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Overridable Overloads Sub Fill(ByVal CommitteeNominationId As Long)

        ' Reset the filter.
        Me.Filter.Reset()

        ' Set the filter property.
        Me.Filter.Add("CommitteeNominationId", CStr(CommitteeNominationId))

        ' The filter has just been reset to the single criterion CommitteeNominationId = CStr of
        ' the argument, so this base Fill loads rows for that one ID. For example, Fill(42) leaves
        ' only the entry "CommitteeNominationId" = "42". Without the reset, earlier criteria would
        ' stay in the filter together with the new one.
        Me.Fill()

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <exclude/>
    ''' 
    ''' <summary>	
    ''' 	Add an object to this collection.
    ''' </summary>	
    ''' <param name="Item">The new object</param>
    ''' <returns>The index of the newly added object</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Function Add(ByVal Item As CALNENIX.API.CommitteeInfo.ICommitteeNominationView) As Integer Implements CALNENIX.API.CommitteeInfo.ICommitteeNominationViewList.Add

        ' Stores the item through the base Add as an IBusinessObject. Any object passed here must
        ' implement both interfaces, or the cast fails at run time.
        MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
        ' The returned index is the last position after the add, which assumes the base appends at
        ' the end. For example, if the list held 2 items, Count becomes 3 and the method returns
        ' 2.
        Return Me.Count - 1

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <exclude/>
    ''' 
    ''' <summary>	
    ''' 	Add new CommitteeNominationView object to this collection.
    ''' </summary>	
    ''' <returns>The CommitteeNominationView object</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Function AddNew() As CALNENIX.API.CommitteeInfo.ICommitteeNominationView Implements CALNENIX.API.CommitteeInfo.ICommitteeNominationViewList.AddNew

        ' The base AddNew creates and inserts the item; this override only narrows the result type
        ' to the view interface so callers get typed access.
        Return CType(MyBase.AddNew, CALNENIX.API.CommitteeInfo.ICommitteeNominationView)

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <exclude/>
    ''' 
    ''' <summary>	
    ''' 	Create a new CommitteeNominationView object
    ''' </summary>	
    ''' <returns>The new CommitteeNominationView object</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Function CreateNew() As CALNENIX.API.CommitteeInfo.ICommitteeNominationView Implements CALNENIX.API.CommitteeInfo.ICommitteeNominationViewList.CreateNew

        ' Typed factory for a fresh item that is marked as new.
        Dim Obj As CALNENIX.API.Core.IBusinessObject
        ' BaseCreateNew builds the object, presumably from the item type resolved in
        ' InitializeClass.
        Obj = Me.BaseCreateNew

        ' Assigning the flag goes through the object's property setter, as the trailing remark
        ' notes. Any bookkeeping in that setter runs here, before the object is returned to the
        ' caller.
        Obj.IsNewObjectFlag = True 'This will invoke the setter to set the flag to true
        ' Narrows the result to the view interface; the object is the same one BaseCreateNew
        ' produced.
        Return CType(Obj, CALNENIX.API.CommitteeInfo.ICommitteeNominationView)

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <exclude/>
    ''' 
    ''' <summary>	
    ''' 	Remove a CommitteeNominationView object from this collection.
    ''' </summary>	
    ''' <param name="Item">The CommitteeNominationView object</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CommitteeInfo.ICommitteeNominationView) Implements CALNENIX.API.CommitteeInfo.ICommitteeNominationViewList.Remove

        ' Casts the item to IBusinessObject and removes it through the base collection. Passing
        ' Nothing or an item not in the list is handled entirely by the base Remove.
        MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <exclude/>
    ''' 
    ''' <summary>	
    ''' 	Initilizes the object schema collection
    ''' </summary>	
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub InitializeSchema()

        ' Builds the single Schema for this list. Each property-info entry added below maps an
        ' item property Name to a ColumnName in the view and carries its caption, limits and
        ' formatting.
        Dim Schema As New CALNENIX.API.Core.Schema

        ' The schema is keyed by the list interface's full name, which is set in InitializeClass,
        ' so the schema can be found by interface rather than by concrete class.
        Schema.Name = Me._ListInterface.FullName
        Schema.ItemCaption = "Committee Nomination List View"
        ' The data source is the database view COM_NOMINATION_VW. Every property below has
        ' AccessModifier Read, which matches a source flagged as a View on the next lines.
        Schema.TableName = "COM_NOMINATION_VW"
        ' Turns off the primary search group for this schema; any search therefore relies on the
        ' filter, as Fill(Long) sets up.
        Schema.UsePrimarySearchGroup = False
        Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View

        ' CommitteeNominationId is the only property in this schema with a KeyPosition, so it
        ' alone forms the key and is the column that Fill(Long) filters on.
        Dim CommitteeNominationIdPropertyInfo As New CALNENIX.API.Core.LongValuePropertyInfo
        With CommitteeNominationIdPropertyInfo
            .Name = "CommitteeNominationId"
            .ColumnName = "COM_NOMINATION_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Nomination ID"
            .Description = "This value property displays the committee nomination ID."
            .IsValueType = True
            ' The ID is auto-numbered and read-only on both insert and update, so callers never
            ' supply or change it; the data source assigns it.
            .IsAutoNumbered = True
            .IsRequired = True
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            ' Valid IDs run from 0 through 999999999999, which is the largest twelve-digit value.
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(CommitteeNominationIdPropertyInfo)


        ' The committee appears as a pair: a master customer string ID and an integer sub ID. The
        ' same master/sub pattern repeats below for the member, the person who suggested, the
        ' person who nominated, and the one represented.
        Dim CommitteeMasterCustomerPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With CommitteeMasterCustomerPropertyInfo
            .Name = "CommitteeMasterCustomer"
            .ColumnName = "COMMITTEE_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Committee"
            .Description = "This value property displays the committee customer ID."
            .IsValueType = True
            .IsRequired = True
            ' The committee ID is required and read-only on update only, so it can be given when a
            ' row is inserted but not changed later.
            .IsReadOnly.OnUpdate = True
            ' The maximum length is read at run time from the application parameters rather than
            ' fixed, so all customer ID columns in this schema follow the same configured length.
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Proper
            ' Customer IDs are left-padded with "0" and have no prefix. For example, if the
            ' configured length were 8, a value of "123" would be padded to "00000123".
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(CommitteeMasterCustomerPropertyInfo)

        ' Sub customer IDs are integers limited to 0 through 999, so at most three digits.
        Dim CommitteeSubCustomerPropertyInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With CommitteeSubCustomerPropertyInfo
            .Name = "CommitteeSubCustomer"
            .ColumnName = "COMMITTEE_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the committee subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(CommitteeSubCustomerPropertyInfo)


        ' The member ID is required but, unlike the committee ID, is not read-only on update.
        Dim MemberMasterCustomerPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With MemberMasterCustomerPropertyInfo
            .Name = "MemberMasterCustomer"
            .ColumnName = "MEMBER_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Member ID"
            .Description = "This value property displays the member customer ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Proper
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(MemberMasterCustomerPropertyInfo)

        ' The member sub ID is required, limited to 0 through 999, and not read-only on update.
        Dim MemberSubCustomerPropertyInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With MemberSubCustomerPropertyInfo
            .Name = "MemberSubCustomer"
            .ColumnName = "MEMBER_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the member subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(MemberSubCustomerPropertyInfo)


        ' The term dates are optional DateTime values with no range limits set here.
        Dim TermBeginDatePropertyInfo As New CALNENIX.API.Core.DateValuePropertyInfo
        With TermBeginDatePropertyInfo
            .Name = "TermBeginDate"
            .ColumnName = "TERM_BEGIN_DATE"
            .Type = GetType(DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Term Begin"
            .Description = "This value property displays the term's begin date."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        Schema.Add(TermBeginDatePropertyInfo)

        ' The term end date mirrors the term begin date: it is optional and read-only through this
        ' list.
        Dim TermEndDatePropertyInfo As New CALNENIX.API.Core.DateValuePropertyInfo
        With TermEndDatePropertyInfo
            .Name = "TermEndDate"
            .ColumnName = "TERM_END_DATE"
            .Type = GetType(DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Term End"
            .Description = "This value property displays the term's end date."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        Schema.Add(TermEndDatePropertyInfo)

        ' The suggested-by customer ID is optional, with the same configured length and zero
        ' padding as the other customer IDs.
        Dim SuggestedByMasterCustomerPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With SuggestedByMasterCustomerPropertyInfo
            .Name = "SuggestedByMasterCustomer"
            .ColumnName = "SUGGESTED_BY_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Suggested by"
            .Description = "This value property displays the customer ID of the person who made the suggestion."
            .IsValueType = True
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Proper
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(SuggestedByMasterCustomerPropertyInfo)

        ' The suggested-by sub ID is optional and limited to 0 through 999.
        Dim SuggestedBySubCustomerPropertyInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With SuggestedBySubCustomerPropertyInfo
            .Name = "SuggestedBySubCustomer"
            .ColumnName = "SUGGESTED_BY_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the subcustomer ID of the person who made the suggestion."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(SuggestedBySubCustomerPropertyInfo)

        ' The suggested date is an optional DateTime with no range limits set here.
        Dim SuggestedDatePropertyInfo As New CALNENIX.API.Core.DateValuePropertyInfo
        With SuggestedDatePropertyInfo
            .Name = "SuggestedDate"
            .ColumnName = "SUGGESTED_DATE"
            .Type = GetType(DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Suggested on"
            .Description = "This value property displays the date the suggestion was made."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        Schema.Add(SuggestedDatePropertyInfo)

        ' The nominated-by customer ID is optional and padded like the other customer IDs.
        Dim NominatedByMasterCustomerPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With NominatedByMasterCustomerPropertyInfo
            .Name = "NominatedByMasterCustomer"
            .ColumnName = "NOMINATED_BY_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Nominated by"
            .Description = "This value property displays the nominated customer's ID."
            .IsValueType = True
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Proper
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(NominatedByMasterCustomerPropertyInfo)

        ' The nominated-by sub ID is optional and limited to 0 through 999.
        Dim NominatedBySubCustomerPropertyInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With NominatedBySubCustomerPropertyInfo
            .Name = "NominatedBySubCustomer"
            .ColumnName = "NOMINATED_BY_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the nominated person's subcustomer ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(NominatedBySubCustomerPropertyInfo)

        ' The representing customer ID is optional, with the configured length and zero padding.
        Dim RepresentingMasterCustomerPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With RepresentingMasterCustomerPropertyInfo
            .Name = "RepresentingMasterCustomer"
            .ColumnName = "REPRESENTING_MAST_CUST"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Representing"
            .Description = "This value property displays the representing customer ID."
            .IsValueType = True
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Proper
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(RepresentingMasterCustomerPropertyInfo)

        ' The representing sub ID is optional and limited to 0 through 999.
        Dim RepresentingSubCustomerPropertyInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With RepresentingSubCustomerPropertyInfo
            .Name = "RepresentingSubCustomer"
            .ColumnName = "REPRESENTING_SUB_CUST"
            .Type = GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the representing subcustomer ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(RepresentingSubCustomerPropertyInfo)

        ' The nominated date is an optional DateTime, one of the dates the view's filter date is
        ' described as drawing from.
        Dim NominatedDatePropertyInfo As New CALNENIX.API.Core.DateValuePropertyInfo
        With NominatedDatePropertyInfo
            .Name = "NominatedDate"
            .ColumnName = "NOMINATED_DATE"
            .Type = GetType(DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Nominated on"
            .Description = "This value property displays the date of the nomination."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        Schema.Add(NominatedDatePropertyInfo)

        ' The appointed date is an optional DateTime, also one of the sources the filter date is
        ' described as drawing from.
        Dim AppointedDatePropertyInfo As New CALNENIX.API.Core.DateValuePropertyInfo
        With AppointedDatePropertyInfo
            .Name = "AppointedDate"
            .ColumnName = "APPOINTED_DATE"
            .Type = GetType(DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Appointed on"
            .Description = "This value property displays the appointment date."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        Schema.Add(AppointedDatePropertyInfo)


        ' Free-text comments are stored as a string column.
        Dim CommentsPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With CommentsPropertyInfo
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Comments"
            .Description = "This value property displays any comments."
            .IsValueType = True
            ' Comments are limited to 2000 characters, which is much shorter than the
            ' 8000-character limit used for the name columns below.
            .MaxLength = 2000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "COMMENTS_LONG"
        End With
        Schema.Add(CommentsPropertyInfo)

        ' A single date column from the view that, by its description, holds the appointment,
        ' nomination or suggestion date. Filtering on this one column avoids testing the three
        ' date columns separately.
        Dim FilterDatePropertyInfo As New CALNENIX.API.Core.DateValuePropertyInfo
        With FilterDatePropertyInfo
            .Name = "FilterDate"
            .ColumnName = "FILTER_DATE"
            .Type = GetType(DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Filter Date"
            .Description = "This value property returns appointment date or nominated date or suggested date. This is being used to filter out records"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        Schema.Add(FilterDatePropertyInfo)

        ' The display-name columns that follow come in pairs of last-first name and label name for
        ' each party, each allowed up to 8000 characters.
        Dim CommitteeLastFirstNamePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With CommitteeLastFirstNamePropertyInfo
            .Name = "CommitteeLastFirstName"
            .ColumnName = "COMMITTEE_LAST_FIRST_NAME"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Committee Last First Name"
            .Description = "Committee Last First Name"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "varchar"
        End With
        Schema.Add(CommitteeLastFirstNamePropertyInfo)

        ' The committee's label name, as a string of up to 8000 characters.
        Dim CommitteeLabelNamePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With CommitteeLabelNamePropertyInfo
            .Name = "CommitteeLabelName"
            .ColumnName = "COMMITTEE_LABEL_NAME"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Committee Label Name"
            .Description = "Committee Label Name"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "varchar"
        End With
        Schema.Add(CommitteeLabelNamePropertyInfo)

        ' The member's last-first name, as a string of up to 8000 characters.
        Dim MemberLastFirstNamePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With MemberLastFirstNamePropertyInfo
            .Name = "MemberLastFirstName"
            .ColumnName = "MEMBER_LAST_FIRST_NAME"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Member Last First Name"
            .Description = "Member Last First Name"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "varchar"
        End With
        Schema.Add(MemberLastFirstNamePropertyInfo)

        ' The member's label name, as a string of up to 8000 characters.
        Dim MemberLabelNamePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With MemberLabelNamePropertyInfo
            .Name = "MemberLabelName"
            .ColumnName = "MEMBER_LABEL_NAME"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Member Label Name"
            .Description = "Member Label Name"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "varchar"
        End With
        Schema.Add(MemberLabelNamePropertyInfo)

        ' The suggesting person's last-first name, as a string of up to 8000 characters.
        Dim SuggestedByLastFirstNamePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With SuggestedByLastFirstNamePropertyInfo
            .Name = "SuggestedByLastFirstName"
            .ColumnName = "SUGGESTED_BY_LAST_FIRST_NAME"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Suggested By Last First Name"
            .Description = "Suggested Last First Name"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "varchar"
        End With
        Schema.Add(SuggestedByLastFirstNamePropertyInfo)

        ' The suggesting person's label name, as a string of up to 8000 characters.
        Dim SuggestedByLabelNamePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With SuggestedByLabelNamePropertyInfo
            .Name = "SuggestedByLabelName"
            .ColumnName = "SUGGESTED_BY_LABEL_NAME"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Suggested By Label Name"
            .Description = "Suggested Label Name"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "varchar"
        End With
        Schema.Add(SuggestedByLabelNamePropertyInfo)

        ' The nominating person's last-first name, as a string of up to 8000 characters.
        Dim NominatedByLastFirstNamePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With NominatedByLastFirstNamePropertyInfo
            .Name = "NominatedByLastFirstName"
            .ColumnName = "NOMINATED_BY_LAST_FIRST_NAME"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Nominated By Last First Name"
            .Description = "Nominated Last First Name"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "varchar"
        End With
        Schema.Add(NominatedByLastFirstNamePropertyInfo)

        ' The nominating person's label name, as a string of up to 8000 characters.
        Dim NominatedByLabelNamePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With NominatedByLabelNamePropertyInfo
            .Name = "NominatedByLabelName"
            .ColumnName = "NOMINATED_BY_LABEL_NAME"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Nominated By Label Name"
            .Description = "Nominated Label Name"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "varchar"
        End With
        Schema.Add(NominatedByLabelNamePropertyInfo)

        ' The represented party's last-first name, as a string of up to 8000 characters.
        Dim RepresentingLastFirstNamePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With RepresentingLastFirstNamePropertyInfo
            .Name = "RepresentingLastFirstName"
            .ColumnName = "REPRESENTING_LAST_FIRST_NAME"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Representing Last First Name"
            .Description = "Representing Last First Name"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "varchar"
        End With
        Schema.Add(RepresentingLastFirstNamePropertyInfo)

        ' The represented party's label name, as a string of up to 8000 characters.
        Dim RepresentingLabelNamePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With RepresentingLabelNamePropertyInfo
            .Name = "RepresentingLabelName"
            .ColumnName = "REPRESENTING_LABEL_NAME"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Representing Label Name"
            .Description = "Representing Label Name"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "varchar"
        End With
        Schema.Add(RepresentingLabelNamePropertyInfo)

        ' A text description of the nomination code, provided as a column of the view.
        ' NominationCode further down holds the code itself.
        Dim NominationCodeDescrPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With NominationCodeDescrPropertyInfo
            .Name = "NominationCodeDescription"
            .ColumnName = "NOMINATION_DESCR"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Nomination"
            .Description = "This property will return the description of NOMINATION_CODE"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "varchar"
        End With
        Schema.Add(NominationCodeDescrPropertyInfo)

        ' A text description of the position code, provided as a column of the view next to the
        ' PositionCode code property.
        Dim PositionCodeDescrPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With PositionCodeDescrPropertyInfo
            .Name = "PositionCodeDescription"
            .ColumnName = "POSITION_DESCR"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Position"
            .Description = "This property will return description of POSITION_CODE "
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "varchar"
        End With
        Schema.Add(PositionCodeDescrPropertyInfo)

        ' Three general-purpose string columns, each up to 8000 characters, expose whatever the
        ' view returns in FIELD1, FIELD2 and FIELD3. The schema attaches no meaning to their
        ' contents.
        Dim Field1PropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With Field1PropertyInfo
            .Name = "Field1"
            .ColumnName = "FIELD1"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Field1"
            .Description = "This is a dummy property which can be used to show any customize value return by the FIELD1 column of view COM_NOMINATION_VW."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "varchar"
        End With
        Schema.Add(Field1PropertyInfo)

        ' The second general-purpose column, for whatever the view returns in FIELD2.
        Dim Field2PropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With Field2PropertyInfo
            .Name = "Field2"
            .ColumnName = "FIELD2"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Field2"
            .Description = "This is a dummy property which can be used to show any customize value return by the FIELD2 column of view COM_NOMINATION_VW."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "varchar"
        End With
        Schema.Add(Field2PropertyInfo)

        ' The third general-purpose column, for whatever the view returns in FIELD3.
        Dim Field3PropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With Field3PropertyInfo
            .Name = "Field3"
            .ColumnName = "FIELD3"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Field3"
            .Description = "This is a dummy property which can be used to show any customize value return by the FIELD3 column of view COM_NOMINATION_VW."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "varchar"
        End With
        Schema.Add(Field3PropertyInfo)

        ' The member's search name, taken as a view column; no MaxLength is set for it.
        Dim MemberSearchNamePropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
        With MemberSearchNamePropertyInfo
            .Name = "MemberSearchName"
            .ColumnName = "MEMBER_SEARCH_NAME"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Member Search Name"
            .Description = "This value property displays the Search Name for the member master customer."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .TypeRef = "varchar"
        End With
        Schema.Add(MemberSearchNamePropertyInfo)


        ' A code property rather than a plain value: its type is AppCode, and its parameters
        ' choose which code set the stored value is checked against.
        Dim PositionCodePropertyInfo As New CALNENIX.API.Core.CodePropertyInfo
        With PositionCodePropertyInfo
            .Name = "PositionCode"
            .ColumnName = "POSITION_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Position"
            .Description = "Position Code"
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            ' Two fixed parameters, Subsystem "COM" and Type "POSITION", pick the position code
            ' table. Their third argument is False, unlike the Code parameter of the subcode.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "COM", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "POSITION", False))
        End With
        Schema.Add(PositionCodePropertyInfo)

        ' The subcode depends on the chosen position. Its type is AppSubcode, it uses the same
        ' Subsystem and Type parameters, and it adds a Code parameter.
        Dim PositionSubCodePropertyInfo As New CALNENIX.API.Core.CodePropertyInfo
        With PositionSubCodePropertyInfo
            .Name = "PositionSubCode"
            .ColumnName = "POSITION_SUBCODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppSubcode)
            .Caption = "Sub-Position"
            .Description = "PositionSubCode"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "COM", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "POSITION", False))
            ' This is the only parameter in the schema with True as its third argument. Its value
            ' "POSITION_CODE" matches PositionCode's ColumnName, which ties the sub-position
            ' lookup to the position code of the same row.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Code", "POSITION_CODE", True))
        End With
        Schema.Add(PositionSubCodePropertyInfo)


        ' A required code property for the nomination, checked against the "NOMINATION" code type
        ' in the "COM" subsystem.
        Dim NominationCodePropertyInfo As New CALNENIX.API.Core.CodePropertyInfo
        With NominationCodePropertyInfo
            .Name = "NominationCode"
            .ColumnName = "NOMINATION_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Nomination"
            .Description = "Nomination"
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
            ' These two parameters are added in the order Type then Subsystem, the reverse of the
            ' position properties; they are passed by name, with the same False flag.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "NOMINATION", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "COM", False))
        End With
        Schema.Add(NominationCodePropertyInfo)


        ' Must be the last statement
        Schemas.Add(Schema)

    End Sub

    ''' <summary>
    ''' A shared method, so data-binding or design-time code can get the item's property descriptors
    ''' without creating a list or an item.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' Use reflection in order to call the specific shared method.  If the shared method is overridden
        ' in an API object, the most derrived implementation will be called
        Dim Type As Type
        Dim Method As System.Reflection.MethodInfo

        ' Descriptors are taken from the concrete item type, not from this list class, so bound
        ' columns reflect the properties of ICommitteeNominationView's implementation.
        Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CommitteeInfo.ICommitteeNominationView))
        ' FlattenHierarchy together with Static and Public also finds a public shared
        ' PropertyDescriptors declared on a base class of the item type. If the type has more than
        ' one public shared overload with this name, GetMethod raises AmbiguousMatchException.
        Method = Type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If Method Is Nothing Then
            ' When the item type has no such method, the standard component-model description of
            ' the type is used instead.
            Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
        Else
            ' Invoke is called with a Nothing target because the method is shared, and with no
            ' arguments, so only a parameterless PropertyDescriptors can be called this way. The
            ' result is cast back to PropertyDescriptorCollection.
            Return CType(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

End Class
End Namespace

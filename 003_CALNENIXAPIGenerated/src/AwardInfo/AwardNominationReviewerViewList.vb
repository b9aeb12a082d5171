' Defines a typed collection and its item class over a database view of nomination reviewer rows.
' The list's InitializeClass records its name and namespace and resolves the concrete list and
' item types from their interfaces through App. InitializeSchema then describes the view's eight
' columns (keys, ranges, lengths, defaults, fill priorities) and registers that schema. Fill(two
' ids) rebuilds the filter from the two key values before running the base load. The item class
' reads every column by its schema name through Getter, and only NominationReviewerId can be
' written back. Both classes expose PropertyDescriptors, and the list's version looks for the item
' type's static method by reflection.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AwardInfo
    ''' <summary>
    ''' A collection of Award Nomination Reviewer View objects
    ''' </summary>
    <Serializable(), Description("A collection of Award Nomination Reviewer View objects"), ListBindable(True), Bindable(True)> _
    Public Class AwardNominationReviewerViewList
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.AwardInfo.IAwardNominationReviewerViewList

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New( _
                       ByVal OrgId As String, _
                       ByVal OrgUnitId As String)

            MyBase.New(OrgId, OrgUnitId)

        End Sub

        Public Sub New( _
           ByVal Name As String, _
           ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' Hands the serialization data to the base constructor so a serialized list can be rebuilt
        ''' through the base's deserialization path.
        ''' </summary>
        Public Sub New( _
            ByVal info As System.Runtime.Serialization.SerializationInfo, _
            ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Code Hook -- Class Scope"
#End Region

#Region " Protected Initialize "
        ''' <summary>
        ''' Keeps any name already assigned, for example one given through the Name/ParentObject
        ''' constructor; only an empty name is replaced with the class name.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            'If we haven't set the name, then set it
            If Me.Name.Length = 0 Then
                Me.Name = "AwardNominationReviewerViewList"
            End If
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AwardInfo
            ' InitializeSchema reads this field's FullName as the schema name, so it must be set
            ' by the time the schema is built.
            Me._ListInterface = GetType(CALNENIX.API.AwardInfo.IAwardNominationReviewerViewList)
            ' The concrete types are looked up from the interfaces at runtime, so the recorded
            ' list and item types follow App's interface mapping rather than the class names in
            ' this file.
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(CALNENIX.API.AwardInfo.IAwardNominationReviewerView)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
#Region "Code Hook -- InitializeClass"
#End Region 'Code Hook
        End Sub
#End Region

#Region " IAwardNominationReviewerViewList Implementation "

        ''' <summary>Get the value of a particular item in the list.
        ''' </summary>
        Default ReadOnly Property Item( _
        ByVal nIndex As Integer) _
        As CALNENIX.API.AwardInfo.IAwardNominationReviewerView
            Get
                ' An out-of-range index returns Nothing instead of throwing. With three items,
                ' index 3 or -1 yields Nothing, so callers must test the result. The
                ' non-short-circuit And is harmless here because both sides are plain comparisons.
                If ((nIndex >= 0) And (nIndex < Me.Items.Count)) Then

                    ' DirectCast raises InvalidCastException if the stored element does not
                    ' implement the item interface.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.AwardInfo.IAwardNominationReviewerView)

                Else

                    Return Nothing

                End If
            End Get
        End Property

        ''' <summary>
        ''' Get the complete AwardNominationReviewerView object list.
        ''' </summary>
        Public Overridable Overloads Sub Fill( _
             ByVal NomineeReviewerId As Long, _
            ByVal NominationId As Long)


            ' The filter is reset first so that criteria left from an earlier call do not combine
            ' with the two added below.
            Me.Filter.Reset()

            ' The filter key strings must equal the schema property names. NomineeReviewerId and
            ' NominationId are the two key columns, at positions 1 and 2.
            Me.Filter.Add("NomineeReviewerId", NomineeReviewerId)

            Me.Filter.Add("NominationId", NominationId)

            ' The parameterless base Fill performs the load using the filter assembled just above.
            Me.Fill()

        End Sub

        ''' <summary>
        ''' Add a New Award Nomination Reviewer View object.
        ''' </summary>
        Public Overloads Function Add( _
      ByVal Item As CALNENIX.API.AwardInfo.IAwardNominationReviewerView) _
      As Integer

            MyBase.Add(Item)

            ' The returned index is Count - 1, so adding to a list of two returns 2. That equals
            ' the item's position only when the base Add appends at the end.
            Return (Me.Count - 1)

        End Function

        ''' <summary>
        ''' Add a New Award Nomination Reviewer View object.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.AwardInfo.IAwardNominationReviewerView

            ' Shadows hides the base AddNew so callers receive the typed interface. The cast fails
            ' if the base produces an object that does not implement it.
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.AwardInfo.IAwardNominationReviewerView)

        End Function

        ''' <summary>
        '''     Create a new Award Nomination Reviewer View object in memory, but does not add it to the collection.
        ''' </summary>
        ''' <remarks>
        '''     Added this method to make the databinding easier.
        ''' </remarks>
        Public Shadows Function CreateNew() As CALNENIX.API.AwardInfo.IAwardNominationReviewerView

            ' BaseCreateNew builds the object without inserting it, unlike AddNew above.
            Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            ' The object is flagged as new here because it has not been placed into the
            ' collection.
            obj.IsNewObjectFlag = True
            Return DirectCast(obj, CALNENIX.API.AwardInfo.IAwardNominationReviewerView)

        End Function

        ''' <summary>
        ''' Remove a particular Award Nomination Reviewer View object from the list.
        ''' </summary>
        Public Overloads Sub Remove( _
            ByVal Item As CALNENIX.API.AwardInfo.IAwardNominationReviewerView)

            MyBase.Remove(Item)

        End Sub

#End Region

#Region "Schema"

        Protected Overrides Sub InitializeSchema()
            ' A fresh schema is assembled on each call and registered only at the end through
            ' Schemas.Add.
            Dim ThisSchema As ISchema = New Schema()
            ThisSchema.Name = Me._ListInterface.FullName
            ThisSchema.ItemCaption = "Award Nomination Reviewer View"
            ThisSchema.TableName = "AWD_Nomination_REVIEWER_VW"
            ' Converting the string "False" yields the Boolean False.
            ThisSchema.UsePrimarySearchGroup = CType("False", Boolean)
            ThisSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View
            Dim nomineereviewerid As LongValuePropertyInfo = New LongValuePropertyInfo()
            With nomineereviewerid
                .Name = "NomineeReviewerId"
                .ColumnName = "NOMINEE_REVIEWER_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Award Nomination Reviewer Id"
                .Description = "Award Nomination Reviewer Id"
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1 here and 2 on NominationId form a composite key ordered
                ' NomineeReviewerId then NominationId. Both are required, matching the two ids
                ' Fill filters on.
                .KeyPosition = 1
                .MinValue = CType(0, Long)
                ' Both key ids allow 0 through 999999999999, which is twelve digits. AwardId below
                ' allows up to 99999999 (eight digits) and NomineeId up to 999999999 (nine).
                .MaxValue = CType(999999999999, Long)
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "NUMERIC_ID"
            End With
            ThisSchema.Add(nomineereviewerid)

            Dim nominationid As LongValuePropertyInfo = New LongValuePropertyInfo()
            With nominationid
                .Name = "NominationId"
                .ColumnName = "NOMINATION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Award Nomination Nomination Id"
                .Description = "Award Nomination Nomination Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MinValue = CType(0, Long)
                .MaxValue = CType(999999999999, Long)
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "NUMERIC_ID"
            End With
            ThisSchema.Add(nominationid)

            Dim nominatorlastfirstname As StringValuePropertyInfo = New StringValuePropertyInfo()
            With nominatorlastfirstname
                .Name = "NominatorLastFirstName"
                .ColumnName = "NOMINATOR_LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Nominator Last First Name"
                .Description = "Nominator Last First Name"
                .IsValueType = True
                ' Values for this column are limited to 80 characters.
                .MaxLength = 80
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "FULL_NAME"
            End With
            ThisSchema.Add(nominatorlastfirstname)

            Dim nominationmarkedasreadflag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With nominationmarkedasreadflag
                .Name = "NominationMarkedAsReadFlag"
                .ColumnName = "NOMINATION_MARKED_AS_READ_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Nomination Marked As Read"
                .Description = "Nomination Marked As Read"
                .IsValueType = True
                ' CType(0, Boolean) is False, so the read flag defaults to False.
                .DefaultValue = CType(0, Boolean)
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "YES_NO"
            End With
            ThisSchema.Add(nominationmarkedasreadflag)

            Dim awardid As LongValuePropertyInfo = New LongValuePropertyInfo()
            With awardid
                .Name = "AwardId"
                .ColumnName = "AWARD_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Award Id"
                .Description = ""
                .IsValueType = True
                .MinValue = CType(0, Long)
                .MaxValue = CType(99999999, Long)
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "NUMERIC_ID"
            End With
            ThisSchema.Add(awardid)

            Dim nominationreviewerid As LongValuePropertyInfo = New LongValuePropertyInfo()
            With nominationreviewerid
                .Name = "NominationReviewerId"
                .ColumnName = "NOMINATION_REVIEWER_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Nomination Reviewer Id"
                .Description = "Nomination Reviewer Id"
                .IsValueType = True
                ' Unlike the two key columns, this property has no KeyPosition and no range. Its
                ' fill priority is IdentityKey, whereas NomineeId uses NonKey, and it is the only
                ' property the item class lets callers set.
                .DatabaseFillPriority = DatabasePropertyLoadPriority.IdentityKey
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "NUMERIC_ID"
            End With
            ThisSchema.Add(nominationreviewerid)

            Dim nomineeid As LongValuePropertyInfo = New LongValuePropertyInfo()
            With nomineeid
                .Name = "NomineeId"
                .ColumnName = "NOMINEE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Nominee Id"
                .Description = "Nominee Id"
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.NonKey
                .MinValue = CType(0, Long)
                .MaxValue = CType(999999999, Long)
                .AccessModifier = AccessModifiers._Public
                .TypeRef = "NUMERIC_ID"
            End With
            ThisSchema.Add(nomineeid)

            Dim nominationdate As DateValuePropertyInfo = New DateValuePropertyInfo()
            With nominationdate
                .Name = "NominationDate"
                .ColumnName = "NOMINATION_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Nomination Date"
                .Description = "Nomination Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers._Public
                ' The TypeRef is kept in lower case exactly as written; it is a string label, not
                ' a .NET type.
                .TypeRef = "datetime"
            End With
            ThisSchema.Add(nominationdate)


#Region "Code Hook -- Schema Scope"

#End Region 'Code Hook

            ' Registration happens after all eight properties are added, so the schema is complete
            ' when it enters Schemas.
            Schemas.Add(ThisSchema)

        End Sub

#End Region

#Region " PropertyDescriptors "

        ''' <summary>
        ''' Gets a customized collection of PropertyDescriptor objects for a particular entity class.
        ''' </summary>
        ''' <returns>Property descriptors for this object.</returns>
        ''' <remarks>Developers may add, remove, re-sort, or do whatever to the resulting collection as desired.</remarks>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' The item type is resolved through the same App mapping InitializeClass uses, so
            ' descriptors describe whatever concrete class implements the item interface.
            Dim oType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardNominationReviewerView))
            ' FlattenHierarchy together with Static and Public lets the search also find a public
            ' shared PropertyDescriptors declared on a base class of the resolved type.
            Dim oMethod As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Static Or BindingFlags.Public)

            ' If no such method exists, the fallback is TypeDescriptor.GetProperties on the type,
            ' which returns every property with no bindable filter and no custom order.
            If oMethod Is Nothing Then

                'use the default implementation that does not require any static implementation in the entity class
                Return ComponentModel.TypeDescriptor.GetProperties(oType)

            Else
                ' The method is shared, so it is invoked with no target and no arguments. When the
                ' resolved type is the item class below, this returns its bindable, name-ordered
                ' descriptors.
                Return DirectCast(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

            End If

        End Function

#End Region

    End Class


    ''' <summary>
    ''' Award Nomination Reviewer View object.
    ''' </summary>
    <Serializable(), Description("Award Nomination Reviewer View")> _
        Public Class AwardNominationReviewerView
#Region "Code Hook -- Class Scope"

#End Region
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.AwardInfo.IAwardNominationReviewerView
#Region " Constructors "

        ''' <summary>
        ''' Initialize a new Award Nomination Reviewer View object, do not specify an instance of its collection type.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Initialize a new Award Nomination Reviewer View object, specify an instance of the collection object.
        ''' </summary>
        ''' <param name="Container">An instance of the collection object</param>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' This overload ties the object to a container while supplying no data row.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New( _
            ByVal Container As IBusinessObjectCollection, _
            ByVal Row As System.Data.DataRow)

            ' Builds the object over an existing DataRow, the form used when rows come from a
            ' load.
            MyBase.New(Container, Row)

        End Sub

        Public Sub New(ByVal Schema As ISchema)
            ' Builds the object from an explicit schema rather than from a container.
            MyBase.New(Schema)

#Region "Code Hook -- Constructor"
#End Region 'Code Hook

        End Sub

        ''' <summary>
        ''' Deserialization counterpart to the list's own, passing the stored data to the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
#Region "Code Hook -- Deserialization Constructor"
#End Region 'Code Hook
        End Sub

#End Region

#Region " Class Implementation "

        ''' <summary>
        ''' Gets the type of collection that contains this object.
        ''' </summary>
        ''' <returns>The type of collection that contains this object.</returns>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                'return the type of the collection that contains this object
                Return GetType(AwardNominationReviewerViewList)
            End Get
        End Property

#End Region

#Region " IAwardNominationReviewerView Implementation "

        ''' <summary>
        ''' Award Nomination Reviewer Id.
        ''' </summary>
        ''' <remarks>
        ''' Key.  Required. 
        ''' </remarks>
        Public ReadOnly Property NomineeReviewerId() As Long Implements CALNENIX.API.AwardInfo.IAwardNominationReviewerView.NomineeReviewerId
            Get
                ' Getter looks up the value by schema property name, so the string must match the
                ' Name set in InitializeSchema exactly. CType then converts the value to Long.
                Return CType(Me.Getter("NomineeReviewerId"), Long)
            End Get
        End Property
        ''' <summary>
        ''' Award Nomination Nomination Id.
        ''' </summary>
        ''' <remarks>
        ''' Key.  Required. 
        ''' </remarks>
        Public ReadOnly Property NominationId() As Long Implements CALNENIX.API.AwardInfo.IAwardNominationReviewerView.NominationId
            Get
                ' This is the second key column, read the same way by name.
                Return CType(Me.Getter("NominationId"), Long)
            End Get
        End Property
        ''' <summary>
        ''' Nominator Last First Name.
        ''' </summary>
        Public ReadOnly Property NominatorLastFirstName() As String Implements CALNENIX.API.AwardInfo.IAwardNominationReviewerView.NominatorLastFirstName
            Get
                ' The string is returned as stored, up to the 80-character schema limit.
                Return CType(Me.Getter("NominatorLastFirstName"), String)
            End Get
        End Property
        ''' <summary>
        ''' Nomination Marked As Read.
        ''' </summary>
        Public ReadOnly Property NominationMarkedAsReadFlag() As Boolean Implements CALNENIX.API.AwardInfo.IAwardNominationReviewerView.NominationMarkedAsReadFlag
            Get
                ' The flag is converted to Boolean; the schema default is False.
                Return CType(Me.Getter("NominationMarkedAsReadFlag"), Boolean)
            End Get
        End Property
        ''' <summary>
        ''' Award Id.
        ''' </summary>
        Public ReadOnly Property AwardId() As Long Implements CALNENIX.API.AwardInfo.IAwardNominationReviewerView.AwardId
            Get
                ' AwardId carries the narrower eight-digit range from the schema.
                Return CType(Me.Getter("AwardId"), Long)
            End Get
        End Property
        ''' <summary>
        ''' Nomination Reviewer Id.
        ''' </summary>
        Public Property NominationReviewerId() As Long Implements CALNENIX.API.AwardInfo.IAwardNominationReviewerView.NominationReviewerId
            Get
                Return CType(Me.Getter("NominationReviewerId"), Long)
            End Get
            Set(ByVal Value As Long)
                ' Setter writes by the same name Getter reads. This is the only property in the
                ' class with a Set accessor.
                Me.Setter("NominationReviewerId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Nominee Id.
        ''' </summary>
        Public ReadOnly Property NomineeId() As Long Implements CALNENIX.API.AwardInfo.IAwardNominationReviewerView.NomineeId
            Get
                ' Read by name; the schema marks it NonKey for fill priority.
                Return CType(Me.Getter("NomineeId"), Long)
            End Get
        End Property
        ''' <summary>
        ''' Nomination Date.
        ''' </summary>
        Public ReadOnly Property NominationDate() As DateTime Implements CALNENIX.API.AwardInfo.IAwardNominationReviewerView.NominationDate
            Get
                ' Date and DateTime are the same .NET type, so this conversion matches the
                ' declared return type.
                Return CType(Me.Getter("NominationDate"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Gets a customized collection of PropertyDescriptor objects for a particular entity class.
        ''' Only bindable properties are returned.
        ''' </summary>
        ''' <returns>Property descriptors for this object.</returns>
        ''' <remarks>Developers may add, remove, re-sort, or do whatever to the resulting collection as desired.</remarks>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The order of this array sets the order of the returned descriptors, matching the
            ' order in which InitializeSchema adds the columns.
            Dim propertyNames = New String() {"NomineeReviewerId", "NominationId", "NominatorLastFirstName", "NominationMarkedAsReadFlag", "AwardId", "NominationReviewerId", "NomineeId", "NominationDate"}
            ' This attribute array is the filter passed to GetProperties, so only properties that
            ' carry Bindable(True) are kept.
            Dim oAttributes() As System.Attribute = New System.Attribute() {New BindableAttribute(True)}
            ' Sort with a name array places the listed names first, in array order; any other
            ' descriptors follow in the collection's default order.
            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardNominationReviewerView)), oAttributes).Sort(propertyNames)
        End Function
#End Region

    End Class

End Namespace

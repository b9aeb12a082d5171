' Defines a read-only business object for the rows of a database view, along with a bindable,
' serializable collection of those objects. When the collection initializes, it resolves its
' concrete list and item types from their interfaces through App. InitializeSchema then builds a
' Schema that maps each property to a view column, with the two customer id columns forming the
' key. Fill(MasterCustomerId, SubCustomerId) replaces the Filter with those two ids and then runs
' the parameterless Fill. Each item reads its values through Getter by property name, so those
' names must match the schema entries. The list's PropertyDescriptors reaches the item type's
' shared PropertyDescriptors by reflection, which returns bindable properties in a fixed order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CommitteeInfo

Namespace CommitteeInfo

    <Serializable()>
    <DescriptionAttribute("A collection of Committee Search Representing Customers View objects")>
    <ListBindable(True)>
    <Bindable(True)>
        Partial Public Class CommitteeSearchRepresentingCustomersViewList
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersViewList
            
        #Region " Construction "

        Public Sub New()

            MyBase.New()

        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit ids straight to the base collection.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, OrgUnitId As String)

            MyBase.New(OrgId, OrgUnitId)

        End Sub
    
        ''' <summary>
        ''' Creates a named list owned by a parent business object. Any name given here is kept by
        ''' InitializeClass, which only fills in an empty name.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' Serialization constructor; it hands the stored state to the base collection unchanged.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)

        End Sub

        Protected Overrides Sub InitializeClass()

            ' Keeps any name that has already been set; only an empty name falls back to the class
            ' name.
            If Me.Name.Length = 0 Then Me.Name = "CommitteeSearchRepresentingCustomersViewList"
			
			CALNENIXNamespace = Enumerations.NamespaceEnum.CommitteeInfo

            ' InitializeSchema names its Schema after _ListInterface.FullName, so that method
            ' relies on this field holding the list interface.
            _ListInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersViewList)
            ' The concrete types come from App's interface-to-type mapping rather than from this
            ' class, so the item type may be whatever App registers for the item interface.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
            

        End Sub

        #End Region

        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As ICommitteeSearchRepresentingCustomersView Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersViewList.Item
            Get

                ' Out-of-range indexes return Nothing instead of throwing. For example, with 3
                ' items, index 3 or -1 yields Nothing, while 0 to 2 return the cast item.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), ICommitteeSearchRepresentingCustomersView)
                Else
                    Return Nothing
                End If

            End Get
        End Property

        ''' <summary>
        ''' Clearing the filter first means repeated calls never stack criteria from an earlier
        ''' search. The two keys match the schema property names, which are also the key columns at
        ''' positions 1 and 2.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As String) Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersViewList.Fill

            Filter.Reset()
            Filter.Add("MasterCustomerId", MasterCustomerId)
            Filter.Add("SubCustomerId", SubCustomerId)

            Fill()

        End Sub


        Public Function Add(ByVal Item As ICommitteeSearchRepresentingCustomersView) As Integer Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersViewList.Add

            ' The returned index assumes the base Add appends at the end. For example, with 2
            ' items already present, the new item is counted as 3 and index 2 is returned.
            MyBase.Add(Item)

            Return Me.Count - 1

        End Function

        Public Function AddNew() As ICommitteeSearchRepresentingCustomersView Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersViewList.AddNew

            ' Calling AddNew through the BindingList(Of IBusinessObject) view of this list goes
            ' through the binding-list path. That path creates the object and also places it in
            ' the list.
            Return DirectCast(DirectCast(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), ICommitteeSearchRepresentingCustomersView)

        End Function

        ''' <summary>
        ''' Unlike AddNew, this builds the object through BaseCreateNew and marks it as new before
        ''' returning it typed to the item interface.
        ''' </summary>
        Public Function CreateNew() As ICommitteeSearchRepresentingCustomersView Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersViewList.CreateNew

            ' Get our base object
            Dim o = BaseCreateNew()

            ' Flag this object as NEW. This does NOT mean that the object is not Dirty!
            o.IsNewObjectFlag = True

            ' Return properly typed object
            Return DirectCast(o, ICommitteeSearchRepresentingCustomersView)

        End Function

        ''' <summary>
        ''' Shadows hides the base Remove for callers holding this class, giving a typed signature
        ''' that still forwards to the base removal.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As ICommitteeSearchRepresentingCustomersView) Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersViewList.Remove

            MyBase.Remove(Item)

        End Sub


        #Region " Schema Definition "

        ''' <summary>
        ''' One PropertyInfo is built per view column and added in turn, and the finished Schema is
        ''' registered in Schemas. The Name values here are the same strings the item class passes
        ''' to Getter and that Fill uses as filter keys, so renaming one side breaks the lookups.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' Initialize our Schema object
            Dim oSchema As Schema = New Schema()

            ' Set our Schema information
            oSchema.Name = _ListInterface.FullName
			oSchema.ItemCaption = "Committee Search Representing Customers View"
			oSchema.TableName = "COM_SEARCH_REPRESENTING_CUSTOMERS_VW"
			oSchema.UsePrimarySearchGroup = "False"

			' The schema is flagged as a database view, which matches the item class exposing only
			' read-only properties.
			oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

			' Create and initialize our PropertyInfo objects, and add them to the Schema.

			' MasterCustomerId PropertyInfo Object
			Dim piMasterCustomerId As StringValuePropertyInfo = New StringValuePropertyInfo
			With piMasterCustomerId
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.StringProperty
				.Caption = "Master Customer Id"
				.Description = "Master Customer Id"
				.IsValueType = True
				.IsRequired = True
				' KeyPosition 1 here and 2 on SubCustomerId make the pair of ids the composite key
				' for a row.
				.KeyPosition = 1
				' The maximum length is read from the application's runtime parameters, so it
				' follows the configured customer id length rather than a constant. This column is
				' also given uppercase capitalization and left padding with '0'.
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = Enumerations.CapitalizationRuleEnum.UppercaseAll
				.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "CUSTOMER_ID"

			End With

			oSchema.Add(piMasterCustomerId)

			' SubCustomerId PropertyInfo Object
			Dim piSubCustomerId As StringValuePropertyInfo = New StringValuePropertyInfo
			With piSubCustomerId
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.StringProperty
				.Caption = "Sub Customer Id"
				.Description = "Sub Customer Id"
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				' SubCustomerId has a fixed maximum of 5 and, unlike MasterCustomerId, declares no
				' capitalization or padding rules.
				.MaxLength = 5
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "SUB_SEQUENCE"

			End With

			oSchema.Add(piSubCustomerId)

			' ClassCodeDescription PropertyInfo Object
			Dim piClassCodeDescription As StringValuePropertyInfo = New StringValuePropertyInfo
			With piClassCodeDescription
				.Name = "ClassCodeDescription"
				.ColumnName = "CLASS_CODE_DESCR"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.StringProperty
				.Caption = "Class Code Description"
				.Description = "Class Code Description"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "varchar"

			End With

			oSchema.Add(piClassCodeDescription)

			' LabelName PropertyInfo Object
			Dim piLabelName As StringValuePropertyInfo = New StringValuePropertyInfo
			With piLabelName
				.Name = "LabelName"
				' Column names are mapped exactly as written, so label_name and search_name stay
				' lowercase while the other columns are uppercase.
				.ColumnName = "label_name"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.StringProperty
				.Caption = "Label Name"
				.Description = "Label Name"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 80
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "varchar"

			End With

			oSchema.Add(piLabelName)

			' LastFirstName PropertyInfo Object
			Dim piLastFirstName As StringValuePropertyInfo = New StringValuePropertyInfo
			With piLastFirstName
				.Name = "LastFirstName"
				.ColumnName = "LAST_FIRST_NAME"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.StringProperty
				.Caption = "Last First Name"
				.Description = "Last First Name"
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "FULL_NAME"

			End With

			oSchema.Add(piLastFirstName)

			' SearchName PropertyInfo Object
			Dim piSearchName As StringValuePropertyInfo = New StringValuePropertyInfo
			With piSearchName
				.Name = "SearchName"
				.ColumnName = "search_name"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.StringProperty
				.Caption = "Search Name"
				.Description = "Search Name"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 80
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "varchar"

			End With

			oSchema.Add(piSearchName)

			' RecordType PropertyInfo Object
			Dim piRecordType As StringValuePropertyInfo = New StringValuePropertyInfo
			With piRecordType
				.Name = "RecordType"
				.ColumnName = "RECORD_TYPE"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.StringProperty
				.Caption = "Record Type"
				.Description = "Record Type"
				.IsValueType = True
				.IsRequired = True
				' RecordType holds a single character, matching its char type reference.
				.MaxLength = 1
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "char"

			End With

			oSchema.Add(piRecordType)

			' City PropertyInfo Object
			Dim piCity As StringValuePropertyInfo = New StringValuePropertyInfo
			With piCity
				.Name = "City"
				.ColumnName = "CITY"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.StringProperty
				.Caption = "City"
				.Description = "City"
				.IsValueType = True
				.MaxLength = 40
				' City uses title case, while State below uses full uppercase.
				.Capitalization = Enumerations.CapitalizationRuleEnum.TitleCase
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "ADDRESS_CITY"

			End With

			oSchema.Add(piCity)

			' State PropertyInfo Object
			Dim piState As StringValuePropertyInfo = New StringValuePropertyInfo
			With piState
				.Name = "State"
				.ColumnName = "STATE"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.StringProperty
				.Caption = "State"
				.Description = "State"
				.IsValueType = True
				.MaxLength = 40
				.Capitalization = Enumerations.CapitalizationRuleEnum.UppercaseAll
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "STATE_CODE"

			End With

			oSchema.Add(piState)

			' PrimaryEmailAddress PropertyInfo Object
			Dim piPrimaryEmailAddress As StringValuePropertyInfo = New StringValuePropertyInfo
			With piPrimaryEmailAddress
				.Name = "PrimaryEmailAddress"
				.ColumnName = "PRIMARY_EMAIL_ADDRESS"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.StringProperty
				.Caption = "Primary Email Address"
				.Description = "Primary Email Address"
				.IsValueType = True
				.MaxLength = 100
				.ValidationExpression = "^.+@[\w-]+\.\w+"
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "EMAIL_ADDRESS"

			End With

			oSchema.Add(piPrimaryEmailAddress)

			' CustomerClassCode PropertyInfo Object
			Dim piCustomerClassCode As New CodePropertyInfo
			' The customer class is a code property typed as AppCode rather than a plain string.
			' Its "Type" parameter of CUSTOMER_CLASS ties it to that code type.
			With piCustomerClassCode
				.Name = "CustomerClassCode"
				.ColumnName = "CUSTOMER_CLASS_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Customer Class"
				.Description = "Customer Class"
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Type", "CUSTOMER_CLASS", False))
			End With

			oSchema.Add(piCustomerClassCode)

            ' Add our Schema to the Schemas collection
            Schemas.Add(oSchema)

        End Sub

        #End Region

        ''' <summary>
        ''' Resolves the concrete item type and looks for a public shared PropertyDescriptors on it,
        ''' including inherited ones through FlattenHierarchy. If none is found, it falls back to
        ''' TypeDescriptor.GetProperties for that type.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim descriptorsMethod As System.Reflection.MethodInfo
            Dim itemType As System.Type = App.GetAPITypeForInterface(GetType(API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView))

            descriptorsMethod = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If descriptorsMethod Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
            End If

            ' The method is shared and takes no arguments, so it is invoked with no instance and
            ' no parameters. Its result must be a PropertyDescriptorCollection or the cast throws.
            Return DirectCast(descriptorsMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

        End Function
        
    End Class

    <Serializable()> _
    <DescriptionAttribute("Committee Search Representing Customers View")> _
    Partial Public Class CommitteeSearchRepresentingCustomersView

        Inherits BusinessObject
        Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView


        #Region " Construction "

        ''' <summary>
        ''' The parameterless constructor implicitly calls the base parameterless constructor.
        ''' </summary>
        Public Sub New()

        End Sub


        Public Sub New(ByVal Container As IBusinessObjectCollection)

            ' Passing Nothing for the row gives an object attached to the container but without a
            ' data row.
            MyBase.New(Container, Nothing)

        End Sub


        ''' <summary>
        ''' The object takes its values from the given DataRow and belongs to the given container.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

            ' Initialize our base object with our schema
            MyBase.New(Container, Row)

        End Sub


        ''' <summary>
        ''' Builds the object from an explicit schema instead of taking it from a container.
        ''' </summary>
        Public Sub New(ByVal Schema As Core.ISchema)

            MyBase.New(Schema)

        End Sub


        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)
            
        End Sub


        #End Region

        ''' <summary>
        ''' Links each item back to its list class, the type that defines the schema used by these
        ''' getters.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type

            Get
                Return GetType(CommitteeSearchRepresentingCustomersViewList)
            End Get

        End Property

        #Region " Property Get/Set "

		Public Overridable ReadOnly Property MasterCustomerId as System.String Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView.MasterCustomerId
			Get
				' Every getter reads through Getter using its schema property name and casts the
				' result. A name that differs from the schema's Name entry breaks the lookup.
				Return CType(Getter("MasterCustomerId"), System.String)
			End Get
		End Property


		Public Overridable ReadOnly Property SubCustomerId as System.String Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView.SubCustomerId
			Get
				Return CType(Getter("SubCustomerId"), System.String)
			End Get
		End Property


		Public Overridable ReadOnly Property CustomerClassCode as CALNENIX.API.Core.ICode Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView.CustomerClassCode
			Get
				' DirectCast requires Getter to return an ICode for this property, which fits the
				' CodePropertyInfo typed as AppCode in the schema.
				Return DirectCast(Getter("CustomerClassCode"), CALNENIX.API.Core.ICode)
			End Get
		End Property


		''' <summary>
		''' This property is not part of the interface. It reads the same CustomerClassCode entry
		''' with Getter's second argument set to True and converts the result to String.
		''' </summary>
		Public ReadOnly Property CustomerClassCodeString As String
			Get
				Return CType(Getter("CustomerClassCode", True), String)
			End Get
		End Property


		Public Overridable ReadOnly Property ClassCodeDescription as System.String Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView.ClassCodeDescription
			Get
				Return CType(Getter("ClassCodeDescription"), System.String)
			End Get
		End Property


		Public Overridable ReadOnly Property LabelName as System.String Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView.LabelName
			Get
				Return CType(Getter("LabelName"), System.String)
			End Get
		End Property


		Public Overridable ReadOnly Property LastFirstName as System.String Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView.LastFirstName
			Get
				Return CType(Getter("LastFirstName"), System.String)
			End Get
		End Property


		Public Overridable ReadOnly Property SearchName as System.String Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView.SearchName
			Get
				Return CType(Getter("SearchName"), System.String)
			End Get
		End Property


		Public Overridable ReadOnly Property RecordType as System.String Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView.RecordType
			Get
				Return CType(Getter("RecordType"), System.String)
			End Get
		End Property


		Public Overridable ReadOnly Property City as System.String Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView.City
			Get
				Return CType(Getter("City"), System.String)
			End Get
		End Property


		Public Overridable ReadOnly Property State as System.String Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView.State
			Get
				Return CType(Getter("State"), System.String)
			End Get
		End Property


		Public Overridable ReadOnly Property PrimaryEmailAddress as System.String Implements CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView.PrimaryEmailAddress
			Get
				Return CType(Getter("PrimaryEmailAddress"), System.String)
			End Get
		End Property


		#End Region ' Property Get/Set


            Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
                ' In Visual Basic, a bound of 10 gives 11 slots, one for each interface property
                ' from MasterCustomerId to PrimaryEmailAddress.
                Dim sortOrder(10) As String
                Dim attributes(0) As Attribute
                Dim props As System.ComponentModel.PropertyDescriptorCollection

                sortOrder(0) = "MasterCustomerId"
                sortOrder(1) = "SubCustomerId"
                sortOrder(2) = "CustomerClassCode"
                sortOrder(3) = "ClassCodeDescription"
                sortOrder(4) = "LabelName"
                sortOrder(5) = "LastFirstName"
                sortOrder(6) = "SearchName"
                sortOrder(7) = "RecordType"
                sortOrder(8) = "City"
                sortOrder(9) = "State"
                sortOrder(10) = "PrimaryEmailAddress"
                ' The single BindableAttribute(True) restricts the lookup to bindable properties
                ' of the concrete item type.
                attributes(0) = New BindableAttribute(True)
                props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView)), attributes)

                ' PropertyDescriptorCollection.Sort places the named properties first in the order
                ' listed. Any other returned property, such as CustomerClassCodeString if it is
                ' included, follows in the collection's default order.
                Return props.Sort(sortOrder)

            End Function


    End Class


End Namespace

' Defines a customer continuing-education credits view as a bindable collection class and a
' per-row business object class. Every property in its schema is marked read access. The list
' class builds the schema that maps each property name to a column of the
' TRN_CUSTOMER_CE_CREDITS_VW database view. It resolves its concrete list and item types from the
' API interfaces through App.GetAPITypeForInterface. Each row reads its values by property name
' through the base Getter, so those names must match the schema names built in InitializeSchema.
' The list's shared PropertyDescriptors finds the item type's own shared PropertyDescriptors by
' reflection and calls it, falling back to TypeDescriptor when none exists.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core


Namespace TranscriptInfo
    ''' <summary>
    ''' Collection whose items are handed out as ITranscriptCustomerCECreditsView. InitializeClass
    ''' fixes its name, namespace and list and item types, and InitializeSchema supplies the column
    ''' metadata that the row class reads by name.
    ''' </summary>
    <Serializable(),
   System.ComponentModel.Description("A collection of Transcript Customer CE Credits View objects"),
     System.ComponentModel.ListBindable(True),
     System.ComponentModel.Bindable(True)>
    Public Class TranscriptCustomerCECreditsViewList
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsViewList

#Region " Constructors "

        ''' <summary>
        ''' Parameterless form; all setup is left to BusinessObjectCollection, which is expected to
        ''' call the overridden InitializeClass and InitializeSchema.
        ''' </summary>
        Public Sub New()

            MyBase.New()

        End Sub

        ''' <summary>
        ''' Creates the list scoped to the given organization and organization unit, which are
        ''' passed unchanged to the base.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' Creates the list as a named child of a parent business object; because the name is set
        ''' here, InitializeClass keeps it instead of applying the default.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' Deserialization constructor used with the Serializable attribute; restoring state is
        ''' left entirely to the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)

        End Sub

#End Region



#Region " Schema "


        ''' <summary>
        ''' This method ensures that valid defaults are present in certain extended type information.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Only fills the default name when none was supplied, so a name given through the
            ' (Name, ParentObject) constructor is preserved.
            If Name.Length = 0 Then Name = "TranscriptCustomerCECreditsViewList"

            CALNENIXNamespace = Enumerations.NamespaceEnum.TranscriptInfo

            ' The interfaces are fixed, but the concrete types are looked up at runtime rather
            ' than named directly; PropertyDescriptors below uses the same lookup for the item
            ' type.
            _ListInterface = GetType(API.TranscriptInfo.ITranscriptCustomerCECreditsViewList)
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            _ItemInterface = GetType(API.TranscriptInfo.ITranscriptCustomerCECreditsView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ''' <summary>
        ''' Creates a strongly-typed interface to the item at the specified index.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.TranscriptInfo.ITranscriptCustomerCECreditsView _
            Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsViewList.Item

            Get
                ' An out-of-range index returns Nothing instead of throwing. For example, in a
                ' three-item list both Item(3) and Item(-1) give Nothing, while Item(2) returns
                ' the last item.
                If nIndex >= 0 And nIndex < Me.Items.Count Then

                    Return CType(Me.Items(nIndex), CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsView)

                Else

                    Return Nothing

                End If

            End Get

        End Property

        ''' <summary>
        ''' Adds a new strongly-typed item to the collection.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As API.TranscriptInfo.ITranscriptCustomerCECreditsView) As Integer _
            Implements API.TranscriptInfo.ITranscriptCustomerCECreditsViewList.Add

            ' The cast to IBusinessObject selects the base Add overload rather than recursing into
            ' this one. The returned index is Count - 1 taken after the add, so adding to a list
            ' of two items returns 2.
            MyBase.Add(CType(Item, IBusinessObject))

            Return Me.Count - 1

        End Function

        ''' <summary>
        ''' Adds a new strongly-typed item to the collection and triggers an AddNew call to the interface.
        ''' </summary>
        Public Overloads Function AddNew() As API.TranscriptInfo.ITranscriptCustomerCECreditsView _
            Implements API.TranscriptInfo.ITranscriptCustomerCECreditsViewList.AddNew

            ' The base AddNew creates the item and adds it; this overload only narrows the result
            ' to the item interface.
            Return CType(MyBase.AddNew, API.TranscriptInfo.ITranscriptCustomerCECreditsView)

        End Function

        ''' <summary>
        ''' Creates and returns (but does not add) a new object of the list's item type.
        ''' </summary>
        Public Overloads Function CreateNew() As API.TranscriptInfo.ITranscriptCustomerCECreditsView _
            Implements API.TranscriptInfo.ITranscriptCustomerCECreditsViewList.CreateNew

            Dim Item As IBusinessObject

            ' The object is created but not placed in the list. It is flagged as new before being
            ' handed to the caller, who can add it later through Add.
            Item = MyBase.BaseCreateNew
            Item.IsNewObjectFlag = True

            Return CType(Item, API.TranscriptInfo.ITranscriptCustomerCECreditsView)

        End Function

        ''' <summary>
        ''' Removes the specified object from the list.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As API.TranscriptInfo.ITranscriptCustomerCECreditsView) _
            Implements API.TranscriptInfo.ITranscriptCustomerCECreditsViewList.Remove

            ' As in Add, the cast routes the call to the base Remove overload instead of back into
            ' this method.
            MyBase.Remove(CType(Item, IBusinessObject))

        End Sub

        ''' <summary>
        ''' Initializes the Schema for this object.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' The schema is keyed by the list interface's full name, not the class name, and it
            ' describes a database view rather than a table.
            Dim Schema As ISchema = New Schema

            ' Initialize core type information.
            Schema.Name = _ListInterface.FullName

            Schema.ItemCaption = "Transcript Customer CE Credits View"
            Schema.TableName = "TRN_CUSTOMER_CE_CREDITS_VW"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            Dim vpi As StringValuePropertyInfo

            ' First key column, a Long limited to twelve digits either way, from -999999999999 to
            ' 999999999999.
            Dim lpi As New Core.LongValuePropertyInfo
            With lpi
                .Name = "TranscriptCustomerTranscriptId"
                .ColumnName = "TRN_CUS_TRANSCRIPT_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Key
                .Caption = "Transcript Customer Transcript Id"
                .Description = "This value property displays the transcript customer's transcript ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = New Long?(-999999999999)
                .MaxValue = New Long?(999999999999)
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(lpi)


            'Create and set the schema information for the Customer Id Property.
            vpi = New StringValuePropertyInfo
            With vpi
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Key
                .Caption = "Master Customer Id"
                .Description = "This value property displays the customer ID."
                .IsValueType = True
                .IsRequired = True
                ' The length limit comes from application runtime parameters, so it can differ per
                ' installation, unlike the fixed lengths below. Values are uppercased and padded
                ' with '0' characters, with an empty prefix.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Add_Zeros
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Read

                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(vpi)


            ' Integer key limited to three digits either way, from -999 to 999.
            Dim ipi As New Core.IntegerValuePropertyInfo
            With ipi
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Key
                .Caption = "Sub Customer Id"
                .Description = "This value property displays the subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = New Integer?(-999)
                .MaxValue = New Integer?(999)
                .AccessModifier = Enumerations.AccessModifiers.Read

                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(ipi)
            'Create and set the Schema Properties.
            vpi = New StringValuePropertyInfo
            With vpi
                .Name = "ProgramTitle"
                .ColumnName = "PROGRAM_TITLE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Key
                .Caption = "Program Title"
                .Description = "This value property displays the program title."
                .IsValueType = True
                .IsRequired = True
                ' Required and limited to 50 characters. This and the three keys above are the
                ' only properties marked IsRequired.
                .MaxLength = 50
                .AccessModifier = Enumerations.AccessModifiers.Read

                .TypeRef = "MEDIUM_DESCRIPTION"

            End With

            Schema.Add(vpi)

            ' Uses its own variable, tpi, but is configured like the other strings. It is not
            ' required, allows 8000 characters and uses the raw varchar TypeRef instead of a named
            ' domain.
            Dim tpi As New StringValuePropertyInfo
            With tpi
                .Name = "SubProgram"
                .ColumnName = "SUB_PROGRAM"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Key
                .Caption = "Sub Program"
                .Description = "This value property displays the sub-program."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            Schema.Add(tpi)

            'Create and set the Schema Properties.
            vpi = New StringValuePropertyInfo
            ' The credit year is held as a string of up to 8000 characters, not as a number, so it
            ' compares and sorts as text.
            With vpi
                .Name = "CECreditYear"
                .ColumnName = "CE_CREDIT_YEAR"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Key
                .Caption = "CE Credit Year"
                .Description = "This value property displays the year the CE credit was given."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            Schema.Add(vpi)

            ' The date carries no min, max or default value, unlike the numeric properties.
            Dim dpi As New DateValuePropertyInfo
            With dpi
                .Name = "CECreditDate"
                .ColumnName = "CE_CREDIT_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Key
                .Caption = "CE Credit Date"
                .Description = "This value property displays the date the CE credit was given."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            Schema.Add(dpi)
            'Create and set the Schema Properties.

            Dim mpi As New DecimalValuePropertyInfo
            ' Decimal credits default to 0 and are limited to two decimal places within
            ' -99999999.99 to 99999999.99.
            With mpi
                .Name = "CECredits"
                .ColumnName = "CE_CREDITS"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Key
                .Caption = "CE Credits"
                .Description = "This value property displays the CE credits."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = New Decimal?(-99999999.99D)
                .MaxValue = New Decimal?(99999999.99D)
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "CE_CREDIT"
            End With
            Schema.Add(mpi)

            vpi = New StringValuePropertyInfo
            With vpi
                ' Status code without a MaxLength, uppercased like MasterCustomerId. The row class
                ' gives this property the only setter among its properties, even though the schema
                ' marks it Read.
                .Name = "TranscriptStatusCode"

                .ColumnName = "TRANSCRIPT_STATUS_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Key
                .Caption = "Transcript Status"
                .Description = "This value property displays the transcript customer's transcript status"
                .IsValueType = True
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(vpi)

            ' The only property declared as a code: typed AppCode with PropertyTypeEnum.Code and
            ' the parameter Type = CE_CREDIT_TYPE. The row class exposes it both as an ICode and,
            ' through CECreditTypeString, as a string.
            Dim cpi As New CodePropertyInfo
            With cpi
                .Name = "CECreditType"
                .ColumnName = "CE_CREDIT_TYPE"

                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "CE Credit Type"
                .Description = "This code property displays the CE Credit Type code."
                .AccessModifier = Enumerations.AccessModifiers.Read
                .Parameters.Add(New CodeParameter("Type", "CE_CREDIT_TYPE", False))
            End With
            Schema.Add(cpi)

            ' Add the Schema to the Schema collection
            Schemas.Add(Schema)

        End Sub

#End Region


        ''' <summary>
        ''' Shared entry point for binding metadata about the list's items, resolved against the
        ''' same item type that InitializeClass uses.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim t As Type
            Dim oMethodInfo As System.Reflection.MethodInfo

            t = App.GetAPITypeForInterface(GetType(API.TranscriptInfo.ITranscriptCustomerCECreditsView))

            ' Check for a "PropertyDescriptors" shared method.
            oMethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public)
            ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class
            ' count. When the item type has none, the default reflected property set is returned.
            If oMethodInfo Is Nothing Then

                Return System.ComponentModel.TypeDescriptor.GetProperties(t)

            Else

                ' The method is shared, so it is invoked with no target and no arguments, and its
                ' result is cast to a PropertyDescriptorCollection.
                Return CType(oMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

            End If

        End Function


    End Class


    ''' <summary>
    ''' One row of the view. Every value is read through the base Getter by the schema property
    ''' name, so renaming a property here or in InitializeSchema alone breaks the lookup.
    ''' </summary>
    <Serializable(),
System.ComponentModel.Description("Transcript Customer CE Credits View")>
    Public Class TranscriptCustomerCECreditsView
        Inherits BusinessObject
        Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsView


#Region " Constructors "

        Public Sub New()

            MyBase.New()

        End Sub

        ''' <summary>
        ''' Row attached to a container collection with no backing DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)

            MyBase.New(Container, Nothing)

        End Sub

        ''' <summary>
        ''' Row attached to a container and populated from an existing DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

            MyBase.New(Container, Row)

        End Sub

        ''' <summary>
        ''' Row built directly from a schema, without a container.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)

            MyBase.New(Schema)

        End Sub

        ''' <summary>
        ''' Deserialization constructor; restoring state is left to the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)

        End Sub

#End Region


#Region " Schema "

        ''' <summary>
        ''' Ties the row back to its list class, whose InitializeSchema holds the metadata for the
        ''' names used in the getters below.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get

                Return GetType(Generated.TranscriptInfo.TranscriptCustomerCECreditsViewList)

            End Get
        End Property

#End Region
        ''' <summary>
        ''' Holds the Transcript Customer Transcript Id
        ''' </summary>
        Public Overridable ReadOnly Property TranscriptCustomerTranscriptId() As Long Implements API.TranscriptInfo.ITranscriptCustomerCECreditsView.TranscriptCustomerTranscriptId
            Get
                ' The name passed to Getter must equal the schema .Name exactly, and the boxed
                ' value is converted to Long by CType.
                Return CType(Getter("TranscriptCustomerTranscriptId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Holds the Master Customer Id
        ''' </summary>
        Public Overridable ReadOnly Property MasterCustomerId() As String Implements API.TranscriptInfo.ITranscriptCustomerCECreditsView.MasterCustomerId
            Get
                ' String key read by the same name-based lookup, under the schema's length,
                ' uppercase and padding rules.
                Return CType(Getter("MasterCustomerId"), String)
            End Get
        End Property

        ''' <summary>
        ''' Holds the Sub Customer Id
        ''' </summary>
        Public Overridable ReadOnly Property SubCustomerId() As Integer Implements API.TranscriptInfo.ITranscriptCustomerCECreditsView.SubCustomerId
            Get
                ' Integer key read by name through Getter.
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
        End Property

        ''' <summary>
        ''' Holds the Program Title
        ''' </summary>
        Public Overridable ReadOnly Property ProgramTitle() As String Implements API.TranscriptInfo.ITranscriptCustomerCECreditsView.ProgramTitle
            Get
                Return CType(Getter("ProgramTitle"), String)
            End Get
        End Property

        ''' <summary>
        ''' Holds the Sub Program
        ''' </summary>
        Public Overridable ReadOnly Property SubProgram() As String Implements API.TranscriptInfo.ITranscriptCustomerCECreditsView.SubProgram
            Get
                Return CType(Getter("SubProgram"), String)
            End Get
        End Property

        ''' <summary>
        ''' Holds the CE Credit Year
        ''' </summary>
        Public Overridable ReadOnly Property CECreditYear() As String Implements API.TranscriptInfo.ITranscriptCustomerCECreditsView.CECreditYear
            Get
                Return CType(Getter("CECreditYear"), String)
            End Get
        End Property

        ''' <summary>
        ''' Holds the CE Credit Date
        ''' </summary>
        Public Overridable ReadOnly Property CECreditDate() As Date Implements API.TranscriptInfo.ITranscriptCustomerCECreditsView.CECreditDate
            Get
                ' Read by name and converted to Date by CType; the schema gives this property no
                ' default value.
                Return CType(Getter("CECreditDate"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Holds the CE Credit Type
        ''' </summary>
        Public Overridable ReadOnly Property CECreditType() As Core.ICode Implements API.TranscriptInfo.ITranscriptCustomerCECreditsView.CECreditType
            Get
                ' Returns the code object; CECreditTypeString reads the same property in its
                ' string form.
                Return CType(Getter("CECreditType"), Core.ICode)
            End Get
        End Property

        ''' <summary>
        ''' Holds the CE Credit Type represented as a string.
        ''' </summary>
        Public ReadOnly Property CECreditTypeString() As String Implements API.TranscriptInfo.ITranscriptCustomerCECreditsView.CECreditTypeString
            Get
                ' The extra True argument asks Getter for the string representation of the code
                ' instead of the ICode object; both properties share the schema entry
                ' CECreditType.
                Return CType(Getter("CECreditType", True), String)
            End Get
        End Property

        ''' <summary>
        ''' Holds the CE Credits
        ''' </summary>
        Public Overridable ReadOnly Property CECredits() As Decimal Implements API.TranscriptInfo.ITranscriptCustomerCECreditsView.CECredits
            Get
                ' Read by name and converted to Decimal; the schema defaults this value to 0.
                Return CType(Getter("CECredits"), Decimal)
            End Get
        End Property

        ''' <summary>
        ''' Holds the Transcript Customer Transcript Status
        ''' </summary>
        Public Overridable Property TranscriptStatusCode() As String Implements API.TranscriptInfo.ITranscriptCustomerCECreditsView.TranscriptStatusCode
            Get
                Return CType(Getter("TranscriptStatusCode"), String)
            End Get
            Set(ByVal Value As String)
                ' Writes go through the base Setter under the same name used by the getter.
                Setter("TranscriptStatusCode", Value)
            End Set
        End Property


        ''' <summary>
        ''' Returns the bindable properties of the resolved item type in a fixed display order. This
        ''' is the method the list's PropertyDescriptors finds by reflection when the resolved type
        ''' is this class.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' sOrder(9) has ten slots, one for each name below. It lists CECreditType before
            ' CECredits, which is not the order used in the schema.
            Dim sOrder(9) As String
            Dim Attrs(0) As System.Attribute
            Dim mpd, pd As System.ComponentModel.PropertyDescriptorCollection

            sOrder(0) = "TranscriptCustomerTranscriptId"
            sOrder(1) = "MasterCustomerId"
            sOrder(2) = "SubCustomerId"
            sOrder(3) = "ProgramTitle"
            sOrder(4) = "SubProgram"
            sOrder(5) = "CECreditYear"
            sOrder(6) = "CECreditDate"
            sOrder(7) = "CECreditType"
            sOrder(8) = "CECredits"
            sOrder(9) = "TranscriptStatusCode"

            ' Only properties marked Bindable(True) are fetched, through App.TypeCache rather than
            ' TypeDescriptor directly.
            Attrs(0) = New System.ComponentModel.BindableAttribute(True)
            mpd = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.TranscriptInfo.ITranscriptCustomerCECreditsView)), Attrs)

            ' Sort returns a new collection in which the names in sOrder come first in that order.
            ' Any property not listed, such as CECreditTypeString, comes after them.
            pd = mpd.Sort(sOrder)

            Return pd

        End Function

    End Class
End Namespace

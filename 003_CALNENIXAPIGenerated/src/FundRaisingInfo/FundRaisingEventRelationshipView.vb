' Exposes one database view as a list of typed, read-only rows. The list class builds a cached
' schema that maps each column of FND_EVENT_RELATIONSHIP_VW to a property name, type and length,
' with a two-part key of RegistrantId and RelatedRegistrantId. Fill(RegistrantId,
' RelatedRegistrantId) replaces the filter with those two keys and then runs the base Fill. Each
' row object reads its values through Getter, using the same property names the schema declares.
' Concrete types are never named directly: both classes resolve them from the interfaces through
' Global.App.GetAPITypeForInterface, and the list's PropertyDescriptors passes data-binding
' metadata on to the row type's own static method.
Imports System.ComponentModel
Imports System.Data
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Utilities


Namespace FundRaisingInfo
 
    ''' <summary>
    ''' Typed collection of view rows. It adds no storage of its own; every item lives in the base
    ''' collection and is cast to IFundRaisingEventRelationshipView on the way in or out.
    ''' </summary>
    <Serializable()> _
    <ComponentModel.Bindable(True)> _
    <ComponentModel.ListBindable(True)> _
    <ComponentModel.Description("A collection of Fund Raising Event Relationship View objects")> _
    Public Class FundRaisingEventRelationshipViewList
        Inherits BusinessObjectCollection
        Implements IFundRaisingEventRelationshipViewList
    
    
    ' ******************************************************************************
    '  Constructors
    ' ******************************************************************************
        Public Sub New()
            ' Parameterless form; Name is empty here, so InitializeClass will supply the default
            ' list name.
            MyBase.New()
        End Sub
    
        ''' <summary>
        ''' Both identifiers go to the base constructor unchanged; nothing in this class reads them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub


        ''' <summary>
        ''' Passes a caller-chosen Name and parent to the base; InitializeClass only overwrites Name
        ''' when it is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub    
        
        ''' <summary>
        ''' Deserialization constructor that the Serializable attribute relies on; all restored
        ''' state is rebuilt by the base class from info and context.
        ''' </summary>
        Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub    
    ' ******************************************************************************
    '  End Constructors
    ' ******************************************************************************
    
    ' ******************************************************************************
    '  Class Variables
    ' ******************************************************************************
        Protected Overrides Sub InitializeClass()
            ' A name that is already set is kept, and only an empty name is replaced, so lists
            ' created with an explicit Name keep it.
            If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventRelationshipViewList"
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo

            ' The list and item types are looked up from their interfaces rather than fixed to the
            ' classes in this file, so the base collection creates whatever type App registers for
            ' each interface.
            Me._ListInterface = GetType(IFundRaisingEventRelationshipViewList)
            Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)

            Me._ItemInterface = GetType(IFundRaisingEventRelationshipView)
            Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub
    ' ******************************************************************************
    '  End Class Variables
    ' ******************************************************************************
    
    ' ******************************************************************************
    '  Class Properties
    ' ******************************************************************************
    ' ******************************************************************************
    '  End Class Properties
    ' ******************************************************************************
    
    ' ******************************************************************************
    '  Class Methods
    ' ******************************************************************************
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventRelationshipView Implements IFundRaisingEventRelationshipViewList.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing: with three items,
                ' indexes 0 to 2 return rows, while -1 or 3 return Nothing. Both comparisons are
                ' always evaluated, which is harmless because neither can fail.
                If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                    Return CType(MyBase.Item(nIndex), IFundRaisingEventRelationshipView)
                Else
                    Return Nothing
                End If
            End Get
        End Property
    
        ''' <summary>
        ''' Populates the list based on the values in the Filter collection.  If
        ''' the Filter has not been filled with values then all values will be
        ''' retrieved.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal RegistrantId As String, ByVal RelatedRegistrantId As String) 
            ' The filter is cleared first so that conditions from an earlier Fill or caller do not
            ' combine with the two keys below. The two names match the KeyPosition 1 and 2
            ' properties in the schema.
            Filter.Reset()                                         
                        
            Filter.Add("RegistrantId", RegistrantId)                           
            Filter.Add("RelatedRegistrantId", RelatedRegistrantId)                           
            ' Delegates to the base parameterless Fill, which loads rows according to the Filter
            ' just built.
            Fill()          
        End Sub
      
        ''' <summary>
        ''' Returns Count - 1 as the new item's index, which holds when the base Add appends at the
        ''' end. For example, with two items already in the list the result is 2.
        ''' </summary>
        Public Function Add(ByVal Item As IFundRaisingEventRelationshipView) As Integer Implements IFundRaisingEventRelationshipViewList.Add
            MyBase.Add(CType(Item, IBusinessObject))
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Shadows hides the base AddNew so callers get the typed interface without casting; the
        ''' object itself comes from the base.
        ''' </summary>
        Public Shadows Function AddNew() As IFundRaisingEventRelationshipView Implements IFundRaisingEventRelationshipViewList.AddNew
            Return CType(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelationshipView)
        End Function
       
        ''' <summary>
        ''' Unlike AddNew, this goes through BaseCreateNew and sets IsNewObjectFlag here before
        ''' returning the typed object.
        ''' </summary>
        Public Shadows Function CreateNew() As IFundRaisingEventRelationshipView Implements IFundRaisingEventRelationshipViewList.CreateNew
            Dim o As CALNENIX.API.Core.IBusinessObject
            
            o = Me.BaseCreateNew()
            o.IsNewObjectFlag = True
            Return CType(o, CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelationshipView)
        End Function

        ''' <summary>
        ''' Casts to IBusinessObject so the base Remove finds the same instance that Add stored.
        ''' </summary>
        Public Sub Remove(ByVal Item As IFundRaisingEventRelationshipView) Implements IFundRaisingEventRelationshipViewList.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub
        ''' <summary>
        ''' This method is called once, the first time .Schema is called per AppDomain.  
        ''' It should be overriden by each class and provide the details that define each of 
        ''' the object's properties.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeSchema()
            ' Per the summary above, this runs once per AppDomain, so every property definition
            ' below is shared by all lists of this type; edits take effect only when the schema is
            ' first built.
            Dim o As ISchema
        
            o = New CALNENIX.API.Core.Schema
            ' The schema is named after the list interface's full name, not the class, so it keeps
            ' the same name whichever concrete type is registered.
            o.Name = _ListInterface.FullName
            o.ItemCaption = "Fund Raising Event Relationship View"

            '  This is o.TableName if the class has been defined in the 
            '  Object Utility and associated with a table.
            o.TableName = "FND_EVENT_RELATIONSHIP_VW"
            ' Marked as a view, and every property below is a DataValue with read-only accessors
            ' on the item, so rows are only read through this schema.
            o.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View

            
            ' First part of the composite key (KeyPosition 1). The .NET type is String even though
            ' TypeRef is NUMERIC_ID, so the value reaches callers as text.
            Dim prop_RegistrantId As StringValuePropertyInfo = CType(New StringValuePropertyInfo, StringValuePropertyInfo)
            With prop_RegistrantId
                .Name = "RegistrantId" 
                .ColumnName = "REGISTRANT_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Registrant Id"
                .Description = "Registrant Id"
                .IsValueType = True
                .KeyPosition = 1
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
                    
            End With
            o.Add(prop_RegistrantId)
            

            ' Second key part (KeyPosition 2). Together with RegistrantId it identifies a row, and
            ' these are the two values Fill filters on.
            Dim prop_RelatedRegistrantId As StringValuePropertyInfo = CType(New StringValuePropertyInfo, StringValuePropertyInfo)
            With prop_RelatedRegistrantId
                .Name = "RelatedRegistrantId" 
                .ColumnName = "RELATED_REGISTRANT_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Related Registrant Id"
                .Description = "Related Registrant Id"
                .IsValueType = True
                .KeyPosition = 2
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
                    
            End With
            o.Add(prop_RelatedRegistrantId)
            

            ' No KeyPosition is set, so this column is carried as data only and plays no part in
            ' row identity.
            Dim prop_RelatedCustomerId As StringValuePropertyInfo = CType(New StringValuePropertyInfo, StringValuePropertyInfo)
            With prop_RelatedCustomerId
                .Name = "RelatedCustomerId" 
                .ColumnName = "RELATED_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Related Customer Id"
                .Description = "Related Customer Id"
                .IsValueType = True
                
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
                    
            End With
            o.Add(prop_RelatedCustomerId)
            

            ' The only integer column. DefaultValue 0 sits inside the 0 to 999 range given by
            ' MinValue and MaxValue, so an unset value already meets the bound.
            Dim prop_RelatedSubId As IntegerValuePropertyInfo = CType(New IntegerValuePropertyInfo, IntegerValuePropertyInfo)
            With prop_RelatedSubId
                .Name = "RelatedSubId" 
                .ColumnName = "RELATED_SUB_ID"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Related Sub Id"
                .Description = "Related Sub Id"
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
                    
            End With
            o.Add(prop_RelatedSubId)
            

            ' String lengths differ per column: 80 for the family member name here, and 20, 40, 40
            ' and 60 for prefix, first, middle and last name below. They are held as MaxLength on
            ' each property.
            Dim prop_FamilyMemberName As StringValuePropertyInfo = CType(New StringValuePropertyInfo, StringValuePropertyInfo)
            With prop_FamilyMemberName
                .Name = "FamilyMemberName" 
                .ColumnName = "FAMILY_MEMBER_NAME"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Family Member Name"
                .Description = "Family Member Name"
                .IsValueType = True
                
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
                    
            End With
            o.Add(prop_FamilyMemberName)
            

            Dim prop_NamePrefix As StringValuePropertyInfo = CType(New StringValuePropertyInfo, StringValuePropertyInfo)
            With prop_NamePrefix
                .Name = "NamePrefix" 
                .ColumnName = "NAME_PREFIX"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Name Prefix"
                .Description = "Name Prefix"
                .IsValueType = True
                
                .MaxLength = 20
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
                    
            End With
            o.Add(prop_NamePrefix)
            

            Dim prop_FirstName As StringValuePropertyInfo = CType(New StringValuePropertyInfo, StringValuePropertyInfo)
            With prop_FirstName
                .Name = "FirstName" 
                .ColumnName = "FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "First Name"
                .Description = "First Name"
                .IsValueType = True
                
                .MaxLength = 40
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
                    
            End With
            o.Add(prop_FirstName)
            

            Dim prop_MiddleName As StringValuePropertyInfo = CType(New StringValuePropertyInfo, StringValuePropertyInfo)
            With prop_MiddleName
                .Name = "MiddleName" 
                .ColumnName = "MIDDLE_NAME"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Middle Name"
                .Description = "Middle Name"
                .IsValueType = True
                
                .MaxLength = 40
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
                    
            End With
            o.Add(prop_MiddleName)
            

            Dim prop_LastName As StringValuePropertyInfo = CType(New StringValuePropertyInfo, StringValuePropertyInfo)
            With prop_LastName
                .Name = "LastName" 
                .ColumnName = "LAST_NAME"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Last Name"
                .Description = "Last Name"
                .IsValueType = True
                
                .MaxLength = 60
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
                    
            End With
            o.Add(prop_LastName)
            

            ' RelationshipType, RelationshipCode and ReciprocalCode below all share MaxLength 24
            ' and TypeRef varchar.
            Dim prop_RelationshipType As StringValuePropertyInfo = CType(New StringValuePropertyInfo, StringValuePropertyInfo)
            With prop_RelationshipType
                .Name = "RelationshipType" 
                .ColumnName = "RELATIONSHIP_TYPE"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Relationship Type"
                .Description = "Relationship Type"
                .IsValueType = True
                
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
                    
            End With
            o.Add(prop_RelationshipType)
            

            Dim prop_RelationshipCode As StringValuePropertyInfo = CType(New StringValuePropertyInfo, StringValuePropertyInfo)
            With prop_RelationshipCode
                .Name = "RelationshipCode" 
                .ColumnName = "RELATIONSHIP_CODE"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Relationship Code"
                .Description = "Relationship Code"
                .IsValueType = True
                
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
                    
            End With
            o.Add(prop_RelationshipCode)
            

            Dim prop_ReciprocalCode As StringValuePropertyInfo = CType(New StringValuePropertyInfo, StringValuePropertyInfo)
            With prop_ReciprocalCode
                .Name = "ReciprocalCode" 
                .ColumnName = "RECIPROCAL_CODE"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Reciprocal Code"
                .Description = "Reciprocal Code"
                .IsValueType = True
                
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
                    
            End With
            o.Add(prop_ReciprocalCode)
            

            ' Uses TypeRef MEDIUM_DESCRIPTION instead of varchar, with MaxLength 50.
            Dim prop_EventName As StringValuePropertyInfo = CType(New StringValuePropertyInfo, StringValuePropertyInfo)
            With prop_EventName
                .Name = "EventName" 
                .ColumnName = "EVENT_NAME"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
                .Caption = "Event Name"
                .Description = "Event Name"
                .IsValueType = True
                
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "MEDIUM_DESCRIPTION"
                    
            End With
            o.Add(prop_EventName)
            

            ' The finished schema is stored only at this point, after every property has been
            ' added, so the property order here is the order the schema holds.
            Me.Schemas.Add(o)                
        End Sub    
        
        ''' <summary>
        ''' Shared helper that returns the item type's bindable properties, so a consumer bound to
        ''' the list can learn the row columns without an instance.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim APIType As System.Type
            Dim method As System.Reflection.MethodInfo
            
            ' Resolves the registered row type, which may differ from
            ' FundRaisingEventRelationshipView, so the lookup below runs against that type.
            APIType = Global.App.GetAPITypeForInterface(GetType(IFundRaisingEventRelationshipView))

            ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class
            ' of the resolved type also be found.
            method = APIType.GetMethod("PropertyDescriptors", _
                System.Reflection.BindingFlags.Static Or _
                System.Reflection.BindingFlags.Public Or _
                System.Reflection.BindingFlags.FlattenHierarchy)

            ' When the resolved type has no such method, falls back to the standard TypeDescriptor
            ' listing of all its properties, unfiltered and in default order.
            If method Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(APIType)
            Else
                ' A static method is invoked with no target and no arguments; its result is cast
                ' directly, so it must return a PropertyDescriptorCollection.
                Return DirectCast(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function
    ' ******************************************************************************
    '  End Class Methods
    ' ******************************************************************************

    
    End Class
   
    ''' <summary>
    ''' One row of the view. Every column is exposed read-only and read through Getter by property
    ''' name.
    ''' </summary>
    <Serializable()> _
    <ComponentModel.Description("Fund Raising Event Relationship View")> _
    Public Class FundRaisingEventRelationshipView
        Inherits BusinessObject
        Implements IFundRaisingEventRelationshipView
    
    
    ' ******************************************************************************
    '  Constructors
    ' ******************************************************************************
        Public Sub New()
            MyBase.New()
        End Sub
    
        ''' <summary>
        ''' Creates a row belonging to Container with no backing DataRow, since Nothing is passed
        ''' for the row.
        ''' </summary>
        Public Sub New(ByVal Container as IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub
        
        ''' <summary>
        ''' Row-backed form: the base receives the DataRow from which Getter presumably reads.
        ''' </summary>
        Public Sub New(ByVal Container as IBusinessObjectCollection, ByVal Row as DataRow)
            MyBase.New(Container, Row)
        End Sub
        
        ''' <summary>
        ''' Builds the object from a schema alone, without a container or row.
        ''' </summary>
        Public Sub New(ByVal Schema as ISchema)
            MyBase.New(Schema)
        End Sub
        
        ''' <summary>
        ''' Deserialization constructor; the base restores the state.
        ''' </summary>
        Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub    
    ' ******************************************************************************
    '  End Constructors
    ' ******************************************************************************
    
    ' ******************************************************************************
    '  Class Variables
    ' ******************************************************************************
    ' ******************************************************************************
    '  End Class Variables
    ' ******************************************************************************
    
    ' ******************************************************************************
    '  Class Properties
    ' ******************************************************************************
        Public Overrides ReadOnly property ContainerType() as Type
            Get
                ' Links the row back to its list class.
                Return GetType(FundRaisingEventRelationshipViewList)
            End Get
        End Property
    
        ''' <summary>
        ''' The string passed to Getter must match the Name given in InitializeSchema exactly;
        ''' renaming one without the other breaks the lookup.
        ''' </summary>
        Public Overridable Readonly Property RegistrantId() as String Implements IFundRaisingEventRelationshipView.RegistrantId
            Get
                Return CType(Me.Getter("RegistrantId"), String)
            End Get
        End Property

    
        Public Overridable Readonly Property RelatedRegistrantId() as String Implements IFundRaisingEventRelationshipView.RelatedRegistrantId
            Get
                Return CType(Me.Getter("RelatedRegistrantId"), String)
            End Get
        End Property

    
        Public Overridable Readonly Property RelatedCustomerId() as String Implements IFundRaisingEventRelationshipView.RelatedCustomerId
            Get
                Return CType(Me.Getter("RelatedCustomerId"), String)
            End Get
        End Property

    
        ''' <summary>
        ''' CType to Integer turns a Nothing result from Getter into 0, which is also the schema
        ''' default for this column.
        ''' </summary>
        Public Overridable Readonly Property RelatedSubId() as Integer Implements IFundRaisingEventRelationshipView.RelatedSubId
            Get
                Return CType(Me.Getter("RelatedSubId"), Integer)
            End Get
        End Property

    
        Public Overridable Readonly Property FamilyMemberName() as String Implements IFundRaisingEventRelationshipView.FamilyMemberName
            Get
                Return CType(Me.Getter("FamilyMemberName"), String)
            End Get
        End Property

    
        Public Overridable Readonly Property NamePrefix() as String Implements IFundRaisingEventRelationshipView.NamePrefix
            Get
                Return CType(Me.Getter("NamePrefix"), String)
            End Get
        End Property

    
        Public Overridable Readonly Property FirstName() as String Implements IFundRaisingEventRelationshipView.FirstName
            Get
                Return CType(Me.Getter("FirstName"), String)
            End Get
        End Property

    
        Public Overridable Readonly Property MiddleName() as String Implements IFundRaisingEventRelationshipView.MiddleName
            Get
                Return CType(Me.Getter("MiddleName"), String)
            End Get
        End Property

    
        Public Overridable Readonly Property LastName() as String Implements IFundRaisingEventRelationshipView.LastName
            Get
                Return CType(Me.Getter("LastName"), String)
            End Get
        End Property

    
        Public Overridable Readonly Property RelationshipType() as String Implements IFundRaisingEventRelationshipView.RelationshipType
            Get
                Return CType(Me.Getter("RelationshipType"), String)
            End Get
        End Property

    
        Public Overridable Readonly Property RelationshipCode() as String Implements IFundRaisingEventRelationshipView.RelationshipCode
            Get
                Return CType(Me.Getter("RelationshipCode"), String)
            End Get
        End Property

    
        Public Overridable Readonly Property ReciprocalCode() as String Implements IFundRaisingEventRelationshipView.ReciprocalCode
            Get
                Return CType(Me.Getter("ReciprocalCode"), String)
            End Get
        End Property

    
        Public Overridable Readonly Property EventName() as String Implements IFundRaisingEventRelationshipView.EventName
            Get
                Return CType(Me.Getter("EventName"), String)
            End Get
        End Property

    
    ' ******************************************************************************
    '  End Class Properties
    ' ******************************************************************************
    
    ' ******************************************************************************
    '  Class Methods
    ' ******************************************************************************

        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection


            ' Fixes the display order of descriptors to the same order the schema declares them.
            ' PropertyDescriptorCollection.Sort places these names first in this order and any
            ' other names after them alphabetically.
            Dim props() As string = { _
            "RegistrantId",
            "RelatedRegistrantId",
            "RelatedCustomerId",
            "RelatedSubId",
            "FamilyMemberName",
            "NamePrefix",
            "FirstName",
            "MiddleName",
            "LastName",
            "RelationshipType",
            "RelationshipCode",
            "ReciprocalCode",
            "EventName"
             }
            ' Only properties marked Bindable(True) are kept, so members without that attribute
            ' stay out of data-binding lists.
            Dim attributes() As System.Attribute = { _
                New System.ComponentModel.BindableAttribute(True)}

            Dim real As System.ComponentModel.PropertyDescriptorCollection

            ' Descriptors are taken from the registered concrete type rather than this class,
            ' through the App type cache, filtered by the attributes above.
            real = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IFundRaisingEventRelationshipView)), attributes)

            ' Sort returns a new, reordered collection and does not reorder the cached one in
            ' place.
            Return real.Sort(props)

        End function
    ' ******************************************************************************
    '  End Class Methods
    ' ******************************************************************************
      
    End Class
End Namespace

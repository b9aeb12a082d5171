' Holds a collection of BPAParagraph91View rows and describes the BPA_PARAGRAPH_9_1_VW view they
' are read from. InitializeClass records the list and item interfaces and resolves their concrete
' types through App. InitializeSchema then builds a schema that maps each item property name to a
' view column with its type, length or range, and required flag. The typed Item, Add, AddNew,
' CreateNew and Remove members wrap the untyped base collection by casting between IBusinessObject
' and IBPAParagraph91View. PropertyDescriptors hands off to the item type's own shared method when
' one exists.
Imports System.Runtime.Serialization
Imports System.Reflection
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.MiscellaneousInfo

Namespace MiscellaneousInfo
<Serializable(),
ComponentModel.ListBindable(True),
Bindable(True),
Description("A collection of BPA Paragraph 9 1 View objects")> _
Public Class BPAParagraph91ViewList
    Inherits BusinessObjectCollection
    Implements IBPAParagraph91ViewList


#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and unit identifiers to the base collection. What it does with them
    ''' is decided there.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' A named list attached to a parent object. The given name is kept, because InitializeClass
    ''' only fills in a default when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " BusinessObject Overrides "

    Protected Overrides Sub InitializeClass()
        ' Falls back to the class name only for an empty Name, so a name set through a constructor
        ' survives.
        If Me.Name.Length = 0 Then Me.Name = "BPAParagraph91ViewList"
        MyBase.CALNENIXNamespace = NamespaceEnum.MiscellaneousInfo
        MyBase._ListInterface = GetType(IBPAParagraph91ViewList)
        ' _ListInterface is assigned first because _ListType is resolved from it. InitializeSchema
        ' also reads _ListInterface.FullName, so it depends on this method having run first.
        MyBase._ListType = App.GetAPITypeForInterface(MyBase._ListInterface)
        MyBase._ItemInterface = GetType(IBPAParagraph91View)
        ' The item type comes from App's interface-to-type mapping, so the objects this list
        ' creates may be a registered subclass rather than BPAParagraph91View.
        MyBase._ItemType = App.GetAPITypeForInterface(MyBase._ItemInterface)
    End Sub

#End Region

#Region " IBPAParagraph91List Implementation "

    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IBPAParagraph91View
        Get
            ' An index outside the list returns Nothing instead of throwing. With three items,
            ' both 3 and -1 give Nothing, so callers must test for Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), IBPAParagraph91View)
            End If
            Return Nothing
        End Get
    End Property

    Public Overloads Function Add(ByVal Item As IBPAParagraph91View) As Integer Implements IBPAParagraph91ViewList.Add
        MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
        ' The new index is taken to be the last position, Count - 1. For example, adding to an
        ' empty list returns 0.
        Return Count - 1
    End Function

    Public Function AddNew() As IBPAParagraph91View Implements IBPAParagraph91ViewList.AddNew
        Return MyBase.AddNew()
    End Function

    ''' <summary>
    ''' Gets a fresh object from BaseCreateNew and flags it as new before returning it. Unlike
    ''' AddNew, this method itself never calls Add.
    ''' </summary>
    Public Function CreateNew() As IBPAParagraph91View Implements IBPAParagraph91ViewList.CreateNew
        Dim o As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        o.IsNewObjectFlag = True
        Return CType(o, IBPAParagraph91View)
    End Function

    Public Overloads Sub Remove(ByVal Item As IBPAParagraph91View) Implements IBPAParagraph91ViewList.Remove
        MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub

#End Region

    Protected Overrides Sub InitializeSchema()
        Dim s As ISchema

        s = New Schema()
        ' The schema is named after the list interface's full name, which InitializeClass must
        ' already have set.
        s.Name = Me._ListInterface.FullName
        s.ItemCaption = "BPA Paragraph 9 1 View"
        s.TableName = "BPA_PARAGRAPH_9_1_VW"
        ' Marked as a view, which matches the read-only properties on the item class.
        s.DatabaseObjectType = DatabaseObjectTypeEnum.View

        '***************************************************************
        '* Organization Id
        '***************************************************************
        Dim organizationid As New StringValuePropertyInfo()
        With organizationid
            .Name = "OrganizationId"
            ' Name is the key the item's Getter uses, and ColumnName is the actual view column.
            ' These are the two strings to change together when the view changes.
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.GeneratedProperty
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = True
            .IsRequired = True
            ' Organization and unit identifiers are both limited to 8 characters.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.FirstWordAllCaps
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        s.Add(organizationid)

        '***************************************************************
        '* Organization Unit Id
        '***************************************************************
        Dim organizationunitid As New StringValuePropertyInfo()
        With organizationunitid
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.GeneratedProperty
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.FirstWordAllCaps
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        s.Add(organizationunitid)

        '***************************************************************
        '* Publication
        '***************************************************************
        Dim publication As New StringValuePropertyInfo()
        With publication
            .Name = "Publication"
            .ColumnName = "PUBLICATION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.GeneratedProperty
            .Caption = "Publication"
            .Description = "Publication"
            .IsValueType = True
            .IsRequired = True
            ' Publication allows 24 characters, three times the identifier limit.
            .MaxLength = 24
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "PRODUCT_CODE"
        End With
        s.Add(publication)

        '***************************************************************
        '* Statement Date
        '***************************************************************
        Dim statementdate As New DateValuePropertyInfo()
        With statementdate
            .Name = "StatementDate"
            .ColumnName = "STATEMENT_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.GeneratedProperty
            .Caption = "Statement Date"
            .Description = "Statement Date"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            ' No MaxLength is set for the date property, so only type and required-ness are
            ' declared.
            .TypeRef = "datetime"
        End With
        s.Add(statementdate)

        '***************************************************************
        '* Average Annual Price
        '***************************************************************
        Dim averageannualprice As New DecimalValuePropertyInfo()
        With averageannualprice
            .Name = "AverageAnnualPrice"
            .ColumnName = "AVERAGE_ANNUAL_PRICE"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.GeneratedProperty
            .Caption = "Average Annual Price"
            .Description = "Average Annual Price"
            .IsValueType = True
            .IsRequired = True
            ' The price range allows two decimal places, up to 9999999999.99 in either direction.
            .MinValue = -9999999999.99D
            .MaxValue = 9999999999.99D
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "PRICE"
        End With
        s.Add(averageannualprice)

        '***************************************************************
        '* Qualified Non Paid
        '***************************************************************
        Dim qualifiednonpaid As New DecimalValuePropertyInfo()
        With qualifiednonpaid
            .Name = "QualifiedNonPaid"
            .ColumnName = "QUALIFIED_NON_PAID"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.GeneratedProperty
            .Caption = "Qualified Non Paid"
            .Description = "Qualified Non Paid"
            .IsValueType = True
            .IsRequired = True
            ' The count-like columns have whole-number bounds of plus or minus 9999999999, with no
            ' fractional part, unlike the price.
            .MinValue = -9999999999D
            .MaxValue = 9999999999D
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "numeric"
        End With
        s.Add(qualifiednonpaid)

        '***************************************************************
        '* Qualified Paid
        '***************************************************************
        Dim qualifiedpaid As New DecimalValuePropertyInfo()
        With qualifiedpaid
            .Name = "QualifiedPaid"
            .ColumnName = "QUALIFIED_PAID"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.GeneratedProperty
            .Caption = "Qualified Paid"
            .Description = "Qualified Paid"
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999D
            .MaxValue = 9999999999D
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "numeric"
        End With
        s.Add(qualifiedpaid)

        '***************************************************************
        '* Post Expire
        '***************************************************************
        Dim postexpire As New DecimalValuePropertyInfo()
        With postexpire
            .Name = "PostExpire"
            .ColumnName = "POST_EXPIRE"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.GeneratedProperty
            .Caption = "Post Expire"
            .Description = "Post Expire"
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999D
            .MaxValue = 9999999999D
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "numeric"
        End With
        s.Add(postexpire)

        '***************************************************************
        '* Circulation Claim Year
        '***************************************************************
        Dim circulationclaimyear As New StringValuePropertyInfo()
        With circulationclaimyear
            .Name = "CirculationClaimYear"
            .ColumnName = "CIRCULATION_CLAIM_YEAR"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.GeneratedProperty
            .Caption = "Circulation Claim Year"
            .Description = "Circulation Claim Year"
            .IsValueType = True
            .IsRequired = True
            ' The year is declared as varchar with MaxLength 8000, far wider than a year needs, so
            ' length gives no real check on its content.
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        s.Add(circulationclaimyear)

        ' Only this one schema is added, so every property of the list's items maps to this single
        ' view.
        Me.Schemas.Add(s)
    End Sub

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        'GENERATED DO NOT MODIFY
        Dim t As Type = App.GetAPITypeForInterface(GetType(IBPAParagraph91View))
        ' Looks up a public shared PropertyDescriptors on the resolved item type. FlattenHierarchy
        ' lets it find one inherited from a base class too.
        Dim m As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
        If m Is Nothing Then
            ' Falls back to plain TypeDescriptor.GetProperties, which has neither the bindable
            ' filter nor the nOrder sequence.
            Return System.ComponentModel.TypeDescriptor.GetProperties(t)
        Else
            ' Invoked with no instance and no arguments because the method is shared. For
            ' BPAParagraph91View this returns the sorted, bindable-only collection.
            Return m.Invoke(Nothing, Nothing)
        End If
    End Function

End Class
End Namespace

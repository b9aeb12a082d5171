' Represents one requirement attached to an abstract submission, keeping every field in the base
' business object and reading or writing it by field name through Getter and Setter. The
' constructors only forward to the base, which builds an empty instance, one owned by a
' collection, one backed by a data row, one from a schema, or one being deserialized. Each code
' field has an ICode property and a string companion whose setter resolves the string through the
' current code's list. The shared PropertyDescriptors method returns the bindable properties in a
' fixed field order.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces.Schema
Imports CALNENIX.API.AbstractInfo
Imports System.ComponentModel

Namespace AbstractInfo
    ''' <summary>
    ''' Abstract Submission Requirement
    ''' </summary>
    <System.Serializable()> _
    <System.ComponentModel.Description("Abstract Submission Requirement")> _
        Public Class AbstractSubmissionRequirement

        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirement

#Region "Constructors"

        Sub New()
            MyBase.new()
        End Sub

        ''' <summary>
        ''' Joins the given collection with no data row yet; passing Nothing lets the base decide
        ''' where the values live.
        ''' </summary>
        Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Joins the given collection and reads its field values from an existing data row.
        ''' </summary>
        Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.new(Container, Row)
        End Sub

        Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Rebuilds a serialized instance by handing the stored values to the base, as the
        ''' Serializable attribute on the class expects.
        ''' </summary>
        Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Public Properties"

        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Reports AbstractSubmissionRequirements as the collection type that holds
                ' instances of this class.
                Return GetType(AbstractSubmissionRequirements)
            End Get
        End Property

        Public Overridable Property AbstractSubmissionRequirementId() As Long Implements IAbstractSubmissionRequirement.AbstractSubmissionRequirementId
            Get
                ' Getter hands back the stored value by field name, and the Long return type
                ' converts it implicitly on the way out.
                Return Getter("AbstractSubmissionRequirementId")
            End Get
            Set(ByVal Value As Long)
                Setter("AbstractSubmissionRequirementId", Value)
            End Set
        End Property

        Public Overridable Property AbstractSubmissionId() As Long Implements IAbstractSubmissionRequirement.AbstractSubmissionId
            Get
                Return Getter("AbstractSubmissionId")
            End Get
            Set(ByVal Value As Long)
                Setter("AbstractSubmissionId", Value)
            End Set
        End Property

        Public Overridable Property RequirementCode() As CALNENIX.API.Core.ICode Implements IAbstractSubmissionRequirement.RequirementCode
            Get
                Return Getter("RequirementCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("RequirementCode", Value)
            End Set
        End Property

        Public Property RequirementCodeString() As String Implements IAbstractSubmissionRequirement.RequirementCodeString
            Get
                ' The extra True argument asks Getter for the string form of the value stored
                ' under RequirementCode rather than the code object.
                Return Getter("RequirementCode", True)
            End Get
            Set(ByVal Value As String)
                ' Reads the current RequirementCode to reach its List, so a code must already be
                ' assigned and the list must hold Value. The resolved code object is then stored
                ' through the typed property, so it passes through Setter.
                RequirementCode = RequirementCode.List.Item(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property RequirementSubcode() As CALNENIX.API.Core.ICode Implements IAbstractSubmissionRequirement.RequirementSubcode
            Get
                Return Getter("RequirementSubcode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("RequirementSubcode", Value)
            End Set
        End Property

        Public Property RequirementSubcodeString() As String Implements IAbstractSubmissionRequirement.RequirementSubcodeString
            Get
                Return Getter("RequirementSubcode", True)
            End Get
            Set(ByVal Value As String)
                ' Follows the same rule as RequirementCodeString: an existing subcode supplies the
                ' list, and Value must be an entry in it.
                RequirementSubcode = RequirementSubcode.List.Item(Value).ToCodeObject()
            End Set
        End Property


        Public Overridable Property Quantity() As Long Implements IAbstractSubmissionRequirement.Quantity
            Get
                Return Getter("Quantity")
            End Get
            Set(ByVal Value As Long)
                Setter("Quantity", Value)
            End Set
        End Property

        Public Overridable Property Comments() As String Implements IAbstractSubmissionRequirement.Comments
            Get
                Return Getter("Comments")
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields AddedOn, AddedBy, ChangedOn and ChangedBy have getters only, so this
        ''' class offers no way to assign them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements IAbstractSubmissionRequirement.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedBy() As String Implements IAbstractSubmissionRequirement.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements IAbstractSubmissionRequirement.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IAbstractSubmissionRequirement.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        ''' <summary>
        ''' Read-only like the audit fields. Only the base business object holds this value.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IAbstractSubmissionRequirement.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

#End Region

#Region "Shared Methods"

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Bound 10 gives 11 slots, indexes 0 to 10, one per stored field. The two string
            ' companions are left out, and a new field needs a larger bound.
            Dim arrList(10) As String
            arrList(0) = "AbstractSubmissionRequirementId"
            arrList(1) = "AbstractSubmissionId"
            arrList(2) = "RequirementCode"
            arrList(3) = "RequirementSubcode"
            arrList(4) = "Quantity"
            arrList(5) = "Comments"
            arrList(6) = "AddedOn"
            arrList(7) = "AddedBy"
            arrList(8) = "ChangedOn"
            arrList(9) = "ChangedBy"
            arrList(10) = "ConcurrencyId"
            Dim arrAttrib(0) As System.Attribute
            ' With this attribute as the filter, only properties marked Bindable(True) come back.
            arrAttrib(0) = New System.ComponentModel.BindableAttribute(True)
            ' Looks up the concrete API type registered for the interface, then asks the shared
            ' type cache for its properties filtered by the attribute array.
            Dim props As System.ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionRequirement)), arrAttrib)
            ' Sort returns a new collection ordered by arrList. Any property missing from the list
            ' goes after the listed ones, in alphabetical order.
            Return props.Sort(arrList)
        End Function

#End Region


    End Class

End Namespace

Imports System.Runtime.Serialization
Imports CALNENIX.API
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace FacilityInfo

    ''' <summary>
    ''' One requirement option of a facility product. All values go through the base Getter and
    ''' Setter by property name, and those names must match the schema built in
    ''' FacilityProductOptions.
    ''' </summary>
    <Serializable()> _
    <Description("Facility Product Option")> _
    Public Class FacilityProductOption
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.FacilityInfo.IFacilityProductOption

        ''' <summary>
        ''' Creates a new instance of the CALNENIX.API.FacilityInfo.FacilityProductOption.
        ''' </summary>

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a new instance of the CALNENIX.API.FacilityInfo.FacilityProductOption
        ''' </summary>

        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' Passes Nothing as the row. The two-argument constructor builds the object from an
            ' existing DataRow.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Creates a new instance of the CALNENIX.API.FacilityInfo.FacilityProductOption
        ''' </summary>

        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Creates a new instance of the CALNENIX.API.FacilityInfo.FacilityProductOption
        ''' </summary>

        Public Sub New(Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Creates a new instance of the CALNENIX.API.FacilityInfo.FacilityProductOption
        ''' during a serialization operation.
        ''' </summary>

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Returns the type of this object's collection.
        ''' </summary>
        ''' <returns>A system type.</returns>

        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(FacilityProductOptions)
            End Get
        End Property


        ''' <value>
        ''' <para>A long integer.</para>
        ''' </value>

        <Description("")> _
        Overridable Property ProductId() As Long Implements CALNENIX.API.FacilityInfo.IFacilityProductOption.ProductId
            Get
                Return MyBase.Getter(Of Long)("ProductId")
            End Get
            Set(value As Long)
                MyBase.Setter("ProductId", value)
            End Set
        End Property


        ''' <value>
        ''' <para>A code value.</para>
        ''' </value>
        ''' <returns>
        ''' A code value.
        ''' </returns>

        <Description("")> _
        Overridable Property RequirementCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FacilityInfo.IFacilityProductOption.RequirementCode
            Get
                Return MyBase.Getter(Of CALNENIX.API.Core.ICode)("RequirementCode")
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                MyBase.Setter("RequirementCode", value)
            End Set
        End Property


        ''' <summary>
        ''' A string representing Requirement code value.
        ''' </summary>
        ''' <value>
        ''' <para>A string value.</para>
        ''' </value>
        ''' <returns>
        ''' A string value.
        ''' </returns>

        <Description("")> _
        Property RequirementCodeString() As String Implements CALNENIX.API.FacilityInfo.IFacilityProductOption.RequirementCodeString
            Get
                ' Reads the same "RequirementCode" entry as the code property, with True passed to
                ' Getter. Nothing is stored separately for the string form.
                Return MyBase.Getter(Of String)("RequirementCode", True)
            End Get
            Set(value As String)
                ' The string is resolved through the list of the current RequirementCode, so
                ' RequirementCode must not be Nothing when a string is assigned. Otherwise the
                ' call raises a NullReferenceException.
                Me.RequirementCode = Me.RequirementCode.List(value).ToCodeObject()
            End Set
        End Property


        ''' <value>
        ''' <para>A code value.</para>
        ''' </value>
        ''' <returns>
        ''' A code value.
        ''' </returns>

        <Description("")> _
        Overridable Property RequirementSubcode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FacilityInfo.IFacilityProductOption.RequirementSubcode
            Get
                Return MyBase.Getter(Of CALNENIX.API.Core.ICode)("RequirementSubcode")
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                MyBase.Setter("RequirementSubcode", value)
            End Set
        End Property


        ''' <summary>
        ''' A string representing Requirement Subcode code value.
        ''' </summary>
        ''' <value>
        ''' <para>A string value.</para>
        ''' </value>
        ''' <returns>
        ''' A string value.
        ''' </returns>

        <Description("")> _
        Property RequirementSubcodeString() As String Implements CALNENIX.API.FacilityInfo.IFacilityProductOption.RequirementSubcodeString
            Get
                ' Reads the "RequirementSubcode" entry with True passed to Getter, the same
                ' pattern as RequirementCodeString.
                Return MyBase.Getter(Of String)("RequirementSubcode", True)
            End Get
            Set(value As String)
                ' Same rule as RequirementCodeString: the current RequirementSubcode must not be
                ' Nothing. In the schema the subcode list depends on the requirement code, so set
                ' RequirementCode before assigning a subcode string.
                Me.RequirementSubcode = Me.RequirementSubcode.List(value).ToCodeObject()
            End Set
        End Property


        ''' <summary>
        ''' Returns the name of the person who added the record.
        ''' </summary>
        ''' <value>
        ''' <para>A string value up to maximum length of 20 characters.</para>
        ''' </value>
        ''' <returns>
        ''' A string value.
        ''' </returns>
        ''' <remarks>If this value is Nothing, there is no value for this property.</remarks>

        <Description("Returns the name of the person who added the record.")> _
        Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FacilityInfo.IFacilityProductOption.AddedBy
            Get
                Return MyBase.Getter(Of String)("AddedBy")
            End Get
        End Property


        ''' <summary>
        ''' Returns the date the record was added.
        ''' </summary>
        ''' <returns>
        ''' A system.date value.
        ''' </returns>
        ''' <remarks>If this value is Nothing, there is no value for this property.</remarks>

        <Description("Returns the date the record was added.")> _
        Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FacilityInfo.IFacilityProductOption.AddedOn
            Get
                Return MyBase.Getter(Of Date)("AddedOn")
            End Get
        End Property


        ''' <summary>
        ''' Returns the name of the person who last modified the record.
        ''' </summary>
        ''' <value>
        ''' <para>A string value up to maximum length of 20 characters.</para>
        ''' </value>
        ''' <returns>
        ''' A string value.
        ''' </returns>
        ''' <remarks>If this value is Nothing, there is no value for this property.</remarks>

        <Description("Returns the name of the person who last modified the record.")> _
        Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FacilityInfo.IFacilityProductOption.ChangedBy
            Get
                Return MyBase.Getter(Of String)("ChangedBy")
            End Get
        End Property


        ''' <summary>
        ''' Returns the date the record was last modified.
        ''' </summary>
        ''' <returns>
        ''' A system.date value.
        ''' </returns>
        ''' <remarks>If this value is Nothing, there is no value for this property.</remarks>

        <Description("Returns the date the record was last modified.")> _
        Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FacilityInfo.IFacilityProductOption.ChangedOn
            Get
                Return MyBase.Getter(Of Date)("ChangedOn")
            End Get
        End Property


        ''' <summary>
        ''' Returns the workstation date and time that the record was last saved.
        ''' </summary>
        ''' <value>
        ''' <para>A long integer.</para>
        ''' </value>
        ''' <returns>
        ''' A long integer.
        ''' </returns>
        ''' <remarks>If this value is Nothing, there is no value for this property.</remarks>

        <Description("Returns the workstation date and time that the record was last saved.")> _
        Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FacilityInfo.IFacilityProductOption.ConcurrencyId
            Get
                Return MyBase.Getter(Of Long)("ConcurrencyId")
            End Get
        End Property


        ''' <summary>
        ''' Default Into Orders Flag.
        ''' </summary>
        ''' <returns>
        ''' A boolean value.
        ''' </returns>

        <Description("Default Into Orders Flag.")> _
        Overridable Property DefaultIntoOrdersFlag() As Boolean Implements CALNENIX.API.FacilityInfo.IFacilityProductOption.DefaultIntoOrdersFlag
            Get
                Return MyBase.Getter(Of Boolean)("DefaultIntoOrdersFlag")
            End Get
            Set(value As Boolean)
                ' Not part of the key and not required by the schema, unlike the three key
                ' properties.
                MyBase.Setter("DefaultIntoOrdersFlag", value)
            End Set
        End Property


        ''' <summary>
        ''' Returns any comments.
        ''' </summary>
        ''' <value>
        ''' <para>A string value up to maximum length of 255 characters.</para>
        ''' </value>
        ''' <returns>
        ''' A string value.
        ''' </returns>

        <Description("Returns any comments.")> _
        Overridable Property Comments() As String Implements CALNENIX.API.FacilityInfo.IFacilityProductOption.Comments
            Get
                Return MyBase.Getter(Of String)("Comments")
            End Get
            Set(value As String)
                ' The schema limits this value to 255 characters.
                MyBase.Setter("Comments", value)
            End Set
        End Property

#Region "Property Descriptors"

        ''' <summary>
        ''' Generates the property descriptors for the properties 
        ''' of this object.
        ''' </summary>
        ''' <returns>
        ''' A System.ComponentModel.PropertyDescriptorCollection object.
        ''' </returns>
        ''' <remarks>
        ''' Property descriptors are cached after the first
        ''' time they are requested.
        ''' </remarks>

        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1720", MessageId:="bool")> _
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim pdc As System.ComponentModel.PropertyDescriptorCollection
            Dim attr(0) As System.Attribute
            attr(0) = New System.ComponentModel.BindableAttribute(True)

            ' The bound 9 gives ten slots, indices 0 to 9. Adding a property to the order means
            ' raising it.
            Dim sortArray(9) As String

            ' Key properties come first in key order, then the audit values, then the two editable
            ' option values. The String forms of the codes are not named, so any of them returned
            ' follows these ten alphabetically.
            sortArray(0) = "ProductId"
            sortArray(1) = "RequirementCode"
            sortArray(2) = "RequirementSubcode"
            sortArray(3) = "AddedBy"
            sortArray(4) = "AddedOn"
            sortArray(5) = "ChangedBy"
            sortArray(6) = "ChangedOn"
            sortArray(7) = "ConcurrencyId"
            sortArray(8) = "DefaultIntoOrdersFlag"
            sortArray(9) = "Comments"

            ' Properties come from whatever type the interface maps to, matched against the
            ' Bindable(True) attribute.
            pdc = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FacilityInfo.IFacilityProductOption)), attr)

            ' Sort returns a new collection in this order; pdc keeps its original order.
            Return pdc.Sort(sortArray)

        End Function

#End Region

    End Class

End Namespace

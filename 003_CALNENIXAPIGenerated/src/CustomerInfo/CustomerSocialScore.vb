' Exposes one customer social score record as a bindable business object whose typed properties
' read and write named fields through the inherited Getter and Setter, keyed by the property name.
' Each code-valued field appears twice: as an ICode property, and as a String companion that reads
' the same field. On set, the String companion converts the text through the current code object's
' List and stores the result via the ICode setter. The audit, concurrency and employer fields have
' getters only. ContainerType points at CustomerSocialScores, and the shared PropertyDescriptors
' supplies a fixed display order for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.Data
Imports CALNENIX.Enumerations

Namespace CustomerInfo

    <Serializable()>
    <System.ComponentModel.Description("Customer Social Score")>
    Public Class CustomerSocialScore
        Inherits BusinessObject
        Implements API.CustomerInfo.ICustomerSocialScore

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub


        ''' <summary>
        ''' Passes Nothing for the row argument, unlike the next overload, which hands the base an
        ''' existing DataRow.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub


        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub


        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub


        ''' <summary>
        ''' Serialization constructor; info and context go to the base unchanged.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Property Getters/Setters"

        ''' <summary>
        ''' Names the collection type this item belongs to, so it has to stay in step with
        ''' CustomerSocialScores.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(CustomerSocialScores)
            End Get
        End Property

        Public Overridable Property CustomerSocialScoreId As String Implements API.CustomerInfo.ICustomerSocialScore.CustomerSocialScoreId
            Get
                ' The field key passed to Getter and Setter is the property name itself, and
                ' PropertyDescriptors lists the same strings, so renaming a field means changing
                ' the getter, the setter and the Names entry together.
                Return Getter("CustomerSocialScoreId")
            End Get
            Set(ByVal Value As String)
                Setter("CustomerSocialScoreId", Value)
            End Set
        End Property

        Public Overridable Property MasterCustomerId As String Implements API.CustomerInfo.ICustomerSocialScore.MasterCustomerId
            Get
                Return Getter("MasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId As String Implements API.CustomerInfo.ICustomerSocialScore.SubCustomerId
            Get
                Return Getter("SubCustomerId")
            End Get
            Set(ByVal Value As String)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SocialScoreTypeCode As ICode Implements API.CustomerInfo.ICustomerSocialScore.SocialScoreTypeCode
            Get
                Return Getter("SocialScoreTypeCode")
            End Get
            Set(ByVal Value As ICode)
                Setter("SocialScoreTypeCode", Value)
            End Set
        End Property

        Public Property SocialScoreTypeCodeString As String Implements API.CustomerInfo.ICustomerSocialScore.SocialScoreTypeCodeString
            Get
                ' Reads the same SocialScoreTypeCode field as the ICode property, passing the
                ' extra True argument to Getter, and returns it as a String.
                Return Getter("SocialScoreTypeCode", True)
            End Get
            Set(Value As String)
                ' Calls List with the text on the current SocialScoreTypeCode object and converts
                ' the result with ToCodeObject. It then assigns through the ICode property so the
                ' same Setter stores it; the current code object must be non-null for List to be
                ' called.
                SocialScoreTypeCode = SocialScoreTypeCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property SocialScoreTypeSubcode As ICode Implements API.CustomerInfo.ICustomerSocialScore.SocialScoreTypeSubcode
            Get
                Return Getter("SocialScoreTypeSubcode")
            End Get
            Set(ByVal Value As ICode)
                Setter("SocialScoreTypeSubcode", Value)
            End Set
        End Property

        Public Property SocialScoreTypeSubcodeString As String Implements API.CustomerInfo.ICustomerSocialScore.SocialScoreTypeSubcodeString
            Get
                Return Getter("SocialScoreTypeSubcode", True)
            End Get
            Set(Value As String)
                ' Same conversion as SocialScoreTypeCodeString, applied to the subcode field and
                ' its current code object.
                SocialScoreTypeSubcode = SocialScoreTypeSubcode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property SocialScore As Decimal Implements API.CustomerInfo.ICustomerSocialScore.SocialScore
            Get
                Return Getter("SocialScore")
            End Get
            Set(ByVal Value As Decimal)
                Setter("SocialScore", Value)
            End Set
        End Property

        Public Overridable Property Comments As String Implements API.CustomerInfo.ICustomerSocialScore.Comments
            Get
                Return Getter("Comments")
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter here, so through
        ''' this class and its interface they can only be read.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements API.CustomerInfo.ICustomerSocialScore.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements API.CustomerInfo.ICustomerSocialScore.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements API.CustomerInfo.ICustomerSocialScore.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements API.CustomerInfo.ICustomerSocialScore.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId As String Implements API.CustomerInfo.ICustomerSocialScore.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

        Public Overridable Property Description As String Implements API.CustomerInfo.ICustomerSocialScore.Description
            Get
                Return Getter("Description")
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property

        ''' <summary>
        ''' The employer fields are also getter-only and read their values by property name like the
        ''' others.
        ''' </summary>
        Public Overridable ReadOnly Property EmployerMasterCustomerId As String Implements API.CustomerInfo.ICustomerSocialScore.EmployerMasterCustomerId
            Get
                Return Getter("EmployerMasterCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property EmployerSubCustomerId As Integer Implements API.CustomerInfo.ICustomerSocialScore.EmployerSubCustomerId
            Get
                Return Getter("EmployerSubCustomerId")
            End Get
        End Property

#End Region

#Region "Static Functions"

        ''' <summary>
        ''' Builds the bindable property list for the concrete API type behind ICustomerSocialScore
        ''' and returns it in a fixed display order.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' VB array sizes give upper bounds, so Attributes(0) holds one attribute and Names(14)
            ' holds 15 entries, one per field key below.
            Dim Attributes(0) As System.Attribute
            Dim Names(14) As String

            Names(0) = "CustomerSocialScoreId"
            Names(1) = "MasterCustomerId"
            Names(2) = "SubCustomerId"
            Names(3) = "SocialScoreTypeCode"
            Names(4) = "SocialScoreTypeSubcode"
            Names(5) = "SocialScore"
            Names(6) = "Comments"
            Names(7) = "AddedBy"
            Names(8) = "AddedOn"
            Names(9) = "ChangedBy"
            Names(10) = "ChangedOn"
            Names(11) = "ConcurrencyId"
            Names(12) = "Description"
            Names(13) = "EmployerMasterCustomerId"
            Names(14) = "EmployerSubCustomerId"

            ' The single attribute handed to the type cache lookup as its filter is
            ' Bindable(True).
            Attributes(0) = New System.ComponentModel.BindableAttribute(True)

            Dim props As System.ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerSocialScore)), Attributes)
            ' PropertyDescriptorCollection.Sort puts the named properties first, in the Names
            ' order. Any others, such as the two ...String companions, which are not in Names,
            ' follow alphabetically.
            Return props.Sort(Names)

        End Function

#End Region

#Region "Methods"


#End Region

    End Class

End Namespace

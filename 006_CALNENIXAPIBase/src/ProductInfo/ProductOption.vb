' Represents one option row that links a product to an option product and shows the option
' product's details. The parent, code, description and valid-flag properties read
' OptionProductInfo on first access and cache the result in fields, and their setters overwrite
' that cache. SetOptionFieldsReadOnly runs after BuildRow when the container's parent is a
' product, and again after FillCompleted. It copies the first row's option codes onto this row and
' locks those fields. SetOptionValues briefly lifts those locks to write new codes, then restores
' them.
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Namespace ProductInfo
<Serializable()>
Public Class ProductOption
    Inherits CALNENIX.API.Generated.ProductInfo.ProductOption

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)

    End Sub

    Private Sub ResetIsFilledForChildObject(ByVal ChildObjectName As String)
        If Children(ChildObjectName) IsNot Nothing Then
            Children(ChildObjectName).IsFilled = False
        End If
    End Sub

    Public Overrides Property OptionProductId As Long
        Get
            Return Getter("OptionProductId")
        End Get
        Set(ByVal Value As Long)
            ' The base setter always runs. The extra Setter call writes the value again only while
            ' the object is still new.
            MyBase.OptionProductId = Value

            If ObjectState = BusinessObjectState.NewObject Then
                Setter("OptionProductId", Value)
            End If
        End Set
    End Property

    Dim _OptionParentProduct As String = String.Empty
    Public Overrides Property OptionParentProduct As String
        Get
            ' An empty string means "not cached", so an empty value from OptionProductInfo is
            ' re-read on every call. Assigning an empty string does not stick while
            ' OptionProductInfo exists.
            If OptionProductInfo IsNot Nothing AndAlso String.IsNullOrEmpty(_OptionParentProduct) Then
                _OptionParentProduct = OptionProductInfo.ParentProduct
            End If

            Return _OptionParentProduct
        End Get
        Set(ByVal Value As String)
            _OptionParentProduct = Value
        End Set
    End Property

    Dim _OptionProductCode As String = String.Empty
    Public Overrides Property OptionProductCode As String
        Get
            If OptionProductInfo IsNot Nothing AndAlso String.IsNullOrEmpty(_OptionProductCode) Then
                _OptionProductCode = OptionProductInfo.ProductCode
            End If

            Return _OptionProductCode
        End Get
        Set(ByVal Value As String)
            _OptionProductCode = Value
        End Set
    End Property

    Dim _OptionProductDescription As String = String.Empty
    Public Overrides Property OptionProductDescription As String
        Get
            If OptionProductInfo IsNot Nothing AndAlso String.IsNullOrEmpty(_OptionProductDescription) Then
                _OptionProductDescription = OptionProductInfo.ShortName
            End If

            Return _OptionProductDescription
        End Get
        Set(ByVal Value As String)
            _OptionProductDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' A nullable field lets a cached False be told apart from "not yet loaded". With no
    ''' OptionProductInfo and no assigned value, the property returns False.
    ''' </summary>
    Dim _OptionProductValidFlag As Boolean?
    Public Overrides Property OptionProductValidFlag As Boolean
        Get
            If OptionProductInfo IsNot Nothing AndAlso Not _OptionProductValidFlag.HasValue Then
                _OptionProductValidFlag = OptionProductInfo.ValidFlag
            End If

            If _OptionProductValidFlag.HasValue Then
                Return _OptionProductValidFlag
            End If

            Return False
        End Get
        Set(ByVal Value As Boolean)
            _OptionProductValidFlag = Value
        End Set
    End Property

    Private Sub SetOptionFieldsReadOnly()
        Dim option1Code As String = String.Empty
        Dim option2Code As String = String.Empty
        ' For an empty container, all three option fields are left editable.
        If Container.Count = 0 Then
            [ReadOnly]("ProductOption1Code") = False
            [ReadOnly]("ProductOption2Code") = False
            [ReadOnly]("ProductOption2SubCode") = False
        Else
            ' The first row in the container sets the option codes for every row added after it.
            option1Code = CType(Container(0), IProductOption).ProductOption1Code.Code
            option2Code = CType(Container(0), IProductOption).ProductOption2Code.Code
            ' When the first row has no Option1 code, this field's lock state is left as it was.
            If Not String.IsNullOrEmpty(option1Code) Then
                ProductOption1Code.Code = option1Code
                [ReadOnly]("ProductOption1Code") = True
            End If
            ' When the first row has an Option2 code, it is copied and locked. When it has none,
            ' the sub-code field is locked instead.
            If Not String.IsNullOrEmpty(option2Code) Then
                ProductOption2Code.Code = option2Code
                [ReadOnly]("ProductOption2Code") = True
            Else
                [ReadOnly]("ProductOption2SubCode") = True
            End If
        End If
    End Sub

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()

        ' SetOptionFieldsReadOnly runs only for options whose container belongs to a product.
        If TypeOf Container.ParentObject Is IProduct Then SetOptionFieldsReadOnly()

    End Sub

    Public Overrides Sub FillCompleted()
        MyBase.FillCompleted()
        SetOptionFieldsReadOnly()
    End Sub

    Public Overrides Function SetOptionValues(Option1 As String, Option2 As String) As Boolean
        Dim readOnlyCode As Boolean
        ' A value that is Nothing or empty leaves the matching code unchanged.
        If Option1 IsNot Nothing AndAlso Not String.IsNullOrEmpty(Option1) Then
            ' The current lock state is saved and then restored after the write, so a locked field
            ' is still locked afterwards.
            readOnlyCode = [ReadOnly]("ProductOption1Code")
            [ReadOnly]("ProductOption1Code") = False
            ProductOption1Code.Code = Option1
            [ReadOnly]("ProductOption1Code") = readOnlyCode
        End If
        If Option2 IsNot Nothing AndAlso Not String.IsNullOrEmpty(Option2) Then
            readOnlyCode = [ReadOnly]("ProductOption2Code")
            [ReadOnly]("ProductOption2Code") = False
            ProductOption2Code.Code = Option2
            [ReadOnly]("ProductOption2Code") = readOnlyCode
        End If
        ' The method returns True whether or not any code was written.
        Return True
    End Function

End Class
End Namespace

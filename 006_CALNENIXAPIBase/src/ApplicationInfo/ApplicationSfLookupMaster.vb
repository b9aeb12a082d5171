' Adds a validation rule on the detail rows to the generated lookup master.
Imports System.Linq.Expressions
Imports System.Runtime.Serialization
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

    <Serializable>
    Public Class ApplicationSfLookupMaster
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationSfLookupMaster

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Public Methods "

        Public Overrides Sub Validate()
            MyBase.Validate()

            ' Raises the issue when more than one detail row has DefaultFlag set. Zero defaults
            ' pass, while three rows with two defaults fail.
            SalesforceLookupMappingIssue.Assert(Details.Cast(Of IApplicationSfLookupDetail)().Where(Function(obj) obj.DefaultFlag).Select(Function(obj) obj).Count() > 1,
                                                          Me,
                                        "Only one row can be set as default.")

        End Sub

#End Region

    End Class

End Namespace

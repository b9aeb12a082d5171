' Adds a property to the generated search-directory record that looks up fund-raising event
' details matching its search terms. FundRaisingEventDetails turns up to three search terms into
' filter items and passes them to GetFundRaisingEventDetails. That method fills a fresh collection
' on every read of the property.
Imports System.Runtime.Serialization
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

    <Serializable>
    Public Class ApplicationSearchDirectory
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationSearchDirectory

#Region " Constructors "

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()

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

#End Region

#Region " Public Properties "

        Public Overrides ReadOnly Property FundRaisingEventDetails As IFundRaisingEventDetails
            Get
                Dim oFundRaisingEventDetailsFilter = New Filter
                Dim oFundraisingEventDetails As IFundRaisingEventDetails = Nothing

                ' Each term is used only when its type code is the expected one and the term is
                ' not empty. Single quotes are doubled, so St. John's becomes St. John''s inside
                ' the quoted literal.
                If Not SearchTerm1TypeCode Is Nothing AndAlso
                   SearchTerm1TypeCodeString = "COUNTRY_CODE" AndAlso
                   Not String.IsNullOrEmpty(SearchTerm1) Then
                    oFundRaisingEventDetailsFilter.Add(New FilterItem("COUNTRY_CODE = '" & SearchTerm1.Replace("'", "''") & "'"))
                End If

                If Not SearchTerm2TypeCode Is Nothing AndAlso
                   SearchTerm2TypeCodeString = "STATE_CODE" AndAlso
                   Not String.IsNullOrEmpty(SearchTerm2) Then
                    ' The second term is matched against the STATE column, not a STATE_CODE
                    ' column.
                    oFundRaisingEventDetailsFilter.Add(New FilterItem("STATE = '" & SearchTerm2.Replace("'", "''") & "'"))
                End If

                If Not SearchTerm3TypeCode Is Nothing AndAlso
                   SearchTerm3TypeCodeString = "EVENT_TYPE_CODE" AndAlso
                   Not String.IsNullOrEmpty(SearchTerm3) Then
                    oFundRaisingEventDetailsFilter.Add(New FilterItem("EVENT_TYPE_CODE = '" & SearchTerm3.Replace("'", "''") & "'"))
                End If

                ' With no usable terms the filter passed on is empty.
                oFundraisingEventDetails = GetFundRaisingEventDetails(oFundRaisingEventDetailsFilter)

                Return oFundraisingEventDetails
            End Get
        End Property

#End Region

#Region " Public Methods "

        Public Overridable Function GetFundRaisingEventDetails(oFilter As Filter) As IFundRaisingEventDetails
            ' Creates the collection by namespace and name, adds the caller's filter and fills it
            ' before returning.
            Dim oFundRaisingEventDetailsCollection As IFundRaisingEventDetails = GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingEventDetails")

            oFundRaisingEventDetailsCollection.Filter.Add(oFilter)
            oFundRaisingEventDetailsCollection.Fill()

            Return oFundRaisingEventDetailsCollection
        End Function

#End Region

    End Class

End Namespace

' Wraps the generated parameter-detail business object so parameter values can be stored encrypted
' and read back as plain text. The ParameterValue setter decides from the name and EncryptedFlag
' whether to pass the value through Common.Encryption before writing it to the base property.
' ParameterValueDecrypted reverses this only while EncryptedFlag is set, so the flag at read time
' must match the flag at write time for the text to come back readable.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated

Namespace ApplicationInfo
    
    <Serializable()>
    Public Class ApplicationInterfaceParameterDetail
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationInterfaceParameterDetail

#Region " Class Implementation "


#Region " Constructors "

        ''' <summary>
        ''' Deserialization constructor, which lets the serializable base class rebuild this
        ''' subclass from a serialized stream.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub


		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)

        End Sub


		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub


		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

#End Region

        ''' <summary>
        ''' The getter returns the stored text, which may be encrypted. Use ParameterValueDecrypted
        ''' for readable text.
        ''' </summary>
        Public Overrides Property ParameterValue As String
            Get
                Return MyBase.ParameterValue
            End Get
            Set(ByVal value As String)
                ' Any name containing upper-case PASSWORD forces encryption. Nothing here clears
                ' the flag, so later values for that parameter are encrypted too.
                If ParameterName.Contains("PASSWORD") Then
                    ' The flag is set before the check below, so a PASSWORD parameter is already
                    ' encrypted on its first assignment.
                    EncryptedFlag = True
                End If
                If Me.EncryptedFlag Then
                    MyBase.ParameterValue = Common.Encryption.Encrypt(value)
                Else
                    MyBase.ParameterValue = value
                End If

            End Set
        End Property

        ''' <summary>
        ''' Gives the readable value by undoing the setter's encryption whenever EncryptedFlag is
        ''' set.
        ''' </summary>
        Public Overrides ReadOnly Property ParameterValueDecrypted As String
            Get
                If Me.EncryptedFlag Then
                    Dim decrypteddata As String
                    Try
                        decrypteddata = Common.Encryption.Decrypt(MyBase.ParameterValue)
                    Catch ex As Exception
                        decrypteddata = MyBase.ParameterValue
                    End Try
                    Return decrypteddata
                End If
                ' Unflagged values were stored as given, so the base value is already readable.
                Return MyBase.ParameterValue
            End Get
        End Property
#End Region

	End Class

End Namespace

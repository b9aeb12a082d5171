' Keeps at most one detail row marked as default among the rows of its container. Setting
' DefaultFlag to True clears it on every other row through their own setters. Setting it to False
' raises a change notification.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization

Namespace ApplicationInfo
    <Serializable>
    Public Class ApplicationSfLookupDetail
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationSfLookupDetail

        Dim _defaultFlag As Boolean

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

#Region " Public Properties "


        Public Overrides Property DefaultFlag As Boolean
            Get
                Return MyBase.DefaultFlag
            End Get
            Set(value As Boolean)
                ' Unchanged values are ignored, so setting the same value does nothing.
                If MyBase.DefaultFlag <> value Then
                    If value Then
                        MyBase.DefaultFlag = value
                        ' Other rows are cleared only if the base setter accepted True.
                        If MyBase.DefaultFlag Then
                            SetDefaultFlagInOther()
                        End If
                    Else
                        MyBase.DefaultFlag = value
                        ' Only the False branch raises NotifyPropertyChanged in this setter.
                        NotifyPropertyChanged("DefaultFlag")
                    End If


                End If
            End Set
        End Property

#End Region

#Region " Private Methods "

        ''' <summary>
        ''' Private method to set the default flag true in other rows of sf value map detail.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetDefaultFlagInOther()

            ' Clearing another row runs that row's setter with False, which only notifies, so the
            ' loop does not cascade.
            If Not Container Is Nothing Then


                For Each item As IApplicationSfLookupDetail In Container

                    If Not Me Is item AndAlso item.DefaultFlag Then

                        item.DefaultFlag = False

                    End If

                Next


            End If

        End Sub

        ''' <summary>
        ''' private funtion to check is other row has default flag true.
        ''' </summary>
        ''' <returns>Boolean. True if other row has default flag true.</returns>
        ''' <remarks></remarks>
        Private Function IsOtherDefaultExist() As Boolean

            ' Uses the same scan as SetDefaultFlagInOther but only reports whether another row is
            ' default. A row without a container never finds one.
            If Not Container Is Nothing Then


                For Each item As IApplicationSfLookupDetail In Container

                    If Not Me Is item AndAlso item.DefaultFlag Then
                        Return True

                    End If

                Next


            End If

            Return False

        End Function

#End Region

    End Class
End Namespace

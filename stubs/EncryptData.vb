' Stand-in for the maker's licence service (EncryptData.cReg). It always refuses: the product is not
' registered and is a trial with no days left. No key, setting or date changes that.
Namespace EncryptData

    Public Class cReg
        Public Property GroupProduct As Long

        Public Sub New(groupNameProduct As String)
        End Sub

        Public ReadOnly Property IsTrial As Boolean
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property RestDays As Integer
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property AllowedOptions As Integer
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property RegisteredName As String
            Get
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property RegisteredEmail As String
            Get
                Return String.Empty
            End Get
        End Property

        Public Function IsRegistered() As Boolean
            Return False
        End Function

        Public Function ShowRegistrationInformationGroupProduct() As String
            Return String.Empty
        End Function
    End Class

End Namespace

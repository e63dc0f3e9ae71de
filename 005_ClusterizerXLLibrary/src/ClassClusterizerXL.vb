Imports System.Globalization
Imports EncryptData
Imports PredictorXLLibrary

''' <summary>
''' Starts the clusterizer window behind the licence check.
''' </summary>
Public Class ClassClusterizerXL
    ' Holds the product's name and group, and runs registration for them.
    Private ReadOnly mManager As PredictorXLManager

    Public Sub New(ByVal language As CultureInfo)
        mManager = New PredictorXLManager(language)
    End Sub

    Public Property GroupNameProduct As String
        Get
            Return mManager.GroupNameProduct
        End Get
        Set(ByVal value As String)
            mManager.GroupNameProduct = value
        End Set
    End Property

    Public Property GroupProduct As Long
        Get
            Return mManager.GroupProduct
        End Get
        Set(ByVal value As Long)
            mManager.GroupProduct = value
        End Set
    End Property

    ''' <summary>
    ''' The check of PredictorXLManager.RunManager: a trial, or a licence without the neural network
    ''' options, has days left or goes to registration.
    ''' </summary>
    Public Sub RunClusterizerXL()
        PredictorXLManager.LoadAllConstantLanguage()
        Dim r As New cReg(GroupNameProduct)
        If r.IsTrial OrElse (r.AllowedOptions <> &H900 And r.AllowedOptions <> &H990) Then
            If r.RestDays <= 0 Then
                MsgBox(PredictorXLManager.TextTrialExpired, MsgBoxStyle.Information, String.Empty)
                mManager.RunRegistration()
                Exit Sub
            End If
            MsgBox(PredictorXLManager.TextTrialPeriod & r.RestDays, MsgBoxStyle.Information, String.Empty)
        End If

        Dim Clusterizer As New ClusterizerForm
        Clusterizer.Show()
    End Sub
End Class

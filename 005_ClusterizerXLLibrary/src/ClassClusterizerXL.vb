Imports System.Globalization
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
    ''' The licence check of PredictorXLManager.RunManager, then the clusterizer window.
    ''' </summary>
    Public Sub RunClusterizerXL()
        PredictorXLManager.LoadAllConstantLanguage()
        If Not mManager.CheckLicence() Then Exit Sub

        Dim Clusterizer As New ClusterizerForm
        Clusterizer.Show()
    End Sub
End Class

' Stand-in for the Office add-in runtime (Microsoft.Office.Tools and Microsoft.Office.Tools.Ribbon). Office is
' the host and is not rebuilt: these plain classes hold what the ribbon designers set and raise their events
' when a host calls Start, RaiseLoad, PerformClick or ChooseItem. They draw nothing.
Imports System.ComponentModel
Imports System.Drawing
Imports Microsoft.Office.Tools.Ribbon

Namespace Microsoft.Office.Tools

    ''' <summary>
    ''' The base of an add-in's ThisAddIn class.
    ''' </summary>
    Public Class AddInBase
        Private mRibbons As RibbonBase()

        Public Property Application As Interop.Excel.Application

        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler

        ''' <summary>
        ''' The ribbons the add-in hands to the host.
        ''' </summary>
        Protected Overridable Function CreateRibbonObjects() As RibbonBase()
            Return New RibbonBase() {}
        End Function

        ''' <summary>
        ''' Host side: starts the add-in in an Excel application.
        ''' </summary>
        Public Sub Start(application As Interop.Excel.Application)
            Me.Application = application
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Host side: ends the add-in.
        ''' </summary>
        Public Sub [Stop]()
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Host side: the add-in's ribbons, created once.
        ''' </summary>
        Public Function GetRibbons() As RibbonBase()
            If mRibbons Is Nothing Then mRibbons = CreateRibbonObjects()
            Return mRibbons
        End Function
    End Class

    ''' <summary>
    ''' What an add-in's Globals.Factory gives.
    ''' </summary>
    Public Class Factory
        Public Function GetRibbonFactory() As RibbonFactory
            Return New RibbonFactory()
        End Function
    End Class

End Namespace

Namespace Microsoft.Office.Tools.Ribbon

    Public Enum RibbonControlIdType
        Custom
        Office
    End Enum

    Public Class RibbonUIEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonControlEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonFactory
        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab()
        End Function

        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup()
        End Function

        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton()
        End Function

        Public Function CreateRibbonMenu() As RibbonMenu
            Return New RibbonMenu()
        End Function

        Public Function CreateRibbonDropDown() As RibbonDropDown
            Return New RibbonDropDown()
        End Function

        Public Function CreateRibbonDropDownItem() As RibbonDropDownItem
            Return New RibbonDropDownItem()
        End Function
    End Class

    ''' <summary>
    ''' What every ribbon part has; layout calls do nothing here.
    ''' </summary>
    Public Class RibbonComponent
        Inherits Component

        Public Property Name As String
        Public Property Label As String
        Public Property Visible As Boolean = True

        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(Optional performLayout As Boolean = True)
        End Sub

        Public Sub PerformLayout()
        End Sub
    End Class

    Public Class RibbonBase
        Inherits RibbonComponent

        Public ReadOnly Property Factory As RibbonFactory
        Public ReadOnly Property Tabs As New List(Of RibbonTab)
        Public Property RibbonType As String

        Public Event Load(sender As Object, e As RibbonUIEventArgs)

        Public Sub New(factory As RibbonFactory)
            Me.Factory = factory
        End Sub

        ''' <summary>
        ''' Host side: raises Load, as Office does when it shows the ribbon.
        ''' </summary>
        Public Sub RaiseLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs())
        End Sub
    End Class

    Public Class OfficeRibbon
        Inherits RibbonBase

        Public Sub New()
            MyBase.New(New RibbonFactory())
        End Sub
    End Class

    Public Class RibbonCollectionBase
        Private ReadOnly mFactory As RibbonFactory
        Private ReadOnly mRibbons As New Dictionary(Of Type, RibbonBase)

        Public Sub New(factory As RibbonFactory)
            mFactory = factory
        End Sub

        ''' <summary>
        ''' The collection's ribbon of type T, created on first use.
        ''' </summary>
        Protected Function GetRibbon(Of T As {RibbonBase, New})() As T
            If Not mRibbons.ContainsKey(GetType(T)) Then mRibbons(GetType(T)) = New T()
            Return DirectCast(mRibbons(GetType(T)), T)
        End Function
    End Class

    Public Class RibbonControlId
        Public Property ControlIdType As RibbonControlIdType
    End Class

    Public Class RibbonTab
        Inherits RibbonComponent

        Public ReadOnly Property ControlId As New RibbonControlId
        Public ReadOnly Property Groups As New List(Of RibbonGroup)
    End Class

    Public Class RibbonGroup
        Inherits RibbonComponent

        Public ReadOnly Property Items As New List(Of RibbonComponent)
    End Class

    Public Class RibbonMenu
        Inherits RibbonComponent

        Public ReadOnly Property Items As New List(Of RibbonComponent)
        Public Property Dynamic As Boolean
    End Class

    Public Class RibbonButton
        Inherits RibbonComponent

        Public Property Image As Image
        Public Property ShowImage As Boolean

        Public Event Click(sender As Object, e As RibbonControlEventArgs)

        ''' <summary>
        ''' Host side: the user clicks the button.
        ''' </summary>
        Public Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs())
        End Sub
    End Class

    Public Class RibbonDropDownItem
        Public Property Label As String
        Public Property Tag As Object
    End Class

    Public Class RibbonDropDown
        Inherits RibbonComponent

        Public ReadOnly Property Items As New List(Of RibbonDropDownItem)
        ''' <summary>
        ''' Setting it in code raises nothing, as in Office.
        ''' </summary>
        Public Property SelectedItemIndex As Integer

        Public ReadOnly Property SelectedItem As RibbonDropDownItem
            Get
                Return Items(SelectedItemIndex)
            End Get
        End Property

        Public Event SelectionChanged(sender As Object, e As RibbonControlEventArgs)

        ''' <summary>
        ''' Host side: the user chooses an item.
        ''' </summary>
        Public Sub ChooseItem(index As Integer)
            SelectedItemIndex = index
            RaiseEvent SelectionChanged(Me, New RibbonControlEventArgs())
        End Sub
    End Class

End Namespace

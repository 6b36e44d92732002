' Stand-in for the VSTO runtime's ribbon types (Microsoft.Office.Tools.Ribbon) and Office's
' RibbonControlSize: plain objects that hold what the designer sets, for the host example to show.
Imports System.ComponentModel

Namespace Microsoft.Office.Core
    Public Enum RibbonControlSize
        RibbonControlSizeRegular = 0
        RibbonControlSizeLarge = 1
    End Enum
End Namespace

Namespace Microsoft.Office.Tools.Excel
    Public Class ApplicationFactory
        Public Function GetRibbonFactory() As Ribbon.RibbonFactory
            Return New Ribbon.RibbonFactory()
        End Function
    End Class
End Namespace

Namespace Microsoft.Office.Tools.Ribbon
    Public Delegate Sub RibbonControlEventHandler(ByVal sender As Object, ByVal e As RibbonControlEventArgs)
    Public Delegate Sub RibbonUIEventHandler(ByVal sender As Object, ByVal e As RibbonUIEventArgs)

    Public Class RibbonControlEventArgs
        Inherits EventArgs
        Public ReadOnly Property Control As RibbonControl

        Public Sub New(ByVal control As RibbonControl)
            Me.Control = control
        End Sub
    End Class

    Public Class RibbonUIEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonControl
        Public Property Name As String
        Public Property Label As String
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property ScreenTip As String
        Public Property SuperTip As String
        Public Property OfficeImageId As String
        Public Property ShowImage As Boolean
        Public Property Image As System.Drawing.Image
        Public Property ControlSize As Microsoft.Office.Core.RibbonControlSize

        ''' <summary>
        ''' These layout calls have empty bodies in this stub, as do the ones on RibbonBase below.
        ''' The VSTO ribbon controls really suspend and then resume their layout logic between such
        ''' calls, so the designer code's calls do nothing here.
        ''' </summary>
        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(ByVal performLayout As Boolean)
        End Sub

        Public Sub PerformLayout()
        End Sub
    End Class

    Public Class RibbonTab
        Inherits RibbonControl
        Public ReadOnly Property Groups As New List(Of RibbonGroup)
    End Class

    Public Class RibbonGroup
        Inherits RibbonControl
        Public ReadOnly Property Items As New List(Of RibbonControl)
    End Class

    Public Class RibbonMenu
        Inherits RibbonControl
        Public ReadOnly Property Items As New List(Of RibbonControl)
    End Class

    Public Class RibbonSeparator
        Inherits RibbonControl
    End Class

    Public Class RibbonButton
        Inherits RibbonControl
        Public Event Click As RibbonControlEventHandler

        ' What Office does when the user clicks the button.
        Public Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs(Me))
        End Sub
    End Class

    Public Class RibbonFactory
        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab()
        End Function

        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup()
        End Function

        Public Function CreateRibbonMenu() As RibbonMenu
            Return New RibbonMenu()
        End Function

        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton()
        End Function

        Public Function CreateRibbonSeparator() As RibbonSeparator
            Return New RibbonSeparator()
        End Function
    End Class

    Public Class RibbonBase
        Inherits Component
        Public ReadOnly Property Factory As RibbonFactory
        Public Property Name As String
        Public Property RibbonType As String
        Public ReadOnly Property Tabs As New List(Of RibbonTab)
        Public Event Load As RibbonUIEventHandler

        Protected Sub New(ByVal factory As RibbonFactory)
            Me.Factory = factory
        End Sub

        ' What Office does when it first shows the ribbon.
        Public Sub PerformLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs())
        End Sub

        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(ByVal performLayout As Boolean)
        End Sub
    End Class

    ' The ribbons an add-in made, which Globals.Ribbons hands out by type.
    Public MustInherit Class RibbonCollectionBase
        Public ReadOnly Property Ribbons As RibbonBase()

        Protected Sub New(ByVal ribbons() As RibbonBase)
            Me.Ribbons = ribbons
        End Sub

        Public Function GetRibbon(Of T As RibbonBase)() As T
            Return Ribbons.OfType(Of T)().FirstOrDefault()
        End Function
    End Class
End Namespace

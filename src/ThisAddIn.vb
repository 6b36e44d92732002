Imports Microsoft.Office.Tools.Ribbon
' The class Excel starts: it hands over its Application and shows the ribbons that come back.
Public Class ThisAddIn
    Public Application As Excel.Application

    Public Function Startup(ByVal app As Excel.Application) As RibbonCollectionBase
        Application = app
        Globals.ThisAddIn = Me
        Globals.Ribbons = New ThisRibbonCollection(New Ribbon1())
        Return Globals.Ribbons
    End Function
End Class

Friend NotInheritable Class Globals
    Friend Shared ThisAddIn As ThisAddIn
    Friend Shared ReadOnly Factory As New Microsoft.Office.Tools.Excel.ApplicationFactory
    Friend Shared Ribbons As ThisRibbonCollection
End Class

Partial Class ThisRibbonCollection
    Inherits RibbonCollectionBase

    Friend Sub New(ByVal ParamArray ribbons() As RibbonBase)
        MyBase.New(ribbons)
    End Sub
End Class

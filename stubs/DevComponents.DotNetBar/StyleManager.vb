' STAND-IN for the commercial DevComponents DotNetBar library, which can't be had here.
' It holds only what EnvioDTE.Designer.vb calls. The style it is given changes nothing on
' screen: the forms draw with the plain Windows Forms look.
Namespace DevComponents.DotNetBar
    Public Enum eStyle
        Office2007Blue
    End Enum

    Public Class StyleManager
        Inherits Component

        Public Property ManagerStyle As eStyle
        Public Property MetroColorParameters As Metro.ColorTables.MetroColorGeneratorParameters

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub
    End Class
End Namespace

Namespace DevComponents.DotNetBar.Metro.ColorTables
    Public Class MetroColorGeneratorParameters
        Public Sub New(ByVal canvasColor As Color, ByVal baseColor As Color)
        End Sub
    End Class
End Namespace

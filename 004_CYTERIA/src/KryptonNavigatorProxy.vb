Imports ComponentFactory.Krypton.Navigator
Imports ComponentFactory.Krypton.Toolkit

''' <summary>
''' Lays out the work space navigator in one of the NavigatorStyleOption styles. The style holds
''' for the session, from the designer's tabs on top; each ChangeNavigatorStyle steps to the next
''' one, and after Hide back to the first.
''' </summary>
Public Class KryptonNavigatorProxy
    Private Shared _style As NavigatorStyleOption = NavigatorStyleOption.SmallTop

    Public Shared Sub SetWorkSpaceStyle(ByVal nav As KryptonNavigator)
        Select Case _style
            Case NavigatorStyleOption.Hide
                nav.NavigatorMode = NavigatorMode.Panel
            Case NavigatorStyleOption.ButtonsBelow
                nav.NavigatorMode = NavigatorMode.BarCheckButtonGroupInside
                nav.Bar.BarOrientation = VisualOrientation.Bottom
            Case Else
                nav.NavigatorMode = NavigatorMode.HeaderGroupTab
                nav.Bar.BarOrientation = If(_style = NavigatorStyleOption.SmallBelow, VisualOrientation.Bottom, If(_style = NavigatorStyleOption.SmallRight, VisualOrientation.Right, VisualOrientation.Top))
        End Select
    End Sub

    Public Shared Sub SetNextWorkSpaceStyle(ByVal nav As KryptonNavigator)
        _style = CType((_style + 1) Mod 5, NavigatorStyleOption)
        SetWorkSpaceStyle(nav)
    End Sub
End Class

' Opens a work screen as the main window does (UIPartFactory by its code, in a host) and reaches
' its own members the way its action bar and designer do.
Imports System.Reflection
Imports velvatix.Helper
Imports velvatix.UI
Imports CYTERIA.UI

Namespace CYTERIAUI

    Friend Module Screens

        Private Const All As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

        ''' <summary>The screen of the code in the host, refreshed as the main window refreshes the page it selects.</summary>
        Friend Function Open(ByVal host As UI.PartHostForm, ByVal code As String, ByVal args As velvatixCmdArgs) As UIPart
            Dim part As UIPart = UIPartFactory.GetPart(code, args)
            host.Open(part)
            part.RefreshUIPart()
            Return part
        End Function

        ''' <summary>A command as the screen's action bar routes it.</summary>
        Friend Sub Route(ByVal part As UIPart, ByVal cmd As String)
            part.GetType().GetMethod("RouteCommand", All).Invoke(part, New Object() {cmd})
            Application.DoEvents()
        End Sub

        ''' <summary>A field, control or property of the screen, by its name in the screen's code.</summary>
        Friend Function Member(ByVal target As Object, ByVal name As String) As Object
            Dim t As Type = target.GetType()
            Do While t IsNot Nothing
                Dim p As PropertyInfo = t.GetProperty(name, All Or BindingFlags.DeclaredOnly)
                If p IsNot Nothing Then Return p.GetValue(target, Nothing)
                Dim f As FieldInfo = t.GetField(name, All Or BindingFlags.DeclaredOnly)
                If f IsNot Nothing Then Return f.GetValue(target)
                t = t.BaseType
            Loop
            Throw New MissingMemberException(target.GetType().Name, name)
        End Function

        Friend Sub SetMember(ByVal target As Object, ByVal name As String, ByVal value As Object)
            target.GetType().GetProperty(name, All).SetValue(target, value, Nothing)
        End Sub

        Friend Function Stage(ByVal part As UIPart) As PartStages
            Return CType(Member(part, "_uiStage"), PartStages)
        End Function

        Friend Sub Click(ByVal button As Control)
            GetType(Control).GetMethod("OnClick", All).Invoke(button, New Object() {EventArgs.Empty})
            Application.DoEvents()
        End Sub

    End Module

End Namespace

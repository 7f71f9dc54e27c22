Imports System.Windows.Forms
Imports velvatix.Helper

Public Interface IPartHost
    Sub LaunchCmd(ByVal cmdShortCut As String, ByVal cmdArgs As velvatixCmdArgs)
    Sub DisplayMsg(ByVal msg As String)
    Sub DisplayException(ByVal ex As System.Exception)
    Sub PartClose(ByVal part As UIPart)
    Sub PartContextMenu()
End Interface

''' <summary>
''' Ready is 0, so an unset PartStages field starts as Ready.
''' </summary>
Public Enum PartStages As Integer
    KeyEntry = 1
    Amend = 2
    Ready = 0
End Enum

''' <summary>
''' Declares an empty class and a five-member navigator style enumeration.
''' </summary>
Public Class SettingProxy
End Class

''' <summary>
''' Explicit values keep each option's integer fixed if members are reordered.
''' </summary>
Public Enum NavigatorStyleOption
    SmallBelow = 0
    SmallTop = 1
    SmallRight = 2
    ButtonsBelow = 3
    Hide = 4
End Enum

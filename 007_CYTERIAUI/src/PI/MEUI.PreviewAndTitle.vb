' Supplies the movement-entry part's fixed presentation: a shared column layout for its preview
' grid, plus the image, identifier and title that the UIPart base class asks for. The layout
' covers batch and movement lines, item, quantity, ten analysis columns captioned M0 to M9, and a
' latest-cost column formatted as a business value with a Sum aggregate.
Imports velvatix.Helper.SatResourceProxy
Imports velvatix.Helper.Context
Imports velvatix.Helper.DataFinder
Imports psmBO

Imports Janus.Windows.GridEX
Imports psmBO.MV
Imports velvatix.Helper
Imports CYTERIA.UI.PI.uiVariables
Imports velvatix.DataBinding

Namespace PI
Partial Public Class MEUI
    Inherits velvatix.UI.UIPart

    '--------------- PREVIEWS -----------------------------------------

    Friend Shared Preview_Layout() As GridExDecor.GridExCol = { _
     New GridExDecor.GridExCol("BatchLine", False), _
     New GridExDecor.GridExCol("MvmntRef", False), _
     New GridExDecor.GridExCol("MvmntLine", False), _
     New GridExDecor.GridExCol("ItemCode", False), _
     New GridExDecor.GridExCol("Quantity", False), _
     New GridExDecor.GridExCol("LatCost", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.Sum, False), _
     New GridExDecor.GridExCol("AnalM0", "M0", False), _
     New GridExDecor.GridExCol("AnalM1", "M1", False), _
     New GridExDecor.GridExCol("AnalM2", "M2", False), _
     New GridExDecor.GridExCol("AnalM3", "M3", False), _
     New GridExDecor.GridExCol("AnalM4", "M4", False), _
     New GridExDecor.GridExCol("AnalM5", "M5", False), _
     New GridExDecor.GridExCol("AnalM6", "M6", False), _
     New GridExDecor.GridExCol("AnalM7", "M7", False), _
     New GridExDecor.GridExCol("AnalM8", "M8", False), _
     New GridExDecor.GridExCol("AnalM9", "M9", False) _
    }
    '------------------------------------------------------------------
    Public Overrides ReadOnly Property Image() As Image
        Get
            ' The image is fetched with the same "MEUI" key that GetIdValue returns.
            Return ResImg("MEUI")
        End Get
    End Property

    Public Overrides Function GetIdValue() As Object
        ' A constant string, so every instance of this part reports the same identifier.
        Return "MEUI"
    End Function

    Public Overrides ReadOnly Property PartTitle() As String
        Get
            ' The English title is the key passed to ResStr, not returned as is.
            Return ResStr("Movement Entry")
        End Get
    End Property
End Class
End Namespace

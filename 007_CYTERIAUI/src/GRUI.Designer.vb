<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GRUI
    Inherits UISheet
    Private components As System.ComponentModel.IContainer

    'Requierd by the Windows Form Designer
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GRUI))
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.SuspendLayout()
        Me.SuspendLayout()
        '
        'Part
        '
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = CType(resources.GetObject("Part.ValuesPrimary.Image"), System.Drawing.Image)
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        '
        'btnFirst
        '
        Me.btnFirst.Visible = False
        '
        'btnPrevious
        '
        Me.btnPrevious.Visible = False
        '
        'btnNext
        '
        Me.btnNext.Visible = False
        '
        'btnLast
        '
        Me.btnLast.Visible = False
        '
        'btnQuery
        '
        Me.btnQuery.Visible = False
        Me.Name = "GRUI"
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

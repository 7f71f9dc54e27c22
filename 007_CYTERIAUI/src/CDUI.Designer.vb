<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CDUI
    Inherits velvatix.UI.UIPart

    'UserControl 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CDUI))
        Me.DbIdTextBox = New System.Windows.Forms.TextBox()
        Me.CD = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.btnCD = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.DBLink = New QueryLink()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Part.Panel
        '
        Me.Part.Panel.Controls.Add(Me.DBLink)
        Me.Part.Panel.Controls.Add(Me.btnCD)
        Me.Part.Panel.Controls.Add(Me.CD)
        Me.Part.Panel.Controls.Add(Me.DbIdTextBox)
        '
        'btnFirst
        '
        resources.ApplyResources(Me.btnFirst, "btnFirst")
        '
        'btnPrevious
        '
        resources.ApplyResources(Me.btnPrevious, "btnPrevious")
        '
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        '
        'btnLast
        '
        resources.ApplyResources(Me.btnLast, "btnLast")
        '
        'DbIdTextBox
        '
        Me.DbIdTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        resources.ApplyResources(Me.DbIdTextBox, "DbIdTextBox")
        Me.DbIdTextBox.Name = "DbIdTextBox"
        '
        'CD
        '
        resources.ApplyResources(Me.CD, "CD")
        Me.CD.Name = "CD"
        Me.CD.Values.Text = resources.GetString("ChangeDTB.Values.Text")
        '
        'btnCD
        '
        resources.ApplyResources(Me.btnCD, "btnCD")
        Me.btnCD.Name = "btnCD"
        Me.btnCD.Values.Text = resources.GetString("btnChangeDTB.Values.Text")
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'DBLink
        '
        resources.ApplyResources(Me.DBLink, "DBLink")
        Me.DBLink.BackColor = System.Drawing.Color.Transparent
        Me.DBLink.LinkLabel = Nothing
        Me.DBLink.LinkSourceCode = "DB"
        Me.DBLink.LinkTextBox = Me.DbIdTextBox
        Me.DBLink.Name = "DBLink"
        Me.DBLink.Prompt = "Select Database Code"
        Me.DBLink.TabStop = False
        '
        'CDUI
        '
        Me.Name = "CDUI"
        resources.ApplyResources(Me, "$this")
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCD As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents CD As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DbIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents DBLink As QueryLink

End Class

Namespace PB
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LOUI
    Inherits UIGenPart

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
        Me.ErrorProvider1 = New ErrorProvider(Me.components)
        Me.LOBindingSource = New BindingSource(Me.components)
        Me.LocationCodeTextBox = New TextBox
        Me.DescriptnTextBox = New TextBox
        Me.SuppressstocktakingTextBox = New TextBox
        Me.key = New System.Windows.Forms.Panel
        Me.QueryLink1 = New QueryLink
        Me.LocationCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Description = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.SuppressStockTaking = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LOBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.SuppressStockTaking)
        Me.WP.Controls.Add(Me.Description)
        Me.WP.Controls.Add(Me.LocationCode)
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.SuppressstocktakingTextBox)
        Me.WP.Controls.Add(Me.DescriptnTextBox)
        '
        'Part
        '
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.LOBindingSource
        '
        'LOBindingSource
        '
        Me.LOBindingSource.DataSource = GetType(CYTERIA.BO.PB.LO)
        '
        'LocationCodeTextBox
        '
        Me.LocationCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LocationCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LOBindingSource, "LocationCode", True))
        Me.LocationCodeTextBox.Location = New System.Drawing.Point(0, 3)
        Me.LocationCodeTextBox.MaxLength = 5
        Me.LocationCodeTextBox.Name = "LocationCodeTextBox"
        Me.LocationCodeTextBox.Size = New System.Drawing.Size(100, 20)
        Me.LocationCodeTextBox.TabIndex = 1
        '
        'DescriptnTextBox
        '
        Me.DescriptnTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LOBindingSource, "Descriptn", True))
        Me.DescriptnTextBox.Location = New System.Drawing.Point(324, 78)
        Me.DescriptnTextBox.Name = "DescriptnTextBox"
        Me.DescriptnTextBox.Size = New System.Drawing.Size(376, 20)
        Me.DescriptnTextBox.TabIndex = 3
        '
        'SuppressstocktakingTextBox
        '
        Me.SuppressstocktakingTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.LOBindingSource, "Suppressstocktaking", True))
        Me.SuppressstocktakingTextBox.Location = New System.Drawing.Point(324, 130)
        Me.SuppressstocktakingTextBox.Name = "SuppressstocktakingTextBox"
        Me.SuppressstocktakingTextBox.Size = New System.Drawing.Size(43, 20)
        Me.SuppressstocktakingTextBox.TabIndex = 5
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.QueryLink1)
        Me.key.Controls.Add(Me.LocationCodeTextBox)
        Me.key.Location = New System.Drawing.Point(324, 44)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(376, 28)
        Me.key.TabIndex = 6
        '
        'QueryLink1
        '
        Me.QueryLink1.AutoSize = True
        Me.QueryLink1.BackColor = System.Drawing.Color.Transparent
        Me.QueryLink1.LinkLabel = Nothing
        Me.QueryLink1.LinkSourceCode = "LO"
        Me.QueryLink1.LinkTextBox = Me.LocationCodeTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(104, 4)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Prompt = ""
        Me.QueryLink1.Size = New System.Drawing.Size(22, 18)
        Me.QueryLink1.TabIndex = 2
        Me.QueryLink1.TabStop = False
        '
        'LocationCode
        '
        Me.LocationCode.Location = New System.Drawing.Point(61, 48)
        Me.LocationCode.Name = "LocationCode"
        Me.LocationCode.Size = New System.Drawing.Size(82, 19)
        Me.LocationCode.TabIndex = 7
        Me.LocationCode.Values.Text = "Location Code"
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(61, 78)
        Me.Description.Name = "Description"
        Me.Description.Size = New System.Drawing.Size(67, 19)
        Me.Description.TabIndex = 8
        Me.Description.Values.Text = "Description"
        '
        'SuppressStockTaking
        '
        Me.SuppressStockTaking.Location = New System.Drawing.Point(61, 130)
        Me.SuppressStockTaking.Name = "SuppressStockTaking"
        Me.SuppressStockTaking.Size = New System.Drawing.Size(164, 19)
        Me.SuppressStockTaking.TabIndex = 8
        Me.SuppressStockTaking.Values.ExtraText = "Y/Blank"
        Me.SuppressStockTaking.Values.Text = "Suppress Stock Taking"
        '
        'LOUI
        '
        Me.Name = "LOUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LOBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents LocationCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LOBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SuppressStockTaking As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Description As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LocationCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents SuppressstocktakingTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptnTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryLink1 As QueryLink

End Class
End Namespace

Namespace PB
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ITVUI
    Inherits CYTERIA.UI.UIGenPart

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ITVBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.key = New System.Windows.Forms.Panel
        Me.lbValueId = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ValueIdTextBox = New System.Windows.Forms.TextBox
        Me.lbDescriptn = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DescriptnTextBox = New System.Windows.Forms.TextBox
        Me.lbItemCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ItemCodeTextBox = New System.Windows.Forms.TextBox
        Me.lbFromDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.FromDateTextBox = New System.Windows.Forms.TextBox
        Me.lbToDate = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ToDateTextBox = New System.Windows.Forms.TextBox
        Me.lbValue1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Value1TextBox = New System.Windows.Forms.TextBox
        Me.lbValue2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Value2TextBox = New System.Windows.Forms.TextBox
        Me.lbValue3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Value3TextBox = New System.Windows.Forms.TextBox
        Me.lbValue4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Value4TextBox = New System.Windows.Forms.TextBox
        Me.lbValue5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.Value5TextBox = New System.Windows.Forms.TextBox
        Me.ClosedCheckBox = New System.Windows.Forms.CheckBox
        Me.QueryLink1 = New CYTERIA.UI.QueryLink
        Me.IRLink = New CYTERIA.UI.QueryLink
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.ITVBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.lbValueId)
        Me.WP.Controls.Add(Me.lbDescriptn)
        Me.WP.Controls.Add(Me.DescriptnTextBox)
        Me.WP.Controls.Add(Me.lbItemCode)
        Me.WP.Controls.Add(Me.ItemCodeTextBox)
        Me.WP.Controls.Add(Me.lbFromDate)
        Me.WP.Controls.Add(Me.FromDateTextBox)
        Me.WP.Controls.Add(Me.lbToDate)
        Me.WP.Controls.Add(Me.ToDateTextBox)
        Me.WP.Controls.Add(Me.lbValue1)
        Me.WP.Controls.Add(Me.Value1TextBox)
        Me.WP.Controls.Add(Me.lbValue2)
        Me.WP.Controls.Add(Me.Value2TextBox)
        Me.WP.Controls.Add(Me.lbValue3)
        Me.WP.Controls.Add(Me.Value3TextBox)
        Me.WP.Controls.Add(Me.lbValue4)
        Me.WP.Controls.Add(Me.Value4TextBox)
        Me.WP.Controls.Add(Me.lbValue5)
        Me.WP.Controls.Add(Me.Value5TextBox)
        Me.WP.Controls.Add(Me.ClosedCheckBox)
        Me.WP.Controls.Add(Me.IRLink)
        '
        'ITVBindingSource
        '
        Me.ITVBindingSource.DataSource = GetType(CYTERIA.BO.PB.ITV)
        '
        'key
        '
        Me.key.Controls.Add(Me.ValueIdTextBox)
        Me.key.Controls.Add(Me.QueryLink1)
        Me.key.Location = New System.Drawing.Point(150, 8)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(200, 26)
        Me.lbValueId.Location = New System.Drawing.Point(12, 8)
        Me.lbValueId.Name = "lbValueId"
        Me.lbValueId.Values.Text = "Value No."
        Me.ValueIdTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ITVBindingSource, "ValueId", True))
        Me.ValueIdTextBox.Location = New System.Drawing.Point(0, 0)
        Me.ValueIdTextBox.Name = "ValueIdTextBox"
        Me.ValueIdTextBox.Size = New System.Drawing.Size(100, 20)
        Me.ValueIdTextBox.TabIndex = 1
        Me.lbDescriptn.Location = New System.Drawing.Point(12, 48)
        Me.lbDescriptn.Name = "lbDescriptn"
        Me.lbDescriptn.Values.Text = "Description"
        Me.DescriptnTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ITVBindingSource, "Descriptn", True))
        Me.DescriptnTextBox.Location = New System.Drawing.Point(150, 48)
        Me.DescriptnTextBox.Name = "DescriptnTextBox"
        Me.DescriptnTextBox.Size = New System.Drawing.Size(400, 20)
        Me.DescriptnTextBox.TabIndex = 2
        Me.lbItemCode.Location = New System.Drawing.Point(12, 72)
        Me.lbItemCode.Name = "lbItemCode"
        Me.lbItemCode.Values.Text = "Item"
        Me.ItemCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ItemCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ITVBindingSource, "ItemCode", True))
        Me.ItemCodeTextBox.Location = New System.Drawing.Point(150, 72)
        Me.ItemCodeTextBox.Name = "ItemCodeTextBox"
        Me.ItemCodeTextBox.Size = New System.Drawing.Size(130, 20)
        Me.ItemCodeTextBox.TabIndex = 3
        Me.lbFromDate.Location = New System.Drawing.Point(12, 96)
        Me.lbFromDate.Name = "lbFromDate"
        Me.lbFromDate.Values.Text = "From Date"
        Me.FromDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ITVBindingSource, "FromDate", True))
        Me.FromDateTextBox.Location = New System.Drawing.Point(150, 96)
        Me.FromDateTextBox.Name = "FromDateTextBox"
        Me.FromDateTextBox.Size = New System.Drawing.Size(100, 20)
        Me.FromDateTextBox.TabIndex = 4
        Me.lbToDate.Location = New System.Drawing.Point(12, 120)
        Me.lbToDate.Name = "lbToDate"
        Me.lbToDate.Values.Text = "To Date"
        Me.ToDateTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ITVBindingSource, "ToDate", True))
        Me.ToDateTextBox.Location = New System.Drawing.Point(150, 120)
        Me.ToDateTextBox.Name = "ToDateTextBox"
        Me.ToDateTextBox.Size = New System.Drawing.Size(100, 20)
        Me.ToDateTextBox.TabIndex = 5
        Me.lbValue1.Location = New System.Drawing.Point(12, 144)
        Me.lbValue1.Name = "lbValue1"
        Me.lbValue1.Values.Text = "Value 1"
        Me.Value1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ITVBindingSource, "Value1", True))
        Me.Value1TextBox.Location = New System.Drawing.Point(150, 144)
        Me.Value1TextBox.Name = "Value1TextBox"
        Me.Value1TextBox.Size = New System.Drawing.Size(130, 20)
        Me.Value1TextBox.TabIndex = 6
        Me.lbValue2.Location = New System.Drawing.Point(12, 168)
        Me.lbValue2.Name = "lbValue2"
        Me.lbValue2.Values.Text = "Value 2"
        Me.Value2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ITVBindingSource, "Value2", True))
        Me.Value2TextBox.Location = New System.Drawing.Point(150, 168)
        Me.Value2TextBox.Name = "Value2TextBox"
        Me.Value2TextBox.Size = New System.Drawing.Size(130, 20)
        Me.Value2TextBox.TabIndex = 7
        Me.lbValue3.Location = New System.Drawing.Point(12, 192)
        Me.lbValue3.Name = "lbValue3"
        Me.lbValue3.Values.Text = "Value 3"
        Me.Value3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ITVBindingSource, "Value3", True))
        Me.Value3TextBox.Location = New System.Drawing.Point(150, 192)
        Me.Value3TextBox.Name = "Value3TextBox"
        Me.Value3TextBox.Size = New System.Drawing.Size(130, 20)
        Me.Value3TextBox.TabIndex = 8
        Me.lbValue4.Location = New System.Drawing.Point(12, 216)
        Me.lbValue4.Name = "lbValue4"
        Me.lbValue4.Values.Text = "Value 4"
        Me.Value4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ITVBindingSource, "Value4", True))
        Me.Value4TextBox.Location = New System.Drawing.Point(150, 216)
        Me.Value4TextBox.Name = "Value4TextBox"
        Me.Value4TextBox.Size = New System.Drawing.Size(130, 20)
        Me.Value4TextBox.TabIndex = 9
        Me.lbValue5.Location = New System.Drawing.Point(12, 240)
        Me.lbValue5.Name = "lbValue5"
        Me.lbValue5.Values.Text = "Value 5"
        Me.Value5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ITVBindingSource, "Value5", True))
        Me.Value5TextBox.Location = New System.Drawing.Point(150, 240)
        Me.Value5TextBox.Name = "Value5TextBox"
        Me.Value5TextBox.Size = New System.Drawing.Size(130, 20)
        Me.Value5TextBox.TabIndex = 10
        Me.ClosedCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.ITVBindingSource, "Closed", True))
        Me.ClosedCheckBox.Location = New System.Drawing.Point(150, 264)
        Me.ClosedCheckBox.Name = "ClosedCheckBox"
        Me.ClosedCheckBox.Size = New System.Drawing.Size(130, 20)
        Me.ClosedCheckBox.TabIndex = 11
        Me.ClosedCheckBox.Text = "Closed"
        Me.QueryLink1.LinkSourceCode = "ITV"
        Me.QueryLink1.LinkTextBox = Me.ValueIdTextBox
        Me.QueryLink1.Location = New System.Drawing.Point(106, 0)
        Me.QueryLink1.Name = "QueryLink1"
        Me.QueryLink1.Size = New System.Drawing.Size(25, 22)
        Me.QueryLink1.TabStop = False
        Me.IRLink.LinkSourceCode = "IR"
        Me.IRLink.LinkTextBox = Me.ItemCodeTextBox
        Me.IRLink.Location = New System.Drawing.Point(284, 72)
        Me.IRLink.Name = "IRLink"
        Me.IRLink.Size = New System.Drawing.Size(25, 22)
        Me.IRLink.TabStop = False
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.ITVBindingSource
        '
        'ITVUI
        '
        Me.Name = "ITVUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.ITVBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ITVBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents lbValueId As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ValueIdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDescriptn As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DescriptnTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbItemCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ItemCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbFromDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents FromDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbToDate As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ToDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbValue1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Value1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbValue2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Value2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbValue3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Value3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbValue4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Value4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbValue5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Value5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ClosedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents QueryLink1 As CYTERIA.UI.QueryLink
    Friend WithEvents IRLink As CYTERIA.UI.QueryLink
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider

End Class
End Namespace

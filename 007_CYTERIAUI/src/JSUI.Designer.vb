<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JSUI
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
        Me.JSBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.key = New System.Windows.Forms.Panel
        Me.lbJournalType = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.JournalTypeTextBox = New System.Windows.Forms.TextBox
        Me.lbLookup = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.LookupTextBox = New System.Windows.Forms.TextBox
        Me.lbJournalName = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.JournalNameTextBox = New System.Windows.Forms.TextBox
        Me.lbJournalPresetCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.JournalPresetCodeTextBox = New System.Windows.Forms.TextBox
        Me.lbSequenceCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.SequenceCodeTextBox = New System.Windows.Forms.TextBox
        Me.lbDag = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DagTextBox = New System.Windows.Forms.TextBox
        Me.lbReportDefinition = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ReportDefinitionTextBox = New System.Windows.Forms.TextBox
        Me.lbMvmntType = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.MvmntTypeTextBox = New System.Windows.Forms.TextBox
        Me.lbGlInterface = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.GlInterfaceTextBox = New System.Windows.Forms.TextBox
        Me.lbDueDateLimit = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.DueDateLimitTextBox = New System.Windows.Forms.TextBox
        Me.lbReversal = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.ReversalCheckBox = New System.Windows.Forms.CheckBox
        Me.lbT0 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T0TextBox = New System.Windows.Forms.TextBox
        Me.lbT1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T1TextBox = New System.Windows.Forms.TextBox
        Me.lbT2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T2TextBox = New System.Windows.Forms.TextBox
        Me.lbT3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T3TextBox = New System.Windows.Forms.TextBox
        Me.lbT4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T4TextBox = New System.Windows.Forms.TextBox
        Me.lbT5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T5TextBox = New System.Windows.Forms.TextBox
        Me.lbT6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T6TextBox = New System.Windows.Forms.TextBox
        Me.lbT7 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T7TextBox = New System.Windows.Forms.TextBox
        Me.lbT8 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T8TextBox = New System.Windows.Forms.TextBox
        Me.lbT9 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.T9TextBox = New System.Windows.Forms.TextBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.JSBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.key.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.lbJournalType)
        Me.WP.Controls.Add(Me.lbLookup)
        Me.WP.Controls.Add(Me.LookupTextBox)
        Me.WP.Controls.Add(Me.lbJournalName)
        Me.WP.Controls.Add(Me.JournalNameTextBox)
        Me.WP.Controls.Add(Me.lbJournalPresetCode)
        Me.WP.Controls.Add(Me.JournalPresetCodeTextBox)
        Me.WP.Controls.Add(Me.lbSequenceCode)
        Me.WP.Controls.Add(Me.SequenceCodeTextBox)
        Me.WP.Controls.Add(Me.lbDag)
        Me.WP.Controls.Add(Me.DagTextBox)
        Me.WP.Controls.Add(Me.lbReportDefinition)
        Me.WP.Controls.Add(Me.ReportDefinitionTextBox)
        Me.WP.Controls.Add(Me.lbMvmntType)
        Me.WP.Controls.Add(Me.MvmntTypeTextBox)
        Me.WP.Controls.Add(Me.lbGlInterface)
        Me.WP.Controls.Add(Me.GlInterfaceTextBox)
        Me.WP.Controls.Add(Me.lbDueDateLimit)
        Me.WP.Controls.Add(Me.DueDateLimitTextBox)
        Me.WP.Controls.Add(Me.lbReversal)
        Me.WP.Controls.Add(Me.ReversalCheckBox)
        Me.WP.Controls.Add(Me.lbT0)
        Me.WP.Controls.Add(Me.T0TextBox)
        Me.WP.Controls.Add(Me.lbT1)
        Me.WP.Controls.Add(Me.T1TextBox)
        Me.WP.Controls.Add(Me.lbT2)
        Me.WP.Controls.Add(Me.T2TextBox)
        Me.WP.Controls.Add(Me.lbT3)
        Me.WP.Controls.Add(Me.T3TextBox)
        Me.WP.Controls.Add(Me.lbT4)
        Me.WP.Controls.Add(Me.T4TextBox)
        Me.WP.Controls.Add(Me.lbT5)
        Me.WP.Controls.Add(Me.T5TextBox)
        Me.WP.Controls.Add(Me.lbT6)
        Me.WP.Controls.Add(Me.T6TextBox)
        Me.WP.Controls.Add(Me.lbT7)
        Me.WP.Controls.Add(Me.T7TextBox)
        Me.WP.Controls.Add(Me.lbT8)
        Me.WP.Controls.Add(Me.T8TextBox)
        Me.WP.Controls.Add(Me.lbT9)
        Me.WP.Controls.Add(Me.T9TextBox)
        '
        'JSBindingSource
        '
        Me.JSBindingSource.DataSource = GetType(CYTERIA.BO.JS)
        '
        'key
        '
        Me.key.Controls.Add(Me.JournalTypeTextBox)
        Me.key.Location = New System.Drawing.Point(150, 8)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(170, 24)
        Me.lbJournalType.Location = New System.Drawing.Point(12, 8)
        Me.lbJournalType.Name = "lbJournalType"
        Me.lbJournalType.Values.Text = "JournalType"
        Me.JournalTypeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.JournalTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "JournalType", True))
        Me.JournalTypeTextBox.Location = New System.Drawing.Point(0, 0)
        Me.JournalTypeTextBox.Name = "JournalTypeTextBox"
        Me.JournalTypeTextBox.Size = New System.Drawing.Size(160, 20)
        Me.JournalTypeTextBox.TabIndex = 1
        Me.lbLookup.Location = New System.Drawing.Point(12, 48)
        Me.lbLookup.Name = "lbLookup"
        Me.lbLookup.Values.Text = "Lookup"
        Me.LookupTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "Lookup", True))
        Me.LookupTextBox.Location = New System.Drawing.Point(150, 48)
        Me.LookupTextBox.Name = "LookupTextBox"
        Me.LookupTextBox.Size = New System.Drawing.Size(250, 20)
        Me.LookupTextBox.TabIndex = 2
        Me.lbJournalName.Location = New System.Drawing.Point(12, 72)
        Me.lbJournalName.Name = "lbJournalName"
        Me.lbJournalName.Values.Text = "JournalName"
        Me.JournalNameTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "JournalName", True))
        Me.JournalNameTextBox.Location = New System.Drawing.Point(150, 72)
        Me.JournalNameTextBox.Name = "JournalNameTextBox"
        Me.JournalNameTextBox.Size = New System.Drawing.Size(250, 20)
        Me.JournalNameTextBox.TabIndex = 3
        Me.lbJournalPresetCode.Location = New System.Drawing.Point(12, 96)
        Me.lbJournalPresetCode.Name = "lbJournalPresetCode"
        Me.lbJournalPresetCode.Values.Text = "JournalPresetCode"
        Me.JournalPresetCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "JournalPresetCode", True))
        Me.JournalPresetCodeTextBox.Location = New System.Drawing.Point(150, 96)
        Me.JournalPresetCodeTextBox.Name = "JournalPresetCodeTextBox"
        Me.JournalPresetCodeTextBox.Size = New System.Drawing.Size(250, 20)
        Me.JournalPresetCodeTextBox.TabIndex = 4
        Me.lbSequenceCode.Location = New System.Drawing.Point(12, 120)
        Me.lbSequenceCode.Name = "lbSequenceCode"
        Me.lbSequenceCode.Values.Text = "SequenceCode"
        Me.SequenceCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "SequenceCode", True))
        Me.SequenceCodeTextBox.Location = New System.Drawing.Point(150, 120)
        Me.SequenceCodeTextBox.Name = "SequenceCodeTextBox"
        Me.SequenceCodeTextBox.Size = New System.Drawing.Size(250, 20)
        Me.SequenceCodeTextBox.TabIndex = 5
        Me.lbDag.Location = New System.Drawing.Point(12, 144)
        Me.lbDag.Name = "lbDag"
        Me.lbDag.Values.Text = "Dag"
        Me.DagTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "Dag", True))
        Me.DagTextBox.Location = New System.Drawing.Point(150, 144)
        Me.DagTextBox.Name = "DagTextBox"
        Me.DagTextBox.Size = New System.Drawing.Size(250, 20)
        Me.DagTextBox.TabIndex = 6
        Me.lbReportDefinition.Location = New System.Drawing.Point(12, 168)
        Me.lbReportDefinition.Name = "lbReportDefinition"
        Me.lbReportDefinition.Values.Text = "ReportDefinition"
        Me.ReportDefinitionTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "ReportDefinition", True))
        Me.ReportDefinitionTextBox.Location = New System.Drawing.Point(150, 168)
        Me.ReportDefinitionTextBox.Name = "ReportDefinitionTextBox"
        Me.ReportDefinitionTextBox.Size = New System.Drawing.Size(250, 20)
        Me.ReportDefinitionTextBox.TabIndex = 7
        Me.lbMvmntType.Location = New System.Drawing.Point(12, 192)
        Me.lbMvmntType.Name = "lbMvmntType"
        Me.lbMvmntType.Values.Text = "MvmntType"
        Me.MvmntTypeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "MvmntType", True))
        Me.MvmntTypeTextBox.Location = New System.Drawing.Point(150, 192)
        Me.MvmntTypeTextBox.Name = "MvmntTypeTextBox"
        Me.MvmntTypeTextBox.Size = New System.Drawing.Size(250, 20)
        Me.MvmntTypeTextBox.TabIndex = 8
        Me.lbGlInterface.Location = New System.Drawing.Point(12, 216)
        Me.lbGlInterface.Name = "lbGlInterface"
        Me.lbGlInterface.Values.Text = "GlInterface"
        Me.GlInterfaceTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "GlInterface", True))
        Me.GlInterfaceTextBox.Location = New System.Drawing.Point(150, 216)
        Me.GlInterfaceTextBox.Name = "GlInterfaceTextBox"
        Me.GlInterfaceTextBox.Size = New System.Drawing.Size(250, 20)
        Me.GlInterfaceTextBox.TabIndex = 9
        Me.lbDueDateLimit.Location = New System.Drawing.Point(12, 240)
        Me.lbDueDateLimit.Name = "lbDueDateLimit"
        Me.lbDueDateLimit.Values.Text = "DueDateLimit"
        Me.DueDateLimitTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "DueDateLimit", True))
        Me.DueDateLimitTextBox.Location = New System.Drawing.Point(150, 240)
        Me.DueDateLimitTextBox.Name = "DueDateLimitTextBox"
        Me.DueDateLimitTextBox.Size = New System.Drawing.Size(250, 20)
        Me.DueDateLimitTextBox.TabIndex = 10
        Me.lbReversal.Location = New System.Drawing.Point(12, 264)
        Me.lbReversal.Name = "lbReversal"
        Me.lbReversal.Values.Text = "Reversal"
        Me.ReversalCheckBox.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.JSBindingSource, "Reversal", True))
        Me.ReversalCheckBox.Location = New System.Drawing.Point(150, 264)
        Me.ReversalCheckBox.Name = "ReversalCheckBox"
        Me.ReversalCheckBox.Size = New System.Drawing.Size(20, 20)
        Me.ReversalCheckBox.TabIndex = 11
        Me.lbT0.Location = New System.Drawing.Point(432, 48)
        Me.lbT0.Name = "lbT0"
        Me.lbT0.Values.Text = "T0"
        Me.T0TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "T0", True))
        Me.T0TextBox.Location = New System.Drawing.Point(570, 48)
        Me.T0TextBox.Name = "T0TextBox"
        Me.T0TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T0TextBox.TabIndex = 12
        Me.lbT1.Location = New System.Drawing.Point(432, 72)
        Me.lbT1.Name = "lbT1"
        Me.lbT1.Values.Text = "T1"
        Me.T1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "T1", True))
        Me.T1TextBox.Location = New System.Drawing.Point(570, 72)
        Me.T1TextBox.Name = "T1TextBox"
        Me.T1TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T1TextBox.TabIndex = 13
        Me.lbT2.Location = New System.Drawing.Point(432, 96)
        Me.lbT2.Name = "lbT2"
        Me.lbT2.Values.Text = "T2"
        Me.T2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "T2", True))
        Me.T2TextBox.Location = New System.Drawing.Point(570, 96)
        Me.T2TextBox.Name = "T2TextBox"
        Me.T2TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T2TextBox.TabIndex = 14
        Me.lbT3.Location = New System.Drawing.Point(432, 120)
        Me.lbT3.Name = "lbT3"
        Me.lbT3.Values.Text = "T3"
        Me.T3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "T3", True))
        Me.T3TextBox.Location = New System.Drawing.Point(570, 120)
        Me.T3TextBox.Name = "T3TextBox"
        Me.T3TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T3TextBox.TabIndex = 15
        Me.lbT4.Location = New System.Drawing.Point(432, 144)
        Me.lbT4.Name = "lbT4"
        Me.lbT4.Values.Text = "T4"
        Me.T4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "T4", True))
        Me.T4TextBox.Location = New System.Drawing.Point(570, 144)
        Me.T4TextBox.Name = "T4TextBox"
        Me.T4TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T4TextBox.TabIndex = 16
        Me.lbT5.Location = New System.Drawing.Point(432, 168)
        Me.lbT5.Name = "lbT5"
        Me.lbT5.Values.Text = "T5"
        Me.T5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "T5", True))
        Me.T5TextBox.Location = New System.Drawing.Point(570, 168)
        Me.T5TextBox.Name = "T5TextBox"
        Me.T5TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T5TextBox.TabIndex = 17
        Me.lbT6.Location = New System.Drawing.Point(432, 192)
        Me.lbT6.Name = "lbT6"
        Me.lbT6.Values.Text = "T6"
        Me.T6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "T6", True))
        Me.T6TextBox.Location = New System.Drawing.Point(570, 192)
        Me.T6TextBox.Name = "T6TextBox"
        Me.T6TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T6TextBox.TabIndex = 18
        Me.lbT7.Location = New System.Drawing.Point(432, 216)
        Me.lbT7.Name = "lbT7"
        Me.lbT7.Values.Text = "T7"
        Me.T7TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "T7", True))
        Me.T7TextBox.Location = New System.Drawing.Point(570, 216)
        Me.T7TextBox.Name = "T7TextBox"
        Me.T7TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T7TextBox.TabIndex = 19
        Me.lbT8.Location = New System.Drawing.Point(432, 240)
        Me.lbT8.Name = "lbT8"
        Me.lbT8.Values.Text = "T8"
        Me.T8TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "T8", True))
        Me.T8TextBox.Location = New System.Drawing.Point(570, 240)
        Me.T8TextBox.Name = "T8TextBox"
        Me.T8TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T8TextBox.TabIndex = 20
        Me.lbT9.Location = New System.Drawing.Point(432, 264)
        Me.lbT9.Name = "lbT9"
        Me.lbT9.Values.Text = "T9"
        Me.T9TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.JSBindingSource, "T9", True))
        Me.T9TextBox.Location = New System.Drawing.Point(570, 264)
        Me.T9TextBox.Name = "T9TextBox"
        Me.T9TextBox.Size = New System.Drawing.Size(250, 20)
        Me.T9TextBox.TabIndex = 21
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.JSBindingSource
        '
        'JSUI
        '
        Me.Name = "JSUI"
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.JSBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents JSBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents lbJournalType As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents JournalTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbLookup As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents LookupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbJournalName As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents JournalNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbJournalPresetCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents JournalPresetCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbSequenceCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents SequenceCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDag As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DagTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbReportDefinition As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ReportDefinitionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbMvmntType As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents MvmntTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbGlInterface As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents GlInterfaceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbDueDateLimit As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents DueDateLimitTextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbReversal As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ReversalCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents lbT0 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T0TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT7 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T7TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT8 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T8TextBox As System.Windows.Forms.TextBox
    Friend WithEvents lbT9 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents T9TextBox As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider

End Class

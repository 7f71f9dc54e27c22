Namespace LA
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NAUI
    Inherits UIGenPart


    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NAUI))
        Me.key = New System.Windows.Forms.Panel()
        Me.NALink = New QueryLink()
        Me.AddCodeTextBox = New System.Windows.Forms.TextBox()
        Me.NABindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Address1TextBox = New System.Windows.Forms.TextBox()
        Me.Address2TextBox = New System.Windows.Forms.TextBox()
        Me.Address3TextBox = New System.Windows.Forms.TextBox()
        Me.Address4TextBox = New System.Windows.Forms.TextBox()
        Me.Address5TextBox = New System.Windows.Forms.TextBox()
        Me.Address6TextBox = New System.Windows.Forms.TextBox()
        Me.Comment1TextBox = New System.Windows.Forms.TextBox()
        Me.Comment2TextBox = New System.Windows.Forms.TextBox()
        Me.Address1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Address2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Address3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Address4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Address5 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Address6 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Comment1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Comment2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.AddCode = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.ContactTextBox = New System.Windows.Forms.TextBox()
        Me.EMailTextBox = New System.Windows.Forms.TextBox()
        Me.LookupTextBox = New System.Windows.Forms.TextBox()
        Me.TelephoneTextBox = New System.Windows.Forms.TextBox()
        Me.TelexTextBox = New System.Windows.Forms.TextBox()
        Me.WebPageTextBox = New System.Windows.Forms.TextBox()
        Me.Lookup = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Contact = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Email = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Telephone = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Telex = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.WebPage = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonBorderEdge1 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge()
        Me.KryptonBorderEdge2 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WP.SuspendLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Part.Panel.SuspendLayout()
        Me.Part.SuspendLayout()
        Me.key.SuspendLayout()
        CType(Me.NABindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WP
        '
        Me.WP.Controls.Add(Me.KryptonBorderEdge2)
        Me.WP.Controls.Add(Me.KryptonBorderEdge1)
        Me.WP.Controls.Add(Me.WebPageTextBox)
        Me.WP.Controls.Add(Me.TelexTextBox)
        Me.WP.Controls.Add(Me.TelephoneTextBox)
        Me.WP.Controls.Add(Me.LookupTextBox)
        Me.WP.Controls.Add(Me.EMailTextBox)
        Me.WP.Controls.Add(Me.ContactTextBox)
        Me.WP.Controls.Add(Me.WebPage)
        Me.WP.Controls.Add(Me.Comment2)
        Me.WP.Controls.Add(Me.Comment1)
        Me.WP.Controls.Add(Me.Address6)
        Me.WP.Controls.Add(Me.Telex)
        Me.WP.Controls.Add(Me.Address5)
        Me.WP.Controls.Add(Me.Telephone)
        Me.WP.Controls.Add(Me.Address4)
        Me.WP.Controls.Add(Me.Email)
        Me.WP.Controls.Add(Me.Address3)
        Me.WP.Controls.Add(Me.Contact)
        Me.WP.Controls.Add(Me.Address2)
        Me.WP.Controls.Add(Me.Lookup)
        Me.WP.Controls.Add(Me.AddCode)
        Me.WP.Controls.Add(Me.Address1)
        Me.WP.Controls.Add(Me.Comment2TextBox)
        Me.WP.Controls.Add(Me.key)
        Me.WP.Controls.Add(Me.Comment1TextBox)
        Me.WP.Controls.Add(Me.Address1TextBox)
        Me.WP.Controls.Add(Me.Address2TextBox)
        Me.WP.Controls.Add(Me.Address6TextBox)
        Me.WP.Controls.Add(Me.Address3TextBox)
        Me.WP.Controls.Add(Me.Address4TextBox)
        Me.WP.Controls.Add(Me.Address5TextBox)
        Me.WP.Size = New System.Drawing.Size(828, 619)
        '
        'Part
        '
        Me.Part.Size = New System.Drawing.Size(830, 700)
        Me.Part.ValuesPrimary.Description = ""
        Me.Part.ValuesPrimary.Heading = "Heading"
        Me.Part.ValuesPrimary.Image = CType(resources.GetObject("Part.ValuesPrimary.Image"), System.Drawing.Image)
        Me.Part.ValuesPrimary.ImageTransparentColor = System.Drawing.Color.White
        Me.Part.ValuesSecondary.Description = ""
        Me.Part.ValuesSecondary.Heading = "Description"
        Me.Part.ValuesSecondary.Image = Nothing
        Me.btnPrevious.Image = CType(resources.GetObject("btnPrevious.Image"), System.Drawing.Image)
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        Me.btnQuery.Image = CType(resources.GetObject("btnQuery.Image"), System.Drawing.Image)
        '
        'key
        '
        Me.key.BackColor = System.Drawing.Color.Transparent
        Me.key.Controls.Add(Me.NALink)
        Me.key.Controls.Add(Me.AddCodeTextBox)
        Me.key.Location = New System.Drawing.Point(148, 3)
        Me.key.Name = "key"
        Me.key.Size = New System.Drawing.Size(517, 39)
        Me.key.TabIndex = 1
        '
        'NALink
        '
        Me.NALink.AutoSize = True
        Me.NALink.BackColor = System.Drawing.Color.Transparent
        Me.NALink.DescriptionLabel = Nothing
        Me.NALink.LinkLabel = Nothing
        Me.NALink.LinkSourceCode = "NA"
        Me.NALink.LinkTextBox = Me.AddCodeTextBox
        Me.NALink.Location = New System.Drawing.Point(222, 9)
        Me.NALink.Margin = New System.Windows.Forms.Padding(4)
        Me.NALink.Name = "NALink"
        Me.NALink.Prompt = "Select Address Code"
        Me.NALink.Size = New System.Drawing.Size(29, 26)
        Me.NALink.TabIndex = 2
        Me.NALink.TabStop = False
        '
        'AddCodeTextBox
        '
        Me.AddCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AddCodeTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NABindingSource, "AddCode", True))
        Me.AddCodeTextBox.Location = New System.Drawing.Point(29, 15)
        Me.AddCodeTextBox.MaxLength = 15
        Me.AddCodeTextBox.Name = "AddCodeTextBox"
        Me.AddCodeTextBox.Size = New System.Drawing.Size(186, 20)
        Me.AddCodeTextBox.TabIndex = 1
        '
        'NABindingSource
        '
        Me.NABindingSource.AllowNew = True
        Me.NABindingSource.DataSource = GetType(CYTERIA.BO.LA.NA)
        '
        'Address1TextBox
        '
        Me.Address1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NABindingSource, "Address1", True))
        Me.Address1TextBox.Location = New System.Drawing.Point(177, 108)
        Me.Address1TextBox.MaxLength = 100
        Me.Address1TextBox.Name = "Address1TextBox"
        Me.Address1TextBox.Size = New System.Drawing.Size(593, 20)
        Me.Address1TextBox.TabIndex = 3
        '
        'Address2TextBox
        '
        Me.Address2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NABindingSource, "Address2", True))
        Me.Address2TextBox.Location = New System.Drawing.Point(177, 136)
        Me.Address2TextBox.MaxLength = 100
        Me.Address2TextBox.Name = "Address2TextBox"
        Me.Address2TextBox.Size = New System.Drawing.Size(593, 20)
        Me.Address2TextBox.TabIndex = 4
        '
        'Address3TextBox
        '
        Me.Address3TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NABindingSource, "Address3", True))
        Me.Address3TextBox.Location = New System.Drawing.Point(177, 164)
        Me.Address3TextBox.MaxLength = 100
        Me.Address3TextBox.Name = "Address3TextBox"
        Me.Address3TextBox.Size = New System.Drawing.Size(593, 20)
        Me.Address3TextBox.TabIndex = 5
        '
        'Address4TextBox
        '
        Me.Address4TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NABindingSource, "Address4", True))
        Me.Address4TextBox.Location = New System.Drawing.Point(177, 192)
        Me.Address4TextBox.MaxLength = 100
        Me.Address4TextBox.Name = "Address4TextBox"
        Me.Address4TextBox.Size = New System.Drawing.Size(593, 20)
        Me.Address4TextBox.TabIndex = 6
        '
        'Address5TextBox
        '
        Me.Address5TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NABindingSource, "Address5", True))
        Me.Address5TextBox.Location = New System.Drawing.Point(177, 220)
        Me.Address5TextBox.MaxLength = 100
        Me.Address5TextBox.Name = "Address5TextBox"
        Me.Address5TextBox.Size = New System.Drawing.Size(593, 20)
        Me.Address5TextBox.TabIndex = 7
        '
        'Address6TextBox
        '
        Me.Address6TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NABindingSource, "Address6", True))
        Me.Address6TextBox.Location = New System.Drawing.Point(177, 248)
        Me.Address6TextBox.MaxLength = 100
        Me.Address6TextBox.Name = "Address6TextBox"
        Me.Address6TextBox.Size = New System.Drawing.Size(593, 20)
        Me.Address6TextBox.TabIndex = 8
        '
        'Comment1TextBox
        '
        Me.Comment1TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NABindingSource, "Comment1", True))
        Me.Comment1TextBox.Location = New System.Drawing.Point(177, 490)
        Me.Comment1TextBox.MaxLength = 30
        Me.Comment1TextBox.Name = "Comment1TextBox"
        Me.Comment1TextBox.Size = New System.Drawing.Size(247, 20)
        Me.Comment1TextBox.TabIndex = 14
        '
        'Comment2TextBox
        '
        Me.Comment2TextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NABindingSource, "Comment2", True))
        Me.Comment2TextBox.Location = New System.Drawing.Point(177, 518)
        Me.Comment2TextBox.MaxLength = 30
        Me.Comment2TextBox.Name = "Comment2TextBox"
        Me.Comment2TextBox.Size = New System.Drawing.Size(247, 20)
        Me.Comment2TextBox.TabIndex = 15
        '
        'Address1
        '
        Me.Address1.Location = New System.Drawing.Point(27, 108)
        Me.Address1.Name = "Address1"
        Me.Address1.Size = New System.Drawing.Size(83, 19)
        Me.Address1.TabIndex = 16
        Me.Address1.TabStop = False
        Me.Address1.Text = "Address Line 1"
        Me.Address1.Values.ExtraText = ""
        Me.Address1.Values.Image = Nothing
        Me.Address1.Values.Text = "Address Line 1"
        '
        'Address2
        '
        Me.Address2.Location = New System.Drawing.Point(28, 133)
        Me.Address2.Name = "Address2"
        Me.Address2.Size = New System.Drawing.Size(40, 19)
        Me.Address2.TabIndex = 16
        Me.Address2.TabStop = False
        Me.Address2.Text = "Line 2"
        Me.Address2.Values.ExtraText = ""
        Me.Address2.Values.Image = Nothing
        Me.Address2.Values.Text = "Line 2"
        '
        'Address3
        '
        Me.Address3.Location = New System.Drawing.Point(28, 161)
        Me.Address3.Name = "Address3"
        Me.Address3.Size = New System.Drawing.Size(40, 19)
        Me.Address3.TabIndex = 16
        Me.Address3.TabStop = False
        Me.Address3.Text = "Line 3"
        Me.Address3.Values.ExtraText = ""
        Me.Address3.Values.Image = Nothing
        Me.Address3.Values.Text = "Line 3"
        '
        'Address4
        '
        Me.Address4.Location = New System.Drawing.Point(28, 189)
        Me.Address4.Name = "Address4"
        Me.Address4.Size = New System.Drawing.Size(40, 19)
        Me.Address4.TabIndex = 16
        Me.Address4.TabStop = False
        Me.Address4.Text = "Line 4"
        Me.Address4.Values.ExtraText = ""
        Me.Address4.Values.Image = Nothing
        Me.Address4.Values.Text = "Line 4"
        '
        'Address5
        '
        Me.Address5.Location = New System.Drawing.Point(28, 217)
        Me.Address5.Name = "Address5"
        Me.Address5.Size = New System.Drawing.Size(40, 19)
        Me.Address5.TabIndex = 16
        Me.Address5.TabStop = False
        Me.Address5.Text = "Line 5"
        Me.Address5.Values.ExtraText = ""
        Me.Address5.Values.Image = Nothing
        Me.Address5.Values.Text = "Line 5"
        '
        'Address6
        '
        Me.Address6.Location = New System.Drawing.Point(28, 245)
        Me.Address6.Name = "Address6"
        Me.Address6.Size = New System.Drawing.Size(40, 19)
        Me.Address6.TabIndex = 16
        Me.Address6.TabStop = False
        Me.Address6.Text = "Line 6"
        Me.Address6.Values.ExtraText = ""
        Me.Address6.Values.Image = Nothing
        Me.Address6.Values.Text = "Line 6"
        '
        'Comment1
        '
        Me.Comment1.Location = New System.Drawing.Point(28, 487)
        Me.Comment1.Name = "Comment1"
        Me.Comment1.Size = New System.Drawing.Size(74, 19)
        Me.Comment1.TabIndex = 16
        Me.Comment1.TabStop = False
        Me.Comment1.Text = "Comments 1"
        Me.Comment1.Values.ExtraText = ""
        Me.Comment1.Values.Image = Nothing
        Me.Comment1.Values.Text = "Comments 1"
        '
        'Comment2
        '
        Me.Comment2.Location = New System.Drawing.Point(28, 515)
        Me.Comment2.Name = "Comment2"
        Me.Comment2.Size = New System.Drawing.Size(74, 19)
        Me.Comment2.TabIndex = 16
        Me.Comment2.TabStop = False
        Me.Comment2.Text = "Comments 2"
        Me.Comment2.Values.ExtraText = ""
        Me.Comment2.Values.Image = Nothing
        Me.Comment2.Values.Text = "Comments 2"
        '
        'AddCode
        '
        Me.AddCode.Location = New System.Drawing.Point(28, 19)
        Me.AddCode.Name = "AddCode"
        Me.AddCode.Size = New System.Drawing.Size(50, 19)
        Me.AddCode.TabIndex = 16
        Me.AddCode.TabStop = False
        Me.AddCode.Text = "Address"
        Me.AddCode.Values.ExtraText = ""
        Me.AddCode.Values.Image = Nothing
        Me.AddCode.Values.Text = "Address"
        '
        'ContactTextBox
        '
        Me.ContactTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NABindingSource, "Contact", True))
        Me.ContactTextBox.Location = New System.Drawing.Point(177, 286)
        Me.ContactTextBox.MaxLength = 15
        Me.ContactTextBox.Name = "ContactTextBox"
        Me.ContactTextBox.Size = New System.Drawing.Size(150, 20)
        Me.ContactTextBox.TabIndex = 9
        '
        'EMailTextBox
        '
        Me.EMailTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NABindingSource, "EMail", True))
        Me.EMailTextBox.Location = New System.Drawing.Point(177, 314)
        Me.EMailTextBox.MaxLength = 50
        Me.EMailTextBox.Name = "EMailTextBox"
        Me.EMailTextBox.Size = New System.Drawing.Size(150, 20)
        Me.EMailTextBox.TabIndex = 10
        '
        'LookupTextBox
        '
        Me.LookupTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LookupTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NABindingSource, "Lookup", True))
        Me.LookupTextBox.Location = New System.Drawing.Point(177, 48)
        Me.LookupTextBox.MaxLength = 10
        Me.LookupTextBox.Name = "LookupTextBox"
        Me.LookupTextBox.Size = New System.Drawing.Size(100, 20)
        Me.LookupTextBox.TabIndex = 2
        '
        'TelephoneTextBox
        '
        Me.TelephoneTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NABindingSource, "Telephone", True))
        Me.TelephoneTextBox.Location = New System.Drawing.Point(177, 342)
        Me.TelephoneTextBox.MaxLength = 15
        Me.TelephoneTextBox.Name = "TelephoneTextBox"
        Me.TelephoneTextBox.Size = New System.Drawing.Size(150, 20)
        Me.TelephoneTextBox.TabIndex = 11
        '
        'TelexTextBox
        '
        Me.TelexTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NABindingSource, "Telex", True))
        Me.TelexTextBox.Location = New System.Drawing.Point(177, 370)
        Me.TelexTextBox.MaxLength = 15
        Me.TelexTextBox.Name = "TelexTextBox"
        Me.TelexTextBox.Size = New System.Drawing.Size(150, 20)
        Me.TelexTextBox.TabIndex = 12
        '
        'WebPageTextBox
        '
        Me.WebPageTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.NABindingSource, "WebPage", True))
        Me.WebPageTextBox.Location = New System.Drawing.Point(177, 464)
        Me.WebPageTextBox.MaxLength = 124
        Me.WebPageTextBox.Name = "WebPageTextBox"
        Me.WebPageTextBox.Size = New System.Drawing.Size(538, 20)
        Me.WebPageTextBox.TabIndex = 13
        '
        'Lookup
        '
        Me.Lookup.Location = New System.Drawing.Point(30, 48)
        Me.Lookup.Name = "Lookup"
        Me.Lookup.Size = New System.Drawing.Size(52, 19)
        Me.Lookup.TabIndex = 16
        Me.Lookup.TabStop = False
        Me.Lookup.Text = "Look Up"
        Me.Lookup.Values.ExtraText = ""
        Me.Lookup.Values.Image = Nothing
        Me.Lookup.Values.Text = "Look Up"
        '
        'Contact
        '
        Me.Contact.Location = New System.Drawing.Point(28, 287)
        Me.Contact.Name = "Contact"
        Me.Contact.Size = New System.Drawing.Size(49, 19)
        Me.Contact.TabIndex = 16
        Me.Contact.TabStop = False
        Me.Contact.Text = "Contact"
        Me.Contact.Values.ExtraText = ""
        Me.Contact.Values.Image = Nothing
        Me.Contact.Values.Text = "Contact"
        '
        'Email
        '
        Me.Email.Location = New System.Drawing.Point(28, 315)
        Me.Email.Name = "Email"
        Me.Email.Size = New System.Drawing.Size(37, 19)
        Me.Email.TabIndex = 16
        Me.Email.TabStop = False
        Me.Email.Text = "Email"
        Me.Email.Values.ExtraText = ""
        Me.Email.Values.Image = Nothing
        Me.Email.Values.Text = "Email"
        '
        'Telephone
        '
        Me.Telephone.Location = New System.Drawing.Point(28, 343)
        Me.Telephone.Name = "Telephone"
        Me.Telephone.Size = New System.Drawing.Size(63, 19)
        Me.Telephone.TabIndex = 16
        Me.Telephone.TabStop = False
        Me.Telephone.Text = "Telephone"
        Me.Telephone.Values.ExtraText = ""
        Me.Telephone.Values.Image = Nothing
        Me.Telephone.Values.Text = "Telephone"
        '
        'Telex
        '
        Me.Telex.Location = New System.Drawing.Point(28, 371)
        Me.Telex.Name = "Telex"
        Me.Telex.Size = New System.Drawing.Size(36, 19)
        Me.Telex.TabIndex = 16
        Me.Telex.TabStop = False
        Me.Telex.Text = "Telex"
        Me.Telex.Values.ExtraText = ""
        Me.Telex.Values.Image = Nothing
        Me.Telex.Values.Text = "Telex"
        '
        'WebPage
        '
        Me.WebPage.Location = New System.Drawing.Point(30, 464)
        Me.WebPage.Name = "WebPage"
        Me.WebPage.Size = New System.Drawing.Size(61, 19)
        Me.WebPage.TabIndex = 16
        Me.WebPage.TabStop = False
        Me.WebPage.Text = "Web page"
        Me.WebPage.Values.ExtraText = ""
        Me.WebPage.Values.Image = Nothing
        Me.WebPage.Values.Text = "Web page"
        '
        'KryptonBorderEdge1
        '
        Me.KryptonBorderEdge1.Location = New System.Drawing.Point(30, 85)
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.Size = New System.Drawing.Size(684, 1)
        Me.KryptonBorderEdge1.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge1.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge1.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.OneNote
        Me.KryptonBorderEdge1.TabIndex = 32
        Me.KryptonBorderEdge1.TabStop = False
        Me.KryptonBorderEdge1.Text = "KryptonBorderEdge1"
        '
        'KryptonBorderEdge2
        '
        Me.KryptonBorderEdge2.Location = New System.Drawing.Point(27, 447)
        Me.KryptonBorderEdge2.Name = "KryptonBorderEdge2"
        Me.KryptonBorderEdge2.Size = New System.Drawing.Size(684, 1)
        Me.KryptonBorderEdge2.StateCommon.Color2 = System.Drawing.Color.White
        Me.KryptonBorderEdge2.StateCommon.ColorAngle = 45.0!
        Me.KryptonBorderEdge2.StateCommon.ColorStyle = ComponentFactory.Krypton.Toolkit.PaletteColorStyle.OneNote
        Me.KryptonBorderEdge2.TabIndex = 32
        Me.KryptonBorderEdge2.TabStop = False
        Me.KryptonBorderEdge2.Text = "KryptonBorderEdge1"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.DataSource = Me.NABindingSource
        Me.ErrorProvider1.RightToLeft = True
        '
        'NAUI
        '
        Me.Name = "NAUI"
        Me.Size = New System.Drawing.Size(830, 700)
        CType(Me.WP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WP.ResumeLayout(False)
        Me.WP.PerformLayout()
        CType(Me.Part.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.Panel.ResumeLayout(False)
        Me.Part.Panel.PerformLayout()
        CType(Me.Part, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Part.ResumeLayout(False)
        Me.key.ResumeLayout(False)
        Me.key.PerformLayout()
        CType(Me.NABindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Friend WithEvents key As System.Windows.Forms.Panel
    Friend WithEvents AddCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Comment2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Comment1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Address6 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Address5 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Address4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Address3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Address2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Address1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Comment2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents NABindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Comment1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Address1TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Address2TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Address6TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Address3TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Address4TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Address5TextBox As System.Windows.Forms.TextBox
    Friend WithEvents WebPageTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TelexTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TelephoneTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LookupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EMailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ContactTextBox As System.Windows.Forms.TextBox
    Friend WithEvents WebPage As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Telex As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Telephone As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Email As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Contact As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Lookup As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents AddCode As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonBorderEdge2 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents KryptonBorderEdge1 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents NALink As QueryLink
End Class
End Namespace

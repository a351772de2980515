<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.TextBoxSearchIn = New System.Windows.Forms.TextBox()
        Me.LabelSearchIn = New System.Windows.Forms.Label()
        Me.CheckBoxRecursive = New System.Windows.Forms.CheckBox()
        Me.ButtonSubmit = New System.Windows.Forms.Button()
        Me.TextBoxOutput = New System.Windows.Forms.TextBox()
        Me.PanelSizeType = New System.Windows.Forms.Panel()
        Me.RadioButtonRelativeSize = New System.Windows.Forms.RadioButton()
        Me.RadioButtonAbsoluteSize = New System.Windows.Forms.RadioButton()
        Me.PanelSizeType.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBoxSearchIn
        '
        Me.TextBoxSearchIn.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxSearchIn.Location = New System.Drawing.Point(16, 29)
        Me.TextBoxSearchIn.Multiline = True
        Me.TextBoxSearchIn.Name = "TextBoxSearchIn"
        Me.TextBoxSearchIn.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxSearchIn.Size = New System.Drawing.Size(360, 48)
        Me.TextBoxSearchIn.TabIndex = 0
        Me.TextBoxSearchIn.WordWrap = False
        '
        'LabelSearchIn
        '
        Me.LabelSearchIn.AutoSize = True
        Me.LabelSearchIn.Location = New System.Drawing.Point(13, 13)
        Me.LabelSearchIn.Name = "LabelSearchIn"
        Me.LabelSearchIn.Size = New System.Drawing.Size(55, 13)
        Me.LabelSearchIn.TabIndex = 1
        Me.LabelSearchIn.Text = "Search in:"
        '
        'CheckBoxRecursive
        '
        Me.CheckBoxRecursive.AutoSize = True
        Me.CheckBoxRecursive.Checked = True
        Me.CheckBoxRecursive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxRecursive.Location = New System.Drawing.Point(16, 84)
        Me.CheckBoxRecursive.Name = "CheckBoxRecursive"
        Me.CheckBoxRecursive.Size = New System.Drawing.Size(115, 17)
        Me.CheckBoxRecursive.TabIndex = 2
        Me.CheckBoxRecursive.Text = "Include sub folders"
        Me.CheckBoxRecursive.UseVisualStyleBackColor = True
        '
        'ButtonSubmit
        '
        Me.ButtonSubmit.Location = New System.Drawing.Point(16, 111)
        Me.ButtonSubmit.Name = "ButtonSubmit"
        Me.ButtonSubmit.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSubmit.TabIndex = 8
        Me.ButtonSubmit.Text = "Rename"
        Me.ButtonSubmit.UseVisualStyleBackColor = True
        '
        'TextBoxOutput
        '
        Me.TextBoxOutput.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxOutput.Location = New System.Drawing.Point(16, 140)
        Me.TextBoxOutput.MaxLength = 0
        Me.TextBoxOutput.Multiline = True
        Me.TextBoxOutput.Name = "TextBoxOutput"
        Me.TextBoxOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxOutput.Size = New System.Drawing.Size(590, 233)
        Me.TextBoxOutput.TabIndex = 9
        Me.TextBoxOutput.WordWrap = False
        '
        'PanelSizeType
        '
        Me.PanelSizeType.Controls.Add(Me.RadioButtonAbsoluteSize)
        Me.PanelSizeType.Controls.Add(Me.RadioButtonRelativeSize)
        Me.PanelSizeType.Location = New System.Drawing.Point(97, 111)
        Me.PanelSizeType.Name = "PanelSizeType"
        Me.PanelSizeType.Size = New System.Drawing.Size(202, 23)
        Me.PanelSizeType.TabIndex = 10
        '
        'RadioButtonRelativeSize
        '
        Me.RadioButtonRelativeSize.AutoSize = True
        Me.RadioButtonRelativeSize.Location = New System.Drawing.Point(0, 3)
        Me.RadioButtonRelativeSize.Name = "RadioButtonRelativeSize"
        Me.RadioButtonRelativeSize.Size = New System.Drawing.Size(117, 17)
        Me.RadioButtonRelativeSize.TabIndex = 0
        Me.RadioButtonRelativeSize.Text = "Relative (Max. 100)"
        Me.RadioButtonRelativeSize.UseVisualStyleBackColor = True
        '
        'RadioButtonAbsoluteSize
        '
        Me.RadioButtonAbsoluteSize.AutoSize = True
        Me.RadioButtonAbsoluteSize.Checked = True
        Me.RadioButtonAbsoluteSize.Location = New System.Drawing.Point(123, 3)
        Me.RadioButtonAbsoluteSize.Name = "RadioButtonAbsoluteSize"
        Me.RadioButtonAbsoluteSize.Size = New System.Drawing.Size(66, 17)
        Me.RadioButtonAbsoluteSize.TabIndex = 1
        Me.RadioButtonAbsoluteSize.TabStop = True
        Me.RadioButtonAbsoluteSize.Text = "Absolute"
        Me.RadioButtonAbsoluteSize.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 390)
        Me.Controls.Add(Me.PanelSizeType)
        Me.Controls.Add(Me.TextBoxOutput)
        Me.Controls.Add(Me.ButtonSubmit)
        Me.Controls.Add(Me.CheckBoxRecursive)
        Me.Controls.Add(Me.LabelSearchIn)
        Me.Controls.Add(Me.TextBoxSearchIn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "RenameImagesToSizes"
        Me.PanelSizeType.ResumeLayout(False)
        Me.PanelSizeType.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBoxSearchIn As TextBox
    Friend WithEvents LabelSearchIn As Label
    Friend WithEvents CheckBoxRecursive As CheckBox
    Friend WithEvents ButtonSubmit As Button
    Friend WithEvents TextBoxOutput As TextBox
    Friend WithEvents PanelSizeType As Panel
    Friend WithEvents RadioButtonAbsoluteSize As RadioButton
    Friend WithEvents RadioButtonRelativeSize As RadioButton
End Class

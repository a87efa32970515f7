<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ToolTipRead = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonDisable = New System.Windows.Forms.Button()
        Me.ButtonEnable = New System.Windows.Forms.Button()
        Me.ListBoxRead = New System.Windows.Forms.ListBox()
        Me.ButtonRead = New System.Windows.Forms.Button()
        Me.ButtonOkay = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonQuestion = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ToolTipRead
        '
        Me.ToolTipRead.AutoPopDelay = 10000
        Me.ToolTipRead.InitialDelay = 500
        Me.ToolTipRead.ReshowDelay = 100
        Me.ToolTipRead.ShowAlways = True
        Me.ToolTipRead.ToolTipTitle = "Selective Suspend"
        '
        'ButtonDisable
        '
        Me.ButtonDisable.Location = New System.Drawing.Point(12, 116)
        Me.ButtonDisable.Name = "ButtonDisable"
        Me.ButtonDisable.Size = New System.Drawing.Size(156, 23)
        Me.ButtonDisable.TabIndex = 1
        Me.ButtonDisable.Text = "Disable Selective Suspend"
        Me.ToolTipRead.SetToolTip(Me.ButtonDisable, "Click to disable USB Power Management")
        Me.ButtonDisable.UseVisualStyleBackColor = True
        '
        'ButtonEnable
        '
        Me.ButtonEnable.Location = New System.Drawing.Point(12, 145)
        Me.ButtonEnable.Name = "ButtonEnable"
        Me.ButtonEnable.Size = New System.Drawing.Size(156, 23)
        Me.ButtonEnable.TabIndex = 2
        Me.ButtonEnable.Text = "Enable Selective Suspend"
        Me.ToolTipRead.SetToolTip(Me.ButtonEnable, "Click to enable USB Power Management")
        Me.ButtonEnable.UseVisualStyleBackColor = True
        '
        'ListBoxRead
        '
        Me.ListBoxRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxRead.FormattingEnabled = True
        Me.ListBoxRead.Location = New System.Drawing.Point(12, 41)
        Me.ListBoxRead.Name = "ListBoxRead"
        Me.ListBoxRead.Size = New System.Drawing.Size(156, 69)
        Me.ListBoxRead.TabIndex = 3
        Me.ToolTipRead.SetToolTip(Me.ListBoxRead, "This window displays whether or not " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "USB Power Management is enabled " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "when th" & _
                "e ""Read Current Settings""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "button above is clicked.")
        '
        'ButtonRead
        '
        Me.ButtonRead.Location = New System.Drawing.Point(12, 12)
        Me.ButtonRead.Name = "ButtonRead"
        Me.ButtonRead.Size = New System.Drawing.Size(127, 23)
        Me.ButtonRead.TabIndex = 0
        Me.ButtonRead.Text = "Read Current Settings"
        Me.ToolTipRead.SetToolTip(Me.ButtonRead, "Diplays the current state of " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "USB Selective Suspend in the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "box below, fo" & _
                "llowed by the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "computer name and date/time.")
        Me.ButtonRead.UseVisualStyleBackColor = True
        '
        'ButtonOkay
        '
        Me.ButtonOkay.Location = New System.Drawing.Point(12, 174)
        Me.ButtonOkay.Name = "ButtonOkay"
        Me.ButtonOkay.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOkay.TabIndex = 4
        Me.ButtonOkay.Text = "OK"
        Me.ToolTipRead.SetToolTip(Me.ButtonOkay, "Save your changes and exit.")
        Me.ButtonOkay.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(93, 174)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 6
        Me.ButtonCancel.Text = "Cancel"
        Me.ToolTipRead.SetToolTip(Me.ButtonCancel, "Cancel changes made to" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Selective Suspend and exit.")
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonQuestion
        '
        Me.ButtonQuestion.Location = New System.Drawing.Point(145, 12)
        Me.ButtonQuestion.Name = "ButtonQuestion"
        Me.ButtonQuestion.Size = New System.Drawing.Size(23, 23)
        Me.ButtonQuestion.TabIndex = 5
        Me.ButtonQuestion.Text = "?"
        Me.ToolTipRead.SetToolTip(Me.ButtonQuestion, "Information about the USB Selective Suspend " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(USB Power Management) feature, an" & _
                "d what" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "changes this utiltiy makes to your system.")
        Me.ButtonQuestion.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(180, 206)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonQuestion)
        Me.Controls.Add(Me.ListBoxRead)
        Me.Controls.Add(Me.ButtonOkay)
        Me.Controls.Add(Me.ButtonRead)
        Me.Controls.Add(Me.ButtonDisable)
        Me.Controls.Add(Me.ButtonEnable)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(188, 240)
        Me.MinimumSize = New System.Drawing.Size(188, 240)
        Me.Name = "Form1"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "USB Power"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTipRead As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonRead As System.Windows.Forms.Button
    Friend WithEvents ButtonDisable As System.Windows.Forms.Button
    Friend WithEvents ButtonEnable As System.Windows.Forms.Button
    Friend WithEvents ListBoxRead As System.Windows.Forms.ListBox
    Friend WithEvents ButtonOkay As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonQuestion As System.Windows.Forms.Button

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AlarmNameEditForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.TextBoxAlarmName = New System.Windows.Forms.TextBox()
        Me.LabelAlarmNameEdit = New System.Windows.Forms.Label()
        Me.LabelAlarmNameLength = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(940, 551)
        Me.ButtonOK.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(150, 36)
        Me.ButtonOK.TabIndex = 2
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(1102, 551)
        Me.ButtonCancel.Margin = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(150, 36)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "キャンセル"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'TextBoxAlarmName
        '
        Me.TextBoxAlarmName.Location = New System.Drawing.Point(12, 38)
        Me.TextBoxAlarmName.MaxLength = 20480
        Me.TextBoxAlarmName.Multiline = True
        Me.TextBoxAlarmName.Name = "TextBoxAlarmName"
        Me.TextBoxAlarmName.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxAlarmName.Size = New System.Drawing.Size(1240, 505)
        Me.TextBoxAlarmName.TabIndex = 1
        '
        'LabelAlarmNameEdit
        '
        Me.LabelAlarmNameEdit.AutoSize = True
        Me.LabelAlarmNameEdit.Location = New System.Drawing.Point(12, 9)
        Me.LabelAlarmNameEdit.Name = "LabelAlarmNameEdit"
        Me.LabelAlarmNameEdit.Size = New System.Drawing.Size(72, 16)
        Me.LabelAlarmNameEdit.TabIndex = 154
        Me.LabelAlarmNameEdit.Text = "アラーム名"
        '
        'LabelAlarmNameLength
        '
        Me.LabelAlarmNameLength.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelAlarmNameLength.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.LabelAlarmNameLength.Location = New System.Drawing.Point(1168, 9)
        Me.LabelAlarmNameLength.Name = "LabelAlarmNameLength"
        Me.LabelAlarmNameLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelAlarmNameLength.Size = New System.Drawing.Size(84, 16)
        Me.LabelAlarmNameLength.TabIndex = 155
        Me.LabelAlarmNameLength.Text = "20480 文字"
        Me.LabelAlarmNameLength.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AlarmNameEditForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1264, 601)
        Me.ControlBox = False
        Me.Controls.Add(Me.LabelAlarmNameLength)
        Me.Controls.Add(Me.LabelAlarmNameEdit)
        Me.Controls.Add(Me.TextBoxAlarmName)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximumSize = New System.Drawing.Size(1280, 640)
        Me.MinimumSize = New System.Drawing.Size(1280, 640)
        Me.Name = "FrmAlarmNameEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmAlarmNameEdit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ButtonOK As Button
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents TextBoxAlarmName As TextBox
    Friend WithEvents LabelAlarmNameEdit As Label
    Friend WithEvents LabelAlarmNameLength As Label
End Class

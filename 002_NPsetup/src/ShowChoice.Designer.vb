<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowChoice
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.choice1 = New System.Windows.Forms.RadioButton()
        Me.choice2 = New System.Windows.Forms.RadioButton()
        Me.choice3 = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("微軟正黑體", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(41, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(280, 31)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "已安裝本系統前一版(4.0)"
        '
        'choice1
        '
        Me.choice1.AutoSize = True
        Me.choice1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.choice1.Location = New System.Drawing.Point(47, 108)
        Me.choice1.Name = "choice1"
        Me.choice1.Size = New System.Drawing.Size(430, 29)
        Me.choice1.TabIndex = 1
        Me.choice1.Text = "1.解除前一版本安裝後，繼續本版安裝作業。"
        Me.choice1.UseVisualStyleBackColor = True
        '
        'choice2
        '
        Me.choice2.AutoSize = True
        Me.choice2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.choice2.Location = New System.Drawing.Point(47, 143)
        Me.choice2.Name = "choice2"
        Me.choice2.Size = New System.Drawing.Size(616, 29)
        Me.choice2.TabIndex = 2
        Me.choice2.Text = "2.不解除前一版本安裝，繼續本版安裝作業。 (4.0版不能再使用。)"
        Me.choice2.UseVisualStyleBackColor = True
        '
        'choice3
        '
        Me.choice3.AutoSize = True
        Me.choice3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.choice3.ForeColor = System.Drawing.Color.Red
        Me.choice3.Location = New System.Drawing.Point(47, 178)
        Me.choice3.Name = "choice3"
        Me.choice3.Size = New System.Drawing.Size(233, 29)
        Me.choice3.TabIndex = 3
        Me.choice3.Text = "放棄本版本安裝作業。"
        Me.choice3.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("微軟正黑體", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 31)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "請選擇："
        '
        'ShowChoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(678, 239)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.choice3)
        Me.Controls.Add(Me.choice2)
        Me.Controls.Add(Me.choice1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("微軟正黑體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "ShowChoice"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ver"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents choice1 As System.Windows.Forms.RadioButton
    Friend WithEvents choice2 As System.Windows.Forms.RadioButton
    Friend WithEvents choice3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class

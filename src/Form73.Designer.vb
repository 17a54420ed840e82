<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form73
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'Button7
        Me.Button7.Location = New System.Drawing.Point(245, 45)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(102, 26)
        Me.Button7.TabIndex = 69
        Me.Button7.Text = "覚えたい2乗の数"
        Me.Button7.UseVisualStyleBackColor = True
        'Button6
        Me.Button6.Location = New System.Drawing.Point(245, 13)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(102, 26)
        Me.Button6.TabIndex = 68
        Me.Button6.Text = "素因数分解"
        Me.Button6.UseVisualStyleBackColor = True
        'PictureBox1
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(12, 115)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(450, 350)
        Me.PictureBox1.TabIndex = 61
        Me.PictureBox1.TabStop = False
        'PictureBox2
        Me.PictureBox2.Location = New System.Drawing.Point(12, 13)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(217, 80)
        Me.PictureBox2.TabIndex = 63
        Me.PictureBox2.TabStop = False
        'Button1
        Me.Button1.Location = New System.Drawing.Point(360, 13)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(102, 26)
        Me.Button1.TabIndex = 62
        Me.Button1.Text = "解き方確認"
        Me.Button1.UseVisualStyleBackColor = True
        'Button2
        Me.Button2.Location = New System.Drawing.Point(245, 77)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(102, 26)
        Me.Button2.TabIndex = 70
        Me.Button2.Text = "解の公式"
        Me.Button2.UseVisualStyleBackColor = True
        'Form73
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(483, 477)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Button1)
        Me.Name = "Form73"
        Me.Text = "Form73"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Button7 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class

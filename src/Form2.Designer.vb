<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐ明朝", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "root解の入力方法" & vbLf & vbLf &
            "「root解」ボタンか「K」キーで切り替える。" & vbLf &
            "　「無root」ボタンか「K」キーで元の入力に戻る。" & vbLf & vbLf &
            "√　　　　　：「R」キー" & vbLf &
            "先頭の±　　：「L」キーか「±」ボタン" & vbLf &
            "後の項の±　：「P」キーか「±」ボタン" & vbLf &
            "後の項の＋－：テンキーの「＋」「－」" & vbLf &
            "分母の有無　：「/」キーか「切替」「分数」ボタン" & vbLf &
            "分子と分母　：「＊」キーか「←」「→」" & vbLf &
            "答え合わせ　：「Enter」キー" & vbLf & vbLf &
            "答えの形　p±q√s　例　1±√3，±√3＋1" & vbLf &
            "分母があるときは，分子に p±q√s，分母に数を入れる。" & vbLf &
            "　例　(－3±√5)／2 は，分子 －3±√5，分母 2"
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Linen
        Me.ClientSize = New System.Drawing.Size(390, 350)
        Me.Controls.Add(Me.Label1)
        Me.Name = "Form2"
        Me.Text = "入力方法"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
End Class

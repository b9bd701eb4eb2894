<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyDays
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DAYPIC = New System.Windows.Forms.PictureBox
        CType(Me.DAYPIC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DAYPIC
        '
        Me.DAYPIC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DAYPIC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DAYPIC.Location = New System.Drawing.Point(0, 0)
        Me.DAYPIC.Name = "DAYPIC"
        Me.DAYPIC.Size = New System.Drawing.Size(400, 300)
        Me.DAYPIC.TabIndex = 3
        Me.DAYPIC.TabStop = False
        '
        'MyDays
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DAYPIC)
        Me.Name = "MyDays"
        Me.Size = New System.Drawing.Size(400, 300)
        CType(Me.DAYPIC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DAYPIC As System.Windows.Forms.PictureBox

End Class

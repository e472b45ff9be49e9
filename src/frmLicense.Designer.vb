<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicense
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.btnSample = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblLicense
        '
        Me.lblLicense.Location = New System.Drawing.Point(12, 20)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(360, 40)
        Me.lblLicense.TabIndex = 0
        Me.lblLicense.Text = "ライセンスを取得してください。"
        '
        'btnSample
        '
        Me.btnSample.Location = New System.Drawing.Point(252, 80)
        Me.btnSample.Name = "btnSample"
        Me.btnSample.Size = New System.Drawing.Size(120, 30)
        Me.btnSample.TabIndex = 1
        Me.btnSample.Text = "試用する"
        Me.btnSample.UseVisualStyleBackColor = True
        '
        'frmLicense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 122)
        Me.Controls.Add(Me.btnSample)
        Me.Controls.Add(Me.lblLicense)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmLicense"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ライセンス"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLicense As System.Windows.Forms.Label
    Friend WithEvents btnSample As System.Windows.Forms.Button
End Class

Imports IdeaAI2026
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrnSetExport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrnSetExport))
        Me.CheckB_Print = New System.Windows.Forms.CheckBox()
        Me.CheckB_CSVOUT = New System.Windows.Forms.CheckBox()
        Me.CheckB_HTML = New System.Windows.Forms.CheckBox()
        Me.CheckB_BMPPublish = New System.Windows.Forms.CheckBox()
        Me.ButtonExport = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CheckB_Print
        '
        Me.CheckB_Print.AutoSize = True
        Me.CheckB_Print.Location = New System.Drawing.Point(38, 66)
        Me.CheckB_Print.Name = "CheckB_Print"
        Me.CheckB_Print.Size = New System.Drawing.Size(136, 16)
        Me.CheckB_Print.TabIndex = 0
        Me.CheckB_Print.Text = "印刷設定のエクスポート"
        Me.CheckB_Print.UseVisualStyleBackColor = True
        '
        'CheckB_CSVOUT
        '
        Me.CheckB_CSVOUT.AutoSize = True
        Me.CheckB_CSVOUT.Location = New System.Drawing.Point(38, 101)
        Me.CheckB_CSVOUT.Name = "CheckB_CSVOUT"
        Me.CheckB_CSVOUT.Size = New System.Drawing.Size(201, 16)
        Me.CheckB_CSVOUT.TabIndex = 1
        Me.CheckB_CSVOUT.Text = "CSV・テキスト出力設定のエクスポート"
        Me.CheckB_CSVOUT.UseVisualStyleBackColor = True
        '
        'CheckB_HTML
        '
        Me.CheckB_HTML.AutoSize = True
        Me.CheckB_HTML.Location = New System.Drawing.Point(38, 136)
        Me.CheckB_HTML.Name = "CheckB_HTML"
        Me.CheckB_HTML.Size = New System.Drawing.Size(166, 16)
        Me.CheckB_HTML.TabIndex = 2
        Me.CheckB_HTML.Text = "HTML出力設定のエクスポート"
        Me.CheckB_HTML.UseVisualStyleBackColor = True
        '
        'CheckB_BMPPublish
        '
        Me.CheckB_BMPPublish.AutoSize = True
        Me.CheckB_BMPPublish.Location = New System.Drawing.Point(38, 172)
        Me.CheckB_BMPPublish.Name = "CheckB_BMPPublish"
        Me.CheckB_BMPPublish.Size = New System.Drawing.Size(160, 16)
        Me.CheckB_BMPPublish.TabIndex = 3
        Me.CheckB_BMPPublish.Text = "画像出力設定のエクスポート"
        Me.CheckB_BMPPublish.UseVisualStyleBackColor = True
        '
        'ButtonExport
        '
        Me.ButtonExport.Location = New System.Drawing.Point(305, 172)
        Me.ButtonExport.Name = "ButtonExport"
        Me.ButtonExport.Size = New System.Drawing.Size(89, 44)
        Me.ButtonExport.TabIndex = 4
        Me.ButtonExport.Text = "エクスポート"
        Me.ButtonExport.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(280, 36)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "　印刷や出力設定のエクスポートを行います。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　PC入れ替えなどの際にこのファイルを出力しておいてか" & _
    "ら、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "新PCにインポートすることで設定を引き継ぐことができます。"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(347, 9)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(50, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "閉じる"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PrnSetExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(406, 242)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonExport)
        Me.Controls.Add(Me.CheckB_BMPPublish)
        Me.Controls.Add(Me.CheckB_HTML)
        Me.Controls.Add(Me.CheckB_CSVOUT)
        Me.Controls.Add(Me.CheckB_Print)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PrnSetExport"
        Me.Text = "印刷・出力設定のエクスポート"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CheckB_Print As System.Windows.Forms.CheckBox
    Friend WithEvents CheckB_CSVOUT As System.Windows.Forms.CheckBox
    Friend WithEvents CheckB_HTML As System.Windows.Forms.CheckBox
    Friend WithEvents CheckB_BMPPublish As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonExport As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AboutDialog
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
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

    'Windows 窗體設計工具需要此程序
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows 窗體設計工具所需的程序
    '可以使用 Windows 窗體設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        PicLogo = New PictureBox
        LblAppTitle = New Label
        LblVersion = New Label
        LblCopyright = New Label
        BtnShareTwitter = New Button
        BtnShareFacebook = New Button
        BtnShareEmail = New Button
        BtnShareCopyLink = New Button
        BtnClose = New Button
        CType(PicLogo, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PicLogo
        ' 
        PicLogo.Location = New Point(175, 12)
        PicLogo.Name = "PicLogo"
        PicLogo.Size = New Size(64, 64)
        PicLogo.SizeMode = PictureBoxSizeMode.StretchImage
        PicLogo.TabIndex = 8
        PicLogo.TabStop = False
        ' 
        ' LblAppTitle
        ' 
        LblAppTitle.Font = New Font("Segoe UI", 14F, FontStyle.Bold, GraphicsUnit.Point)
        LblAppTitle.Location = New Point(20, 78)
        LblAppTitle.Name = "LblAppTitle"
        LblAppTitle.Size = New Size(380, 35)
        LblAppTitle.TabIndex = 0
        LblAppTitle.Text = "Windows Performance Tweaker 10/11"
        LblAppTitle.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' LblVersion
        ' 
        LblVersion.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        LblVersion.Location = New Point(20, 113)
        LblVersion.Name = "LblVersion"
        LblVersion.Size = New Size(380, 23)
        LblVersion.TabIndex = 1
        LblVersion.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' LblCopyright
        ' 
        LblCopyright.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point)
        LblCopyright.Location = New Point(20, 148)
        LblCopyright.Name = "LblCopyright"
        LblCopyright.Size = New Size(380, 23)
        LblCopyright.TabIndex = 2
        LblCopyright.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' BtnShareTwitter
        ' 
        BtnShareTwitter.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        BtnShareTwitter.Location = New Point(25, 190)
        BtnShareTwitter.Name = "BtnShareTwitter"
        BtnShareTwitter.Size = New Size(85, 35)
        BtnShareTwitter.TabIndex = 3
        BtnShareTwitter.UseVisualStyleBackColor = True
        ' 
        ' BtnShareFacebook
        ' 
        BtnShareFacebook.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        BtnShareFacebook.Location = New Point(120, 190)
        BtnShareFacebook.Name = "BtnShareFacebook"
        BtnShareFacebook.Size = New Size(85, 35)
        BtnShareFacebook.TabIndex = 4
        BtnShareFacebook.UseVisualStyleBackColor = True
        ' 
        ' BtnShareEmail
        ' 
        BtnShareEmail.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        BtnShareEmail.Location = New Point(215, 190)
        BtnShareEmail.Name = "BtnShareEmail"
        BtnShareEmail.Size = New Size(85, 35)
        BtnShareEmail.TabIndex = 5
        BtnShareEmail.UseVisualStyleBackColor = True
        ' 
        ' BtnShareCopyLink
        ' 
        BtnShareCopyLink.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        BtnShareCopyLink.Location = New Point(310, 190)
        BtnShareCopyLink.Name = "BtnShareCopyLink"
        BtnShareCopyLink.Size = New Size(85, 35)
        BtnShareCopyLink.TabIndex = 6
        BtnShareCopyLink.UseVisualStyleBackColor = True
        ' 
        ' BtnClose
        ' 
        BtnClose.Font = New Font("Segoe UI", 10F, FontStyle.Regular, GraphicsUnit.Point)
        BtnClose.Location = New Point(165, 250)
        BtnClose.Name = "BtnClose"
        BtnClose.Size = New Size(90, 35)
        BtnClose.TabIndex = 7
        BtnClose.UseVisualStyleBackColor = True
        ' 
        ' AboutDialog
        ' 
        AutoScaleDimensions = New SizeF(8F, 20F)
        AutoScaleMode = AutoScaleMode.Font
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point)
        ClientSize = New Size(420, 310)
        Controls.Add(PicLogo)
        Controls.Add(BtnClose)
        Controls.Add(BtnShareCopyLink)
        Controls.Add(BtnShareEmail)
        Controls.Add(BtnShareFacebook)
        Controls.Add(BtnShareTwitter)
        Controls.Add(LblCopyright)
        Controls.Add(LblVersion)
        Controls.Add(LblAppTitle)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        Name = "AboutDialog"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        CType(PicLogo, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents PicLogo As PictureBox
    Friend WithEvents LblAppTitle As Label
    Friend WithEvents LblVersion As Label
    Friend WithEvents LblCopyright As Label
    Friend WithEvents BtnShareTwitter As Button
    Friend WithEvents BtnShareFacebook As Button
    Friend WithEvents BtnShareEmail As Button
    Friend WithEvents BtnShareCopyLink As Button
    Friend WithEvents BtnClose As Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Label14 = New Label()
        Numf = New TextBox()
        Label36 = New Label()
        Label12 = New Label()
        Label10 = New Label()
        Period = New TextBox()
        Height = New TextBox()
        Depth = New TextBox()
        Label5 = New Label()
        Label4 = New Label()
        Label3 = New Label()
        Label2 = New Label()
        Label1 = New Label()
        Label6 = New Label()
        spectrum = New TextBox()
        PictureBox1 = New PictureBox()
        Label18 = New Label()
        Wtype = New TextBox()
        Label17 = New Label()
        Lss = New TextBox()
        Lee = New TextBox()
        Label44 = New Label()
        Label43 = New Label()
        Phii = New TextBox()
        Thetaa = New TextBox()
        Label42 = New Label()
        Label41 = New Label()
        Ydis = New TextBox()
        Label40 = New Label()
        Xdis = New TextBox()
        Label39 = New Label()
        Button1 = New Button()
        Button2 = New Button()
        Button3 = New Button()
        Label13 = New Label()
        Label8 = New Label()
        Label9 = New Label()
        Direction = New TextBox()
        Label11 = New Label()
        Label15 = New Label()
        maxS = New TextBox()
        Dnum = New TextBox()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Font = New Font("Microsoft JhengHei UI", 9F)
        Label14.Location = New Point(30, 136)
        Label14.Margin = New Padding(2, 0, 2, 0)
        Label14.Name = "Label14"
        Label14.Size = New Size(264, 45)
        Label14.TabIndex = 75
        Label14.Text = "1:JONSWAP波譜" & vbCrLf & "2:BMO(Bretschneider-Mitsuyasu波譜)" & vbCrLf & "3:BMS(Modified Breschneider-Mitsuyasu波譜)"
        ' 
        ' Numf
        ' 
        Numf.BackColor = SystemColors.Info
        Numf.Location = New Point(248, 66)
        Numf.Margin = New Padding(2)
        Numf.Name = "Numf"
        Numf.Size = New Size(36, 23)
        Numf.TabIndex = 72
        Numf.Text = "64"
        ' 
        ' Label36
        ' 
        Label36.AutoSize = True
        Label36.Location = New Point(179, 67)
        Label36.Margin = New Padding(2, 0, 2, 0)
        Label36.Name = "Label36"
        Label36.Size = New Size(76, 15)
        Label36.TabIndex = 71
        Label36.Text = "頻率分割數="
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Location = New Point(454, 76)
        Label12.Margin = New Padding(2, 0, 2, 0)
        Label12.Name = "Label12"
        Label12.Size = New Size(0, 15)
        Label12.TabIndex = 70
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Font = New Font("Microsoft JhengHei UI", 9F)
        Label10.Location = New Point(150, 23)
        Label10.Margin = New Padding(2, 0, 2, 0)
        Label10.Name = "Label10"
        Label10.Size = New Size(73, 15)
        Label10.TabIndex = 69
        Label10.Text = "輸  入  條  件"
        ' 
        ' Period
        ' 
        Period.BackColor = SystemColors.Info
        Period.Location = New Point(145, 41)
        Period.Margin = New Padding(2)
        Period.Name = "Period"
        Period.Size = New Size(36, 23)
        Period.TabIndex = 66
        ' 
        ' Height
        ' 
        Height.BackColor = SystemColors.Info
        Height.Location = New Point(145, 65)
        Height.Margin = New Padding(2)
        Height.Name = "Height"
        Height.Size = New Size(36, 23)
        Height.TabIndex = 65
        ' 
        ' Depth
        ' 
        Depth.BackColor = SystemColors.Info
        Depth.Location = New Point(145, 87)
        Depth.Margin = New Padding(2)
        Depth.Name = "Depth"
        Depth.Size = New Size(36, 23)
        Depth.TabIndex = 64
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(42, 44)
        Label5.Margin = New Padding(2, 0, 2, 0)
        Label5.Name = "Label5"
        Label5.Size = New Size(110, 15)
        Label5.TabIndex = 63
        Label5.Text = "有義週期T1/3(秒)="
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(40, 67)
        Label4.Margin = New Padding(2, 0, 2, 0)
        Label4.Name = "Label4"
        Label4.Size = New Size(111, 15)
        Label4.TabIndex = 62
        Label4.Text = "有義波高H1/3(m)="
        Label4.TextAlign = ContentAlignment.TopCenter
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Font = New Font("Microsoft JhengHei UI", 12F, FontStyle.Bold)
        Label3.Location = New Point(145, 3)
        Label3.Margin = New Padding(2, 0, 2, 0)
        Label3.Name = "Label3"
        Label3.Size = New Size(459, 20)
        Label3.TabIndex = 61
        Label3.Text = "3D單方向不規則波動  mitadex    2022/05/12  2026/01/01更新" & vbCrLf
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(83, 91)
        Label2.Margin = New Padding(2, 0, 2, 0)
        Label2.Name = "Label2"
        Label2.Size = New Size(67, 15)
        Label2.TabIndex = 60
        Label2.Text = "水深d(m)="
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(-60, 97)
        Label1.Margin = New Padding(2, 0, 2, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(0, 15)
        Label1.TabIndex = 59
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(85, 114)
        Label6.Margin = New Padding(2, 0, 2, 0)
        Label6.Name = "Label6"
        Label6.Size = New Size(64, 15)
        Label6.TabIndex = 76
        Label6.Text = "波譜形式="
        ' 
        ' spectrum
        ' 
        spectrum.BackColor = SystemColors.Info
        spectrum.Location = New Point(145, 114)
        spectrum.Margin = New Padding(2)
        spectrum.Name = "spectrum"
        spectrum.Size = New Size(36, 23)
        spectrum.TabIndex = 77
        spectrum.Text = "2"
        ' 
        ' PictureBox1
        ' 
        PictureBox1.BackColor = SystemColors.ButtonHighlight
        PictureBox1.Location = New Point(30, 183)
        PictureBox1.Margin = New Padding(2)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(636, 391)
        PictureBox1.TabIndex = 78
        PictureBox1.TabStop = False
        ' 
        ' Label18
        ' 
        Label18.AutoSize = True
        Label18.Location = New Point(336, 108)
        Label18.Margin = New Padding(2, 0, 2, 0)
        Label18.Name = "Label18"
        Label18.Size = New Size(53, 45)
        Label18.TabIndex = 93
        Label18.Text = "1:波峰線" & vbCrLf & "2:波向線" & vbCrLf & "3:網格線"
        ' 
        ' Wtype
        ' 
        Wtype.BackColor = SystemColors.Info
        Wtype.Location = New Point(362, 86)
        Wtype.Margin = New Padding(2)
        Wtype.Name = "Wtype"
        Wtype.Size = New Size(25, 23)
        Wtype.TabIndex = 92
        Wtype.Text = "3"
        ' 
        ' Label17
        ' 
        Label17.AutoSize = True
        Label17.Location = New Point(302, 90)
        Label17.Margin = New Padding(2, 0, 2, 0)
        Label17.Name = "Label17"
        Label17.Size = New Size(64, 15)
        Label17.TabIndex = 91
        Label17.Text = "波形表示="
        ' 
        ' Lss
        ' 
        Lss.Location = New Point(470, 110)
        Lss.Margin = New Padding(2)
        Lss.Name = "Lss"
        Lss.Size = New Size(35, 23)
        Lss.TabIndex = 90
        Lss.Text = "800"
        ' 
        ' Lee
        ' 
        Lee.Location = New Point(468, 85)
        Lee.Margin = New Padding(2)
        Lee.Name = "Lee"
        Lee.Size = New Size(35, 23)
        Lee.TabIndex = 89
        Lee.Text = "1000"
        ' 
        ' Label44
        ' 
        Label44.AutoSize = True
        Label44.Location = New Point(400, 111)
        Label44.Margin = New Padding(2, 0, 2, 0)
        Label44.Name = "Label44"
        Label44.Size = New Size(75, 15)
        Label44.TabIndex = 88
        Label44.Text = "透視距離Ls="
        ' 
        ' Label43
        ' 
        Label43.AutoSize = True
        Label43.Location = New Point(396, 87)
        Label43.Margin = New Padding(2, 0, 2, 0)
        Label43.Name = "Label43"
        Label43.Size = New Size(77, 15)
        Label43.TabIndex = 87
        Label43.Text = "視點距離Le="
        ' 
        ' Phii
        ' 
        Phii.Location = New Point(468, 62)
        Phii.Margin = New Padding(2)
        Phii.Name = "Phii"
        Phii.Size = New Size(36, 23)
        Phii.TabIndex = 86
        Phii.Text = "30"
        ' 
        ' Thetaa
        ' 
        Thetaa.Location = New Point(469, 35)
        Thetaa.Margin = New Padding(2)
        Thetaa.Name = "Thetaa"
        Thetaa.Size = New Size(35, 23)
        Thetaa.TabIndex = 85
        Thetaa.Text = "30"
        ' 
        ' Label42
        ' 
        Label42.AutoSize = True
        Label42.Location = New Point(400, 63)
        Label42.Margin = New Padding(2, 0, 2, 0)
        Label42.Name = "Label42"
        Label42.Size = New Size(72, 15)
        Label42.TabIndex = 84
        Label42.Text = "天頂角(。)="
        ' 
        ' Label41
        ' 
        Label41.AutoSize = True
        Label41.Location = New Point(400, 39)
        Label41.Margin = New Padding(2, 0, 2, 0)
        Label41.Name = "Label41"
        Label41.Size = New Size(72, 15)
        Label41.TabIndex = 83
        Label41.Text = "水平角(。)="
        ' 
        ' Ydis
        ' 
        Ydis.BackColor = SystemColors.Info
        Ydis.Location = New Point(362, 61)
        Ydis.Margin = New Padding(2)
        Ydis.Name = "Ydis"
        Ydis.Size = New Size(25, 23)
        Ydis.TabIndex = 82
        Ydis.Text = "10"
        ' 
        ' Label40
        ' 
        Label40.AutoSize = True
        Label40.Location = New Point(295, 65)
        Label40.Margin = New Padding(2, 0, 2, 0)
        Label40.Name = "Label40"
        Label40.Size = New Size(71, 15)
        Label40.TabIndex = 81
        Label40.Text = "網格Y間隔="
        ' 
        ' Xdis
        ' 
        Xdis.BackColor = SystemColors.Info
        Xdis.Location = New Point(361, 35)
        Xdis.Margin = New Padding(2)
        Xdis.Name = "Xdis"
        Xdis.Size = New Size(26, 23)
        Xdis.TabIndex = 80
        Xdis.Text = "10"
        ' 
        ' Label39
        ' 
        Label39.AutoSize = True
        Label39.Location = New Point(295, 39)
        Label39.Margin = New Padding(2, 0, 2, 0)
        Label39.Name = "Label39"
        Label39.Size = New Size(72, 15)
        Label39.TabIndex = 79
        Label39.Text = "網格X間隔="
        ' 
        ' Button1
        ' 
        Button1.BackColor = SystemColors.GradientActiveCaption
        Button1.Font = New Font("Microsoft JhengHei UI", 10F, FontStyle.Bold Or FontStyle.Italic)
        Button1.Location = New Point(522, 35)
        Button1.Margin = New Padding(2)
        Button1.Name = "Button1"
        Button1.Size = New Size(73, 22)
        Button1.TabIndex = 96
        Button1.Text = "靜態顯示"
        Button1.UseVisualStyleBackColor = False
        ' 
        ' Button2
        ' 
        Button2.BackColor = SystemColors.GradientActiveCaption
        Button2.Font = New Font("Microsoft JhengHei UI", 10F, FontStyle.Bold Or FontStyle.Italic)
        Button2.ForeColor = SystemColors.ActiveCaptionText
        Button2.Location = New Point(522, 63)
        Button2.Margin = New Padding(2)
        Button2.Name = "Button2"
        Button2.Size = New Size(73, 22)
        Button2.TabIndex = 95
        Button2.Text = "重新輸入"
        Button2.UseVisualStyleBackColor = False
        ' 
        ' Button3
        ' 
        Button3.BackColor = SystemColors.GradientActiveCaption
        Button3.Font = New Font("Microsoft JhengHei UI", 10F, FontStyle.Bold Or FontStyle.Italic)
        Button3.Location = New Point(522, 89)
        Button3.Margin = New Padding(2)
        Button3.Name = "Button3"
        Button3.Size = New Size(73, 22)
        Button3.TabIndex = 94
        Button3.Text = "海面波動"
        Button3.UseVisualStyleBackColor = False
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Font = New Font("Microsoft JhengHei UI", 9F)
        Label13.Location = New Point(522, 166)
        Label13.Margin = New Padding(2, 0, 2, 0)
        Label13.Name = "Label13"
        Label13.Size = New Size(117, 15)
        Label13.TabIndex = 98
        Label13.Text = "波高對水深放大10倍"
        Label13.Visible = False
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.ForeColor = Color.IndianRed
        Label8.Location = New Point(333, 166)
        Label8.Margin = New Padding(2, 0, 2, 0)
        Label8.Name = "Label8"
        Label8.Size = New Size(127, 15)
        Label8.TabIndex = 101
        Label8.Text = "波譜計算費時耐心等待" & vbCrLf
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Location = New Point(183, 43)
        Label9.Margin = New Padding(2, 0, 2, 0)
        Label9.Name = "Label9"
        Label9.Size = New Size(72, 15)
        Label9.TabIndex = 102
        Label9.Text = "主波向(。)="
        ' 
        ' Direction
        ' 
        Direction.BackColor = SystemColors.Info
        Direction.Location = New Point(248, 37)
        Direction.Margin = New Padding(2)
        Direction.Name = "Direction"
        Direction.Size = New Size(36, 23)
        Direction.TabIndex = 103
        Direction.Text = "90"
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Location = New Point(179, 89)
        Label11.Margin = New Padding(2, 0, 2, 0)
        Label11.Name = "Label11"
        Label11.Size = New Size(76, 15)
        Label11.TabIndex = 104
        Label11.Text = "方向分割數="
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Location = New Point(179, 115)
        Label15.Margin = New Padding(2, 0, 2, 0)
        Label15.Name = "Label15"
        Label15.Size = New Size(76, 15)
        Label15.TabIndex = 105
        Label15.Text = "波浪集中度="
        ' 
        ' maxS
        ' 
        maxS.BackColor = SystemColors.Info
        maxS.Location = New Point(251, 114)
        maxS.Margin = New Padding(2)
        maxS.Name = "maxS"
        maxS.Size = New Size(33, 23)
        maxS.TabIndex = 106
        maxS.Text = "25"
        ' 
        ' Dnum
        ' 
        Dnum.BackColor = SystemColors.Info
        Dnum.Location = New Point(248, 89)
        Dnum.Margin = New Padding(2)
        Dnum.Name = "Dnum"
        Dnum.Size = New Size(36, 23)
        Dnum.TabIndex = 107
        Dnum.Text = "20"
        ' 
        ' Form1
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(737, 604)
        Controls.Add(Dnum)
        Controls.Add(maxS)
        Controls.Add(Label15)
        Controls.Add(Label11)
        Controls.Add(Direction)
        Controls.Add(Label9)
        Controls.Add(Label8)
        Controls.Add(Label13)
        Controls.Add(Button1)
        Controls.Add(Button2)
        Controls.Add(Button3)
        Controls.Add(Label18)
        Controls.Add(Wtype)
        Controls.Add(Label17)
        Controls.Add(Lss)
        Controls.Add(Lee)
        Controls.Add(Label44)
        Controls.Add(Label43)
        Controls.Add(Phii)
        Controls.Add(Thetaa)
        Controls.Add(Label42)
        Controls.Add(Label41)
        Controls.Add(Ydis)
        Controls.Add(Label40)
        Controls.Add(Xdis)
        Controls.Add(Label39)
        Controls.Add(PictureBox1)
        Controls.Add(spectrum)
        Controls.Add(Label6)
        Controls.Add(Label14)
        Controls.Add(Numf)
        Controls.Add(Label36)
        Controls.Add(Label12)
        Controls.Add(Label10)
        Controls.Add(Period)
        Controls.Add(Height)
        Controls.Add(Depth)
        Controls.Add(Label5)
        Controls.Add(Label4)
        Controls.Add(Label3)
        Controls.Add(Label2)
        Controls.Add(Label1)
        Margin = New Padding(2)
        Name = "Form1"
        Text = "Form1"
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents Label14 As Label
    Friend WithEvents Numf As TextBox
    Friend WithEvents Label36 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Period As TextBox
    Friend WithEvents Height As TextBox
    Friend WithEvents Depth As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents spectrum As TextBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Wtype As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents Lss As TextBox
    Friend WithEvents Lee As TextBox
    Friend WithEvents Label44 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents Phii As TextBox
    Friend WithEvents Thetaa As TextBox
    Friend WithEvents Label42 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents Ydis As TextBox
    Friend WithEvents Label40 As Label
    Friend WithEvents Xdis As TextBox
    Friend WithEvents Label39 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Direction As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents maxS As TextBox
    Friend WithEvents Dnum As TextBox

End Class

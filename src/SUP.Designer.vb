<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SUP
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SUP))
        Me.MyIPPhone = New System.Windows.Forms.TextBox()
        Me.SaveSetting = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MyExternalLine = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.InternPrefix = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MyCountry = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MyArea = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MyTown = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MyKey = New System.Windows.Forms.TextBox()
        Me.IntNum = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.V9Phone = New System.Windows.Forms.CheckBox()
        Me.Citrix = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'MyIPPhone
        '
        Me.MyIPPhone.Location = New System.Drawing.Point(137, 6)
        Me.MyIPPhone.Name = "MyIPPhone"
        Me.MyIPPhone.Size = New System.Drawing.Size(193, 20)
        Me.MyIPPhone.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.MyIPPhone, "Example ""172.16.0.12"" or ""admin:ip200@172.16.0.12"" (for auto login)")
        '
        'SaveSetting
        '
        Me.SaveSetting.Location = New System.Drawing.Point(137, 262)
        Me.SaveSetting.Name = "SaveSetting"
        Me.SaveSetting.Size = New System.Drawing.Size(121, 35)
        Me.SaveSetting.TabIndex = 2
        Me.SaveSetting.Text = "Save and Exit"
        Me.SaveSetting.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "IP adress of my Phone"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Prefix for external line"
        '
        'MyExternalLine
        '
        Me.MyExternalLine.Location = New System.Drawing.Point(137, 32)
        Me.MyExternalLine.Name = "MyExternalLine"
        Me.MyExternalLine.Size = New System.Drawing.Size(121, 20)
        Me.MyExternalLine.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.MyExternalLine, "Example ""0""")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(117, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Prefix international calls"
        '
        'InternPrefix
        '
        Me.InternPrefix.Location = New System.Drawing.Point(137, 58)
        Me.InternPrefix.Name = "InternPrefix"
        Me.InternPrefix.Size = New System.Drawing.Size(121, 20)
        Me.InternPrefix.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.InternPrefix, "typically ""00""")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "My country code"
        '
        'MyCountry
        '
        Me.MyCountry.Location = New System.Drawing.Point(137, 84)
        Me.MyCountry.Name = "MyCountry"
        Me.MyCountry.Size = New System.Drawing.Size(121, 20)
        Me.MyCountry.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.MyCountry, "Example ""49"" (=Germany) or  ""39"" (=Italy)")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(18, 117)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "My area code"
        '
        'MyArea
        '
        Me.MyArea.Location = New System.Drawing.Point(137, 110)
        Me.MyArea.Name = "MyArea"
        Me.MyArea.Size = New System.Drawing.Size(121, 20)
        Me.MyArea.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.MyArea, "typically 0 (Germany), leave blank for Italy")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(18, 143)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "My Town code"
        '
        'MyTown
        '
        Me.MyTown.Location = New System.Drawing.Point(137, 136)
        Me.MyTown.Name = "MyTown"
        Me.MyTown.Size = New System.Drawing.Size(121, 20)
        Me.MyTown.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.MyTown, "Example ""7031"" for Sindelfingen, leave blank in Italy")
        '
        'MyKey
        '
        Me.MyKey.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.MyKey.Location = New System.Drawing.Point(137, 165)
        Me.MyKey.MaxLength = 1
        Me.MyKey.Name = "MyKey"
        Me.MyKey.Size = New System.Drawing.Size(39, 20)
        Me.MyKey.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.MyKey, "Example: ""Q"" means that for dialing press CTRL+C+Q")
        '
        'IntNum
        '
        Me.IntNum.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.IntNum.Location = New System.Drawing.Point(137, 190)
        Me.IntNum.MaxLength = 1
        Me.IntNum.Name = "IntNum"
        Me.IntNum.Size = New System.Drawing.Size(39, 20)
        Me.IntNum.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.IntNum, "Example: ""2"" means no external prefix for numbers shorter than 3 digits")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(18, 168)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Key (CTRL+C+...)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(18, 193)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(115, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Length internal number"
        '
        'V9Phone
        '
        Me.V9Phone.AutoSize = True
        Me.V9Phone.Location = New System.Drawing.Point(137, 216)
        Me.V9Phone.Name = "V9Phone"
        Me.V9Phone.Size = New System.Drawing.Size(73, 17)
        Me.V9Phone.TabIndex = 19
        Me.V9Phone.Text = "V9 Phone"
        Me.ToolTip1.SetToolTip(Me.V9Phone, "check if version 9 Phone software is used, do not check if V8 or previous is run" & _
                "ning")
        Me.V9Phone.UseVisualStyleBackColor = True
        '
        'Citrix
        '
        Me.Citrix.AutoSize = True
        Me.Citrix.Location = New System.Drawing.Point(137, 239)
        Me.Citrix.Name = "Citrix"
        Me.Citrix.Size = New System.Drawing.Size(48, 17)
        Me.Citrix.TabIndex = 20
        Me.Citrix.Text = "Citrix"
        Me.ToolTip1.SetToolTip(Me.Citrix, "if checked ClickToDial could be started more then one time on a single computer")
        Me.Citrix.UseVisualStyleBackColor = True
        '
        'SUP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(341, 311)
        Me.Controls.Add(Me.Citrix)
        Me.Controls.Add(Me.V9Phone)
        Me.Controls.Add(Me.IntNum)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.MyKey)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.MyTown)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.MyArea)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.MyCountry)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.InternPrefix)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MyExternalLine)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SaveSetting)
        Me.Controls.Add(Me.MyIPPhone)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SUP"
        Me.Text = "Setup pelvovo ClickToDial V1.04"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MyIPPhone As System.Windows.Forms.TextBox
    Friend WithEvents SaveSetting As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MyExternalLine As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents InternPrefix As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MyCountry As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MyArea As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MyTown As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents MyKey As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents IntNum As System.Windows.Forms.TextBox
    Friend WithEvents V9Phone As System.Windows.Forms.CheckBox
    Friend WithEvents Citrix As System.Windows.Forms.CheckBox

End Class

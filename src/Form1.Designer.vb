Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.pic1 = New System.Windows.Forms.PictureBox()
        Me.txtData = New System.Windows.Forms.TextBox()
        Me.cboCode = New System.Windows.Forms.ComboBox()
        Me.chkShowTextData = New System.Windows.Forms.CheckBox()
        Me.lblData = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnBuyNow = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Location = New System.Drawing.Point(97, 190)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(116, 20)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Generate Image"
        '
        'pic1
        '
        Me.pic1.BackColor = System.Drawing.Color.White
        Me.pic1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pic1.Location = New System.Drawing.Point(5, 6)
        Me.pic1.Name = "pic1"
        Me.pic1.Size = New System.Drawing.Size(425, 96)
        Me.pic1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pic1.TabIndex = 1
        Me.pic1.TabStop = False
        '
        'txtData
        '
        Me.txtData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtData.Location = New System.Drawing.Point(86, 22)
        Me.txtData.Name = "txtData"
        Me.txtData.Size = New System.Drawing.Size(252, 20)
        Me.txtData.TabIndex = 2
        Me.txtData.Text = ""
        '
        'cboCode
        '
        Me.cboCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCode.Items.AddRange(New Object() {"CodeA", "CodeB", "CodeC"})
        Me.cboCode.Location = New System.Drawing.Point(346, 21)
        Me.cboCode.Name = "cboCode"
        Me.cboCode.Size = New System.Drawing.Size(74, 21)
        Me.cboCode.TabIndex = 3
        '
        'chkShowTextData
        '
        Me.chkShowTextData.Checked = True
        Me.chkShowTextData.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowTextData.Location = New System.Drawing.Point(12, 48)
        Me.chkShowTextData.Name = "chkShowTextData"
        Me.chkShowTextData.Size = New System.Drawing.Size(272, 16)
        Me.chkShowTextData.TabIndex = 4
        Me.chkShowTextData.Text = "Show barcode data under barcode image"
        '
        'lblData
        '
        Me.lblData.Location = New System.Drawing.Point(12, 26)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(76, 14)
        Me.lblData.TabIndex = 5
        Me.lblData.Text = "Barcode data:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtData)
        Me.GroupBox1.Controls.Add(Me.lblData)
        Me.GroupBox1.Controls.Add(Me.chkShowTextData)
        Me.GroupBox1.Controls.Add(Me.cboCode)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 108)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(426, 74)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Settings "
        '
        'btnBuyNow
        '
        Me.btnBuyNow.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBuyNow.Location = New System.Drawing.Point(223, 190)
        Me.btnBuyNow.Name = "btnBuyNow"
        Me.btnBuyNow.Size = New System.Drawing.Size(116, 20)
        Me.btnBuyNow.TabIndex = 0
        Me.btnBuyNow.Text = "Buy Now !"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(436, 219)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.pic1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnBuyNow)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Barcode Generater"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents pic1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtData As System.Windows.Forms.TextBox
    Friend WithEvents cboCode As System.Windows.Forms.ComboBox
    Friend WithEvents chkShowTextData As System.Windows.Forms.CheckBox
    Friend WithEvents lblData As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBuyNow As System.Windows.Forms.Button

End Class

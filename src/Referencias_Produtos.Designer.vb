Partial Class Referencias_Produtos
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Referencias_Produtos))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtref = New System.Windows.Forms.TextBox()
        Me.gridref = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtmont = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtaplica = New System.Windows.Forms.TextBox()
        Me.txtmac = New System.Windows.Forms.TextBox()
        Me.Groupserial = New System.Windows.Forms.GroupBox()
        Me.ButtonSerial = New System.Windows.Forms.Button()
        Me.lbserial = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtserial = New System.Windows.Forms.TextBox()
        Me.X = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtalt2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtalt = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtext2 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtext = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtint = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtlanc = New System.Windows.Forms.TextBox()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button11 = New System.Windows.Forms.Button()
        Me.lbversao = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBoxalter = New System.Windows.Forms.GroupBox()
        Me.txtpk = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtarca_a = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtmod_a = New System.Windows.Forms.TextBox()
        Me.txtori_a = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtaplica_a = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtmont_a = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtref_a = New System.Windows.Forms.TextBox()
        Me.Group_FORMULA = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Maskedcnpj = New System.Windows.Forms.MaskedTextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtnome = New System.Windows.Forms.TextBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtemail = New System.Windows.Forms.TextBox()
        Me.txtfone = New System.Windows.Forms.Label()
        Me.txttelefone = New System.Windows.Forms.TextBox()
        Me.GroupCarreg = New System.Windows.Forms.GroupBox()
        Me.lbrestante = New System.Windows.Forms.Label()
        Me.lbdecorrido = New System.Windows.Forms.Label()
        Me.lbmedia = New System.Windows.Forms.Label()
        Me.lbmax = New System.Windows.Forms.Label()
        Me.lbvelocidade = New System.Windows.Forms.Label()
        Me.lbbaixado = New System.Windows.Forms.Label()
        Me.lbtamanho = New System.Windows.Forms.Label()
        Me.lbdown = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtarca = New System.Windows.Forms.TextBox()
        Me.TXTQTD = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.groupimg = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lbdesc = New System.Windows.Forms.Label()
        Me.lbprod = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.ToolTip3 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.gridref, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Groupserial.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBoxalter.SuspendLayout()
        Me.Group_FORMULA.SuspendLayout()
        Me.GroupCarreg.SuspendLayout()
        Me.groupimg.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.ForeColor = System.Drawing.Color.Blue
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtref
        '
        resources.ApplyResources(Me.txtref, "txtref")
        Me.txtref.ForeColor = System.Drawing.Color.Red
        Me.txtref.Name = "txtref"
        '
        'gridref
        '
        Me.gridref.AllowUserToAddRows = False
        Me.gridref.AllowUserToDeleteRows = False
        Me.gridref.AllowUserToOrderColumns = True
        Me.gridref.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridref.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.gridref.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridref.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.gridref, "gridref")
        Me.gridref.ContextMenuStrip = Me.ContextMenuStrip1
        Me.gridref.MultiSelect = False
        Me.gridref.Name = "gridref"
        Me.gridref.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridref.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.gridref.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridref.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'txtmont
        '
        resources.ApplyResources(Me.txtmont, "txtmont")
        Me.txtmont.ForeColor = System.Drawing.Color.Red
        Me.txtmont.Name = "txtmont"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'txtaplica
        '
        resources.ApplyResources(Me.txtaplica, "txtaplica")
        Me.txtaplica.ForeColor = System.Drawing.Color.Red
        Me.txtaplica.Name = "txtaplica"
        '
        'txtmac
        '
        resources.ApplyResources(Me.txtmac, "txtmac")
        Me.txtmac.Name = "txtmac"
        '
        'Groupserial
        '
        resources.ApplyResources(Me.Groupserial, "Groupserial")
        Me.Groupserial.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Groupserial.Controls.Add(Me.ButtonSerial)
        Me.Groupserial.Controls.Add(Me.lbserial)
        Me.Groupserial.Controls.Add(Me.Button2)
        Me.Groupserial.Controls.Add(Me.Label4)
        Me.Groupserial.Controls.Add(Me.txtserial)
        Me.Groupserial.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Groupserial.ForeColor = System.Drawing.Color.Yellow
        Me.Groupserial.Name = "Groupserial"
        Me.Groupserial.TabStop = False
        '
        'ButtonSerial
        '
        resources.ApplyResources(Me.ButtonSerial, "ButtonSerial")
        Me.ButtonSerial.ForeColor = System.Drawing.Color.Black
        Me.ButtonSerial.Name = "ButtonSerial"
        Me.ToolTip2.SetToolTip(Me.ButtonSerial, resources.GetString("ButtonSerial.ToolTip"))
        Me.ButtonSerial.UseVisualStyleBackColor = True
        '
        'lbserial
        '
        resources.ApplyResources(Me.lbserial, "lbserial")
        Me.lbserial.ForeColor = System.Drawing.Color.Red
        Me.lbserial.Name = "lbserial"
        '
        'Button2
        '
        Me.Button2.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'txtserial
        '
        resources.ApplyResources(Me.txtserial, "txtserial")
        Me.txtserial.ForeColor = System.Drawing.Color.Red
        Me.txtserial.Name = "txtserial"
        '
        'X
        '
        resources.ApplyResources(Me.X, "X")
        Me.X.Name = "X"
        Me.X.TabStop = False
        Me.X.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtalt2)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtalt)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtext2)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtext)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtint)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'txtalt2
        '
        resources.ApplyResources(Me.txtalt2, "txtalt2")
        Me.txtalt2.ForeColor = System.Drawing.Color.Red
        Me.txtalt2.Name = "txtalt2"
        Me.ToolTip1.SetToolTip(Me.txtalt2, resources.GetString("txtalt2.ToolTip"))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'txtalt
        '
        resources.ApplyResources(Me.txtalt, "txtalt")
        Me.txtalt.ForeColor = System.Drawing.Color.Red
        Me.txtalt.Name = "txtalt"
        Me.ToolTip1.SetToolTip(Me.txtalt, resources.GetString("txtalt.ToolTip"))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'txtext2
        '
        resources.ApplyResources(Me.txtext2, "txtext2")
        Me.txtext2.ForeColor = System.Drawing.Color.Red
        Me.txtext2.Name = "txtext2"
        Me.ToolTip1.SetToolTip(Me.txtext2, resources.GetString("txtext2.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'txtext
        '
        resources.ApplyResources(Me.txtext, "txtext")
        Me.txtext.ForeColor = System.Drawing.Color.Red
        Me.txtext.Name = "txtext"
        Me.ToolTip1.SetToolTip(Me.txtext, resources.GetString("txtext.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'txtint
        '
        resources.ApplyResources(Me.txtint, "txtint")
        Me.txtint.ForeColor = System.Drawing.Color.Red
        Me.txtint.Name = "txtint"
        Me.ToolTip1.SetToolTip(Me.txtint, resources.GetString("txtint.ToolTip"))
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.OwnerDraw = True
        Me.ToolTip1.ShowAlways = True
        Me.ToolTip1.StripAmpersands = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        Me.ToolTip3.SetToolTip(Me.Label20, resources.GetString("Label20.ToolTip"))
        Me.ToolTip1.SetToolTip(Me.Label20, resources.GetString("Label20.ToolTip1"))
        '
        'txtlanc
        '
        resources.ApplyResources(Me.txtlanc, "txtlanc")
        Me.txtlanc.ForeColor = System.Drawing.Color.Black
        Me.txtlanc.Name = "txtlanc"
        Me.ToolTip1.SetToolTip(Me.txtlanc, resources.GetString("txtlanc.ToolTip"))
        Me.ToolTip3.SetToolTip(Me.txtlanc, resources.GetString("txtlanc.ToolTip1"))
        '
        'ToolTip2
        '
        Me.ToolTip2.AutoPopDelay = 5000
        Me.ToolTip2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ToolTip2.InitialDelay = 500
        Me.ToolTip2.IsBalloon = True
        Me.ToolTip2.OwnerDraw = True
        Me.ToolTip2.ReshowDelay = 100
        Me.ToolTip2.ShowAlways = True
        Me.ToolTip2.StripAmpersands = True
        Me.ToolTip2.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'Button11
        '
        resources.ApplyResources(Me.Button11, "Button11")
        Me.Button11.ForeColor = System.Drawing.Color.Red
        Me.Button11.Image = My.Resources.Resources._Erase
        Me.Button11.Name = "Button11"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'lbversao
        '
        resources.ApplyResources(Me.lbversao, "lbversao")
        Me.lbversao.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbversao.ForeColor = System.Drawing.Color.Blue
        Me.lbversao.Name = "lbversao"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'GroupBoxalter
        '
        Me.GroupBoxalter.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GroupBoxalter.Controls.Add(Me.txtpk)
        Me.GroupBoxalter.Controls.Add(Me.Label15)
        Me.GroupBoxalter.Controls.Add(Me.txtarca_a)
        Me.GroupBoxalter.Controls.Add(Me.Button4)
        Me.GroupBoxalter.Controls.Add(Me.Button3)
        Me.GroupBoxalter.Controls.Add(Me.Label14)
        Me.GroupBoxalter.Controls.Add(Me.Label13)
        Me.GroupBoxalter.Controls.Add(Me.txtmod_a)
        Me.GroupBoxalter.Controls.Add(Me.txtori_a)
        Me.GroupBoxalter.Controls.Add(Me.Label10)
        Me.GroupBoxalter.Controls.Add(Me.txtaplica_a)
        Me.GroupBoxalter.Controls.Add(Me.Label11)
        Me.GroupBoxalter.Controls.Add(Me.txtmont_a)
        Me.GroupBoxalter.Controls.Add(Me.Label12)
        Me.GroupBoxalter.Controls.Add(Me.txtref_a)
        Me.GroupBoxalter.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.GroupBoxalter, "GroupBoxalter")
        Me.GroupBoxalter.ForeColor = System.Drawing.Color.Blue
        Me.GroupBoxalter.Name = "GroupBoxalter"
        Me.GroupBoxalter.TabStop = False
        '
        'txtpk
        '
        resources.ApplyResources(Me.txtpk, "txtpk")
        Me.txtpk.ForeColor = System.Drawing.Color.Black
        Me.txtpk.Name = "txtpk"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Name = "Label15"
        '
        'txtarca_a
        '
        resources.ApplyResources(Me.txtarca_a, "txtarca_a")
        Me.txtarca_a.ForeColor = System.Drawing.Color.Red
        Me.txtarca_a.Name = "txtarca_a"
        '
        'Button4
        '
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.ForeColor = System.Drawing.Color.Red
        Me.Button4.Name = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.ForeColor = System.Drawing.Color.Black
        Me.Button3.Name = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Name = "Label14"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Name = "Label13"
        '
        'txtmod_a
        '
        resources.ApplyResources(Me.txtmod_a, "txtmod_a")
        Me.txtmod_a.ForeColor = System.Drawing.Color.Black
        Me.txtmod_a.Name = "txtmod_a"
        '
        'txtori_a
        '
        resources.ApplyResources(Me.txtori_a, "txtori_a")
        Me.txtori_a.ForeColor = System.Drawing.Color.Black
        Me.txtori_a.Name = "txtori_a"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Name = "Label10"
        '
        'txtaplica_a
        '
        resources.ApplyResources(Me.txtaplica_a, "txtaplica_a")
        Me.txtaplica_a.ForeColor = System.Drawing.Color.Black
        Me.txtaplica_a.Name = "txtaplica_a"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Name = "Label11"
        '
        'txtmont_a
        '
        resources.ApplyResources(Me.txtmont_a, "txtmont_a")
        Me.txtmont_a.ForeColor = System.Drawing.Color.Black
        Me.txtmont_a.Name = "txtmont_a"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Name = "Label12"
        '
        'txtref_a
        '
        resources.ApplyResources(Me.txtref_a, "txtref_a")
        Me.txtref_a.ForeColor = System.Drawing.Color.Black
        Me.txtref_a.Name = "txtref_a"
        '
        'Group_FORMULA
        '
        resources.ApplyResources(Me.Group_FORMULA, "Group_FORMULA")
        Me.Group_FORMULA.BackColor = System.Drawing.Color.Transparent
        Me.Group_FORMULA.Controls.Add(Me.Label19)
        Me.Group_FORMULA.Controls.Add(Me.Label18)
        Me.Group_FORMULA.Controls.Add(Me.Maskedcnpj)
        Me.Group_FORMULA.Controls.Add(Me.Label17)
        Me.Group_FORMULA.Controls.Add(Me.txtnome)
        Me.Group_FORMULA.Controls.Add(Me.Button12)
        Me.Group_FORMULA.Controls.Add(Me.Label21)
        Me.Group_FORMULA.Controls.Add(Me.txtemail)
        Me.Group_FORMULA.Controls.Add(Me.txtfone)
        Me.Group_FORMULA.Controls.Add(Me.txttelefone)
        Me.Group_FORMULA.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Group_FORMULA.ForeColor = System.Drawing.Color.Blue
        Me.Group_FORMULA.Name = "Group_FORMULA"
        Me.Group_FORMULA.TabStop = False
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Name = "Label19"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Name = "Label18"
        '
        'Maskedcnpj
        '
        resources.ApplyResources(Me.Maskedcnpj, "Maskedcnpj")
        Me.Maskedcnpj.ForeColor = System.Drawing.Color.Black
        Me.Maskedcnpj.Name = "Maskedcnpj"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Name = "Label17"
        '
        'txtnome
        '
        resources.ApplyResources(Me.txtnome, "txtnome")
        Me.txtnome.ForeColor = System.Drawing.Color.Black
        Me.txtnome.Name = "txtnome"
        '
        'Button12
        '
        resources.ApplyResources(Me.Button12, "Button12")
        Me.Button12.FlatAppearance.BorderSize = 2
        Me.Button12.ForeColor = System.Drawing.Color.Blue
        Me.Button12.Name = "Button12"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Name = "Label21"
        '
        'txtemail
        '
        resources.ApplyResources(Me.txtemail, "txtemail")
        Me.txtemail.ForeColor = System.Drawing.Color.Black
        Me.txtemail.Name = "txtemail"
        '
        'txtfone
        '
        resources.ApplyResources(Me.txtfone, "txtfone")
        Me.txtfone.BackColor = System.Drawing.Color.Transparent
        Me.txtfone.ForeColor = System.Drawing.Color.Black
        Me.txtfone.Name = "txtfone"
        '
        'txttelefone
        '
        resources.ApplyResources(Me.txttelefone, "txttelefone")
        Me.txttelefone.ForeColor = System.Drawing.Color.Black
        Me.txttelefone.Name = "txttelefone"
        '
        'GroupCarreg
        '
        resources.ApplyResources(Me.GroupCarreg, "GroupCarreg")
        Me.GroupCarreg.BackColor = System.Drawing.Color.Silver
        Me.GroupCarreg.Controls.Add(Me.lbrestante)
        Me.GroupCarreg.Controls.Add(Me.lbdecorrido)
        Me.GroupCarreg.Controls.Add(Me.lbmedia)
        Me.GroupCarreg.Controls.Add(Me.lbmax)
        Me.GroupCarreg.Controls.Add(Me.lbvelocidade)
        Me.GroupCarreg.Controls.Add(Me.lbbaixado)
        Me.GroupCarreg.Controls.Add(Me.lbtamanho)
        Me.GroupCarreg.Controls.Add(Me.lbdown)
        Me.GroupCarreg.Controls.Add(Me.ProgressBar1)
        Me.GroupCarreg.ForeColor = System.Drawing.Color.Blue
        Me.GroupCarreg.Name = "GroupCarreg"
        Me.GroupCarreg.TabStop = False
        '
        'lbrestante
        '
        resources.ApplyResources(Me.lbrestante, "lbrestante")
        Me.lbrestante.ForeColor = System.Drawing.Color.Black
        Me.lbrestante.Name = "lbrestante"
        '
        'lbdecorrido
        '
        resources.ApplyResources(Me.lbdecorrido, "lbdecorrido")
        Me.lbdecorrido.ForeColor = System.Drawing.Color.Black
        Me.lbdecorrido.Name = "lbdecorrido"
        '
        'lbmedia
        '
        resources.ApplyResources(Me.lbmedia, "lbmedia")
        Me.lbmedia.ForeColor = System.Drawing.Color.Black
        Me.lbmedia.Name = "lbmedia"
        '
        'lbmax
        '
        resources.ApplyResources(Me.lbmax, "lbmax")
        Me.lbmax.ForeColor = System.Drawing.Color.Black
        Me.lbmax.Name = "lbmax"
        '
        'lbvelocidade
        '
        resources.ApplyResources(Me.lbvelocidade, "lbvelocidade")
        Me.lbvelocidade.ForeColor = System.Drawing.Color.Black
        Me.lbvelocidade.Name = "lbvelocidade"
        '
        'lbbaixado
        '
        resources.ApplyResources(Me.lbbaixado, "lbbaixado")
        Me.lbbaixado.ForeColor = System.Drawing.Color.Black
        Me.lbbaixado.Name = "lbbaixado"
        '
        'lbtamanho
        '
        resources.ApplyResources(Me.lbtamanho, "lbtamanho")
        Me.lbtamanho.ForeColor = System.Drawing.Color.Black
        Me.lbtamanho.Name = "lbtamanho"
        '
        'lbdown
        '
        resources.ApplyResources(Me.lbdown, "lbdown")
        Me.lbdown.ForeColor = System.Drawing.Color.Blue
        Me.lbdown.Name = "lbdown"
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'txtarca
        '
        resources.ApplyResources(Me.txtarca, "txtarca")
        Me.txtarca.ForeColor = System.Drawing.Color.Red
        Me.txtarca.Name = "txtarca"
        '
        'TXTQTD
        '
        resources.ApplyResources(Me.TXTQTD, "TXTQTD")
        Me.TXTQTD.ForeColor = System.Drawing.Color.Red
        Me.TXTQTD.HideSelection = False
        Me.TXTQTD.Name = "TXTQTD"
        Me.TXTQTD.ReadOnly = True
        '
        'Button6
        '
        resources.ApplyResources(Me.Button6, "Button6")
        Me.Button6.Name = "Button6"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        resources.ApplyResources(Me.Button7, "Button7")
        Me.Button7.Name = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        resources.ApplyResources(Me.Button8, "Button8")
        Me.Button8.Name = "Button8"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'groupimg
        '
        resources.ApplyResources(Me.groupimg, "groupimg")
        Me.groupimg.Controls.Add(Me.Label22)
        Me.groupimg.Controls.Add(Me.lbdesc)
        Me.groupimg.Controls.Add(Me.lbprod)
        Me.groupimg.Controls.Add(Me.Button11)
        Me.groupimg.Controls.Add(Me.PictureBox1)
        Me.groupimg.Name = "groupimg"
        Me.groupimg.TabStop = False
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'lbdesc
        '
        resources.ApplyResources(Me.lbdesc, "lbdesc")
        Me.lbdesc.Name = "lbdesc"
        '
        'lbprod
        '
        resources.ApplyResources(Me.lbprod, "lbprod")
        Me.lbprod.Name = "lbprod"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.UseWaitCursor = True
        '
        'Button10
        '
        resources.ApplyResources(Me.Button10, "Button10")
        Me.Button10.Image = My.Resources.Resources.Chave
        Me.Button10.Name = "Button10"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.Button9, "Button9")
        Me.Button9.ForeColor = System.Drawing.Color.Black
        Me.Button9.Image = My.Resources.Resources.excel_big
        Me.Button9.Name = "Button9"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button5
        '
        resources.ApplyResources(Me.Button5, "Button5")
        Me.Button5.BackColor = System.Drawing.Color.Transparent
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button5.ForeColor = System.Drawing.Color.Black
        Me.Button5.Image = My.Resources.Resources.logo2
        Me.Button5.Name = "Button5"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'ToolTip3
        '
        Me.ToolTip3.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'Referencias_Produtos
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.groupimg)
        Me.Controls.Add(Me.Group_FORMULA)
        Me.Controls.Add(Me.GroupBoxalter)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.TXTQTD)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtarca)
        Me.Controls.Add(Me.GroupCarreg)
        Me.Controls.Add(Me.lbversao)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.X)
        Me.Controls.Add(Me.Groupserial)
        Me.Controls.Add(Me.txtmac)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtaplica)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtmont)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.gridref)
        Me.Controls.Add(Me.txtref)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtlanc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Referencias_Produtos"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.gridref, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Groupserial.ResumeLayout(False)
        Me.Groupserial.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBoxalter.ResumeLayout(False)
        Me.GroupBoxalter.PerformLayout()
        Me.Group_FORMULA.ResumeLayout(False)
        Me.Group_FORMULA.PerformLayout()
        Me.GroupCarreg.ResumeLayout(False)
        Me.GroupCarreg.PerformLayout()
        Me.groupimg.ResumeLayout(False)
        Me.groupimg.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

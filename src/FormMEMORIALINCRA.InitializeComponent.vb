Imports Microsoft.Win32
Imports Autodesk.AutoCAD.ApplicationServices.Application

Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMEMORIALINCRA))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RB2 = New System.Windows.Forms.RadioButton
        Me.RB1 = New System.Windows.Forms.RadioButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CMDBD = New System.Windows.Forms.Button
        Me.CMDIAG = New System.Windows.Forms.Button
        Me.TXTCERTIFICA = New System.Windows.Forms.TextBox
        Me.CMDIMPORTARPONTOS = New System.Windows.Forms.Button
        Me.CMDCONFRONTANTES = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.CMDEXPORTAXLS = New System.Windows.Forms.Button
        Me.CMDNOVOSDADOS = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.CMDABRIRDADOS = New System.Windows.Forms.Button
        Me.CMDSELECIONARPOLILINHA = New System.Windows.Forms.Button
        Me.CMDSALVARDADOS = New System.Windows.Forms.Button
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.TXTCOORDZ = New System.Windows.Forms.TextBox
        Me.TXTPONTO = New System.Windows.Forms.TextBox
        Me.TXTCONFRONTANTE = New System.Windows.Forms.TextBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.LBPONTOS = New System.Windows.Forms.ListBox
        Me.CMDSAIR = New System.Windows.Forms.Button
        Me.CMDVIDEOAULA = New System.Windows.Forms.Button
        Me.Label21 = New System.Windows.Forms.Label
        Me.CMDQUADROANALITICO = New System.Windows.Forms.Button
        Me.CMDINSERIRFORMATO = New System.Windows.Forms.Button
        Me.CMDGERARMEMORIALDOCLSP = New System.Windows.Forms.Button
        Me.CMDPLANILHAODS = New System.Windows.Forms.Button
        Me.CMDGERARMEMORIALRTFLSP = New System.Windows.Forms.Button
        Me.CMDPLANILHAXLS = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.LBPTOPOS = New System.Windows.Forms.ListBox
        Me.ComboBox15 = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.ComboBox11 = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.ComboBox14 = New System.Windows.Forms.ComboBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.ComboBox13 = New System.Windows.Forms.ComboBox
        Me.ComboBox12 = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ComboBox8 = New System.Windows.Forms.ComboBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.TXTMUNICIPIO = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.TXTRESPONSAVEL = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.TXTCINCRA = New System.Windows.Forms.TextBox
        Me.TXTMATRICULA = New System.Windows.Forms.TextBox
        Me.TXTCNS = New System.Windows.Forms.TextBox
        Me.TXTPROPRIETARIO = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TXTCODIGO = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TXTIMOVEL = New System.Windows.Forms.TextBox
        Me.TXTCPFCNPJ = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.TXTESTADO = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TXTCOMARCA = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TXTART = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.TXTCREA = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.TXTTITULO = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.CMDNOVOSPONTOS = New System.Windows.Forms.Button
        Me.Label31 = New System.Windows.Forms.Label
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox3.Location = New System.Drawing.Point(726, 22)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(107, 45)
        Me.GroupBox3.TabIndex = 15
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "SGL"
        '
        'RB2
        '
        Me.RB2.AutoSize = True
        Me.RB2.BackColor = System.Drawing.SystemColors.Window
        Me.RB2.Location = New System.Drawing.Point(783, 43)
        Me.RB2.Name = "RB2"
        Me.RB2.Size = New System.Drawing.Size(46, 17)
        Me.RB2.TabIndex = 4
        Me.RB2.TabStop = True
        Me.RB2.Text = "GEO"
        Me.RB2.UseVisualStyleBackColor = False
        '
        'RB1
        '
        Me.RB1.AutoSize = True
        Me.RB1.BackColor = System.Drawing.SystemColors.Window
        Me.RB1.Location = New System.Drawing.Point(730, 43)
        Me.RB1.Name = "RB1"
        Me.RB1.Size = New System.Drawing.Size(46, 17)
        Me.RB1.TabIndex = 3
        Me.RB1.TabStop = True
        Me.RB1.Text = "UTM"
        Me.RB1.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'CMDBD
        '
        Me.CMDBD.BackColor = System.Drawing.Color.Silver
        Me.CMDBD.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDBD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDBD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDBD.Location = New System.Drawing.Point(405, 322)
        Me.CMDBD.Name = "CMDBD"
        Me.CMDBD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDBD.Size = New System.Drawing.Size(160, 35)
        Me.CMDBD.TabIndex = 33
        Me.CMDBD.Text = "BANCO DE DADOS"
        Me.ToolTip1.SetToolTip(Me.CMDBD, "Banco de dados de Imóveis / Proprietários / Responsáeis Tecnicos")
        Me.CMDBD.UseVisualStyleBackColor = False
        '
        'CMDIAG
        '
        Me.CMDIAG.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CMDIAG.BackColor = System.Drawing.SystemColors.Window
        Me.CMDIAG.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDIAG.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDIAG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDIAG.Location = New System.Drawing.Point(203, 8)
        Me.CMDIAG.Name = "CMDIAG"
        Me.CMDIAG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDIAG.Size = New System.Drawing.Size(75, 21)
        Me.CMDIAG.TabIndex = 57
        Me.CMDIAG.Text = "Imp.Alt.GE"
        Me.ToolTip1.SetToolTip(Me.CMDIAG, "Importa Altitudes" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "do Google Earth.")
        Me.CMDIAG.UseVisualStyleBackColor = False
        '
        'TXTCERTIFICA
        '
        Me.TXTCERTIFICA.AcceptsReturn = True
        Me.TXTCERTIFICA.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCERTIFICA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCERTIFICA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCERTIFICA.Location = New System.Drawing.Point(438, 122)
        Me.TXTCERTIFICA.MaxLength = 0
        Me.TXTCERTIFICA.Name = "TXTCERTIFICA"
        Me.TXTCERTIFICA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTCERTIFICA.Size = New System.Drawing.Size(141, 21)
        Me.TXTCERTIFICA.TabIndex = 120
        Me.ToolTip1.SetToolTip(Me.TXTCERTIFICA, "Opcional, caso já possua.")
        '
        'CMDIMPORTARPONTOS
        '
        Me.CMDIMPORTARPONTOS.BackColor = System.Drawing.Color.Silver
        Me.CMDIMPORTARPONTOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDIMPORTARPONTOS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDIMPORTARPONTOS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDIMPORTARPONTOS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CMDIMPORTARPONTOS.Location = New System.Drawing.Point(212, 247)
        Me.CMDIMPORTARPONTOS.Name = "CMDIMPORTARPONTOS"
        Me.CMDIMPORTARPONTOS.Size = New System.Drawing.Size(160, 35)
        Me.CMDIMPORTARPONTOS.TabIndex = 32
        Me.CMDIMPORTARPONTOS.Text = "IMPORTAR PONTOS"
        Me.CMDIMPORTARPONTOS.UseVisualStyleBackColor = False
        '
        'CMDCONFRONTANTES
        '
        Me.CMDCONFRONTANTES.BackColor = System.Drawing.Color.Silver
        Me.CMDCONFRONTANTES.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDCONFRONTANTES.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDCONFRONTANTES.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDCONFRONTANTES.Location = New System.Drawing.Point(405, 247)
        Me.CMDCONFRONTANTES.Name = "CMDCONFRONTANTES"
        Me.CMDCONFRONTANTES.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDCONFRONTANTES.Size = New System.Drawing.Size(160, 35)
        Me.CMDCONFRONTANTES.TabIndex = 34
        Me.CMDCONFRONTANTES.Text = "  CONFRONTANTES     " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   E    VERTICES   "
        Me.CMDCONFRONTANTES.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Window
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(8, 74)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(96, 16)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Meridiano Central"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'CMDEXPORTAXLS
        '
        Me.CMDEXPORTAXLS.BackColor = System.Drawing.Color.Silver
        Me.CMDEXPORTAXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDEXPORTAXLS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDEXPORTAXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDEXPORTAXLS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CMDEXPORTAXLS.Location = New System.Drawing.Point(405, 284)
        Me.CMDEXPORTAXLS.Name = "CMDEXPORTAXLS"
        Me.CMDEXPORTAXLS.Size = New System.Drawing.Size(160, 35)
        Me.CMDEXPORTAXLS.TabIndex = 30
        Me.CMDEXPORTAXLS.Text = "EXPORTAR XLS"
        Me.CMDEXPORTAXLS.UseVisualStyleBackColor = False
        '
        'CMDNOVOSDADOS
        '
        Me.CMDNOVOSDADOS.BackColor = System.Drawing.Color.Silver
        Me.CMDNOVOSDADOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDNOVOSDADOS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDNOVOSDADOS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDNOVOSDADOS.Location = New System.Drawing.Point(9, 322)
        Me.CMDNOVOSDADOS.Name = "CMDNOVOSDADOS"
        Me.CMDNOVOSDADOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDNOVOSDADOS.Size = New System.Drawing.Size(160, 35)
        Me.CMDNOVOSDADOS.TabIndex = 29
        Me.CMDNOVOSDADOS.Text = "LIMPAR DADOS"
        Me.CMDNOVOSDADOS.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Window
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(8, 136)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(72, 16)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Escala=> 1:"
        '
        'CMDABRIRDADOS
        '
        Me.CMDABRIRDADOS.BackColor = System.Drawing.Color.Silver
        Me.CMDABRIRDADOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDABRIRDADOS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDABRIRDADOS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDABRIRDADOS.Location = New System.Drawing.Point(9, 245)
        Me.CMDABRIRDADOS.Name = "CMDABRIRDADOS"
        Me.CMDABRIRDADOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDABRIRDADOS.Size = New System.Drawing.Size(160, 35)
        Me.CMDABRIRDADOS.TabIndex = 1
        Me.CMDABRIRDADOS.Text = "ABRIR DADOS"
        Me.CMDABRIRDADOS.UseVisualStyleBackColor = False
        '
        'CMDSELECIONARPOLILINHA
        '
        Me.CMDSELECIONARPOLILINHA.BackColor = System.Drawing.Color.Silver
        Me.CMDSELECIONARPOLILINHA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDSELECIONARPOLILINHA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDSELECIONARPOLILINHA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDSELECIONARPOLILINHA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CMDSELECIONARPOLILINHA.Location = New System.Drawing.Point(212, 284)
        Me.CMDSELECIONARPOLILINHA.Name = "CMDSELECIONARPOLILINHA"
        Me.CMDSELECIONARPOLILINHA.Size = New System.Drawing.Size(160, 35)
        Me.CMDSELECIONARPOLILINHA.TabIndex = 2
        Me.CMDSELECIONARPOLILINHA.Text = "SELECIONAR POLILINHA"
        Me.CMDSELECIONARPOLILINHA.UseVisualStyleBackColor = False
        '
        'CMDSALVARDADOS
        '
        Me.CMDSALVARDADOS.BackColor = System.Drawing.Color.Silver
        Me.CMDSALVARDADOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDSALVARDADOS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDSALVARDADOS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDSALVARDADOS.Location = New System.Drawing.Point(9, 284)
        Me.CMDSALVARDADOS.Name = "CMDSALVARDADOS"
        Me.CMDSALVARDADOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDSALVARDADOS.Size = New System.Drawing.Size(160, 35)
        Me.CMDSALVARDADOS.TabIndex = 3
        Me.CMDSALVARDADOS.Text = "SALVAR DADOS"
        Me.CMDSALVARDADOS.UseVisualStyleBackColor = False
        '
        'ComboBox5
        '
        Me.ComboBox5.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox5.Location = New System.Drawing.Point(9, 153)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox5.Size = New System.Drawing.Size(71, 24)
        Me.ComboBox5.TabIndex = 5
        '
        'ComboBox7
        '
        Me.ComboBox7.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox7.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox7.Location = New System.Drawing.Point(603, 42)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox7.Size = New System.Drawing.Size(107, 21)
        Me.ComboBox7.TabIndex = 6
        '
        'ComboBox4
        '
        Me.ComboBox4.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox4.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox4.Location = New System.Drawing.Point(8, 91)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox4.Size = New System.Drawing.Size(72, 24)
        Me.ComboBox4.TabIndex = 8
        '
        'TXTCOORDZ
        '
        Me.TXTCOORDZ.AcceptsReturn = True
        Me.TXTCOORDZ.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TXTCOORDZ.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCOORDZ.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCOORDZ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTCOORDZ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCOORDZ.Location = New System.Drawing.Point(285, 8)
        Me.TXTCOORDZ.MaxLength = 12
        Me.TXTCOORDZ.Name = "TXTCOORDZ"
        Me.TXTCOORDZ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTCOORDZ.Size = New System.Drawing.Size(75, 21)
        Me.TXTCOORDZ.TabIndex = 55
        '
        'TXTPONTO
        '
        Me.TXTPONTO.AcceptsReturn = True
        Me.TXTPONTO.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TXTPONTO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTPONTO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTPONTO.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTPONTO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTPONTO.Location = New System.Drawing.Point(125, 373)
        Me.TXTPONTO.MaxLength = 12
        Me.TXTPONTO.Name = "TXTPONTO"
        Me.TXTPONTO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTPONTO.Size = New System.Drawing.Size(80, 21)
        Me.TXTPONTO.TabIndex = 46
        '
        'TXTCONFRONTANTE
        '
        Me.TXTCONFRONTANTE.AcceptsReturn = True
        Me.TXTCONFRONTANTE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXTCONFRONTANTE.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCONFRONTANTE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCONFRONTANTE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXTCONFRONTANTE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCONFRONTANTE.Location = New System.Drawing.Point(396, 9)
        Me.TXTCONFRONTANTE.MaxLength = 0
        Me.TXTCONFRONTANTE.Name = "TXTCONFRONTANTE"
        Me.TXTCONFRONTANTE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTCONFRONTANTE.Size = New System.Drawing.Size(434, 21)
        Me.TXTCONFRONTANTE.TabIndex = 47
        '
        'ComboBox1
        '
        Me.ComboBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ComboBox1.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox1.Location = New System.Drawing.Point(14, 371)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox1.Size = New System.Drawing.Size(80, 21)
        Me.ComboBox1.TabIndex = 53
        '
        'LBPONTOS
        '
        Me.LBPONTOS.BackColor = System.Drawing.SystemColors.Window
        Me.LBPONTOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBPONTOS.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LBPONTOS.Font = New System.Drawing.Font("Monospac821 BT", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBPONTOS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBPONTOS.HorizontalScrollbar = True
        Me.LBPONTOS.ItemHeight = 10
        Me.LBPONTOS.Location = New System.Drawing.Point(0, 49)
        Me.LBPONTOS.Name = "LBPONTOS"
        Me.LBPONTOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBPONTOS.Size = New System.Drawing.Size(833, 134)
        Me.LBPONTOS.TabIndex = 45
        '
        'CMDSAIR
        '
        Me.CMDSAIR.BackColor = System.Drawing.Color.DarkGray
        Me.CMDSAIR.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDSAIR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDSAIR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDSAIR.Location = New System.Drawing.Point(732, 561)
        Me.CMDSAIR.Name = "CMDSAIR"
        Me.CMDSAIR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDSAIR.Size = New System.Drawing.Size(110, 50)
        Me.CMDSAIR.TabIndex = 0
        Me.CMDSAIR.Text = "S A I R "
        Me.CMDSAIR.UseVisualStyleBackColor = False
        '
        'CMDVIDEOAULA
        '
        Me.CMDVIDEOAULA.BackColor = System.Drawing.Color.Silver
        Me.CMDVIDEOAULA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDVIDEOAULA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDVIDEOAULA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDVIDEOAULA.Location = New System.Drawing.Point(605, 561)
        Me.CMDVIDEOAULA.Name = "CMDVIDEOAULA"
        Me.CMDVIDEOAULA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDVIDEOAULA.Size = New System.Drawing.Size(110, 50)
        Me.CMDVIDEOAULA.TabIndex = 26
        Me.CMDVIDEOAULA.Text = "VIDEO AULAS >>>"
        Me.CMDVIDEOAULA.UseVisualStyleBackColor = False
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label21.BackColor = System.Drawing.SystemColors.Window
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(99, 376)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(25, 16)
        Me.Label21.TabIndex = 60
        Me.Label21.Text = "=>"
        '
        'CMDQUADROANALITICO
        '
        Me.CMDQUADROANALITICO.BackColor = System.Drawing.Color.DarkGray
        Me.CMDQUADROANALITICO.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDQUADROANALITICO.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDQUADROANALITICO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDQUADROANALITICO.Location = New System.Drawing.Point(134, 561)
        Me.CMDQUADROANALITICO.Name = "CMDQUADROANALITICO"
        Me.CMDQUADROANALITICO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDQUADROANALITICO.Size = New System.Drawing.Size(120, 50)
        Me.CMDQUADROANALITICO.TabIndex = 7
        Me.CMDQUADROANALITICO.Text = "QUADROS ANALITICOS >>>"
        Me.CMDQUADROANALITICO.UseVisualStyleBackColor = False
        '
        'CMDINSERIRFORMATO
        '
        Me.CMDINSERIRFORMATO.BackColor = System.Drawing.Color.DarkGray
        Me.CMDINSERIRFORMATO.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDINSERIRFORMATO.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDINSERIRFORMATO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDINSERIRFORMATO.Location = New System.Drawing.Point(9, 561)
        Me.CMDINSERIRFORMATO.Name = "CMDINSERIRFORMATO"
        Me.CMDINSERIRFORMATO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDINSERIRFORMATO.Size = New System.Drawing.Size(110, 50)
        Me.CMDINSERIRFORMATO.TabIndex = 4
        Me.CMDINSERIRFORMATO.Text = "INSERIR FORMATO"
        Me.CMDINSERIRFORMATO.UseVisualStyleBackColor = False
        '
        'CMDGERARMEMORIALDOCLSP
        '
        Me.CMDGERARMEMORIALDOCLSP.BackColor = System.Drawing.Color.DarkGray
        Me.CMDGERARMEMORIALDOCLSP.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDGERARMEMORIALDOCLSP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDGERARMEMORIALDOCLSP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDGERARMEMORIALDOCLSP.Location = New System.Drawing.Point(271, 551)
        Me.CMDGERARMEMORIALDOCLSP.Name = "CMDGERARMEMORIALDOCLSP"
        Me.CMDGERARMEMORIALDOCLSP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDGERARMEMORIALDOCLSP.Size = New System.Drawing.Size(150, 33)
        Me.CMDGERARMEMORIALDOCLSP.TabIndex = 6
        Me.CMDGERARMEMORIALDOCLSP.Text = "MEMORIAIS DOC >>>"
        Me.CMDGERARMEMORIALDOCLSP.UseVisualStyleBackColor = False
        '
        'CMDPLANILHAODS
        '
        Me.CMDPLANILHAODS.BackColor = System.Drawing.Color.DarkGray
        Me.CMDPLANILHAODS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDPLANILHAODS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDPLANILHAODS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDPLANILHAODS.Location = New System.Drawing.Point(441, 551)
        Me.CMDPLANILHAODS.Name = "CMDPLANILHAODS"
        Me.CMDPLANILHAODS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDPLANILHAODS.Size = New System.Drawing.Size(140, 33)
        Me.CMDPLANILHAODS.TabIndex = 20
        Me.CMDPLANILHAODS.Text = "PLANILHA  ODS >>>"
        Me.CMDPLANILHAODS.UseVisualStyleBackColor = False
        '
        'CMDGERARMEMORIALRTFLSP
        '
        Me.CMDGERARMEMORIALRTFLSP.BackColor = System.Drawing.Color.DarkGray
        Me.CMDGERARMEMORIALRTFLSP.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDGERARMEMORIALRTFLSP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDGERARMEMORIALRTFLSP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDGERARMEMORIALRTFLSP.Location = New System.Drawing.Point(271, 588)
        Me.CMDGERARMEMORIALRTFLSP.Name = "CMDGERARMEMORIALRTFLSP"
        Me.CMDGERARMEMORIALRTFLSP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDGERARMEMORIALRTFLSP.Size = New System.Drawing.Size(150, 33)
        Me.CMDGERARMEMORIALRTFLSP.TabIndex = 27
        Me.CMDGERARMEMORIALRTFLSP.Text = "MEMORIAIS RTF >>>"
        Me.CMDGERARMEMORIALRTFLSP.UseVisualStyleBackColor = False
        '
        'CMDPLANILHAXLS
        '
        Me.CMDPLANILHAXLS.BackColor = System.Drawing.Color.DarkGray
        Me.CMDPLANILHAXLS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDPLANILHAXLS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDPLANILHAXLS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDPLANILHAXLS.Location = New System.Drawing.Point(440, 588)
        Me.CMDPLANILHAXLS.Name = "CMDPLANILHAXLS"
        Me.CMDPLANILHAXLS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDPLANILHAXLS.Size = New System.Drawing.Size(140, 33)
        Me.CMDPLANILHAXLS.TabIndex = 28
        Me.CMDPLANILHAXLS.Text = "PLANILHA  XLS >>>"
        Me.CMDPLANILHAXLS.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Window
        Me.Panel3.Controls.Add(Me.LBPTOPOS)
        Me.Panel3.Controls.Add(Me.LBPONTOS)
        Me.Panel3.Controls.Add(Me.TXTCONFRONTANTE)
        Me.Panel3.Controls.Add(Me.CMDIAG)
        Me.Panel3.Controls.Add(Me.TXTCOORDZ)
        Me.Panel3.Location = New System.Drawing.Point(9, 362)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(833, 183)
        Me.Panel3.TabIndex = 63
        '
        'LBPTOPOS
        '
        Me.LBPTOPOS.BackColor = System.Drawing.SystemColors.Window
        Me.LBPTOPOS.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LBPTOPOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBPTOPOS.Font = New System.Drawing.Font("Monospac821 BT", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBPTOPOS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBPTOPOS.HorizontalScrollbar = True
        Me.LBPTOPOS.ItemHeight = 10
        Me.LBPTOPOS.Location = New System.Drawing.Point(5, 36)
        Me.LBPTOPOS.Name = "LBPTOPOS"
        Me.LBPTOPOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBPTOPOS.Size = New System.Drawing.Size(825, 10)
        Me.LBPTOPOS.TabIndex = 150
        '
        'ComboBox15
        '
        Me.ComboBox15.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox15.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox15.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox15.Location = New System.Drawing.Point(798, 311)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox15.Size = New System.Drawing.Size(35, 24)
        Me.ComboBox15.TabIndex = 40
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Window
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(649, 293)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(50, 16)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "Distancia"
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.SystemColors.Window
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(600, 293)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(50, 16)
        Me.Label25.TabIndex = 36
        Me.Label25.Text = "Azimute"
        '
        'ComboBox11
        '
        Me.ComboBox11.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox11.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox11.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox11.Location = New System.Drawing.Point(603, 311)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox11.Size = New System.Drawing.Size(35, 24)
        Me.ComboBox11.TabIndex = 37
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Window
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(749, 293)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(41, 16)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "GEO"
        '
        'ComboBox14
        '
        Me.ComboBox14.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox14.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox14.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox14.Location = New System.Drawing.Point(749, 311)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox14.Size = New System.Drawing.Size(35, 24)
        Me.ComboBox14.TabIndex = 34
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.SystemColors.Window
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(795, 293)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(42, 16)
        Me.Label34.TabIndex = 41
        Me.Label34.Text = "Sigma"
        '
        'ComboBox13
        '
        Me.ComboBox13.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox13.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox13.Location = New System.Drawing.Point(702, 311)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox13.Size = New System.Drawing.Size(35, 24)
        Me.ComboBox13.TabIndex = 32
        '
        'ComboBox12
        '
        Me.ComboBox12.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox12.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox12.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox12.Location = New System.Drawing.Point(653, 311)
        Me.ComboBox12.Name = "ComboBox12"
        Me.ComboBox12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox12.Size = New System.Drawing.Size(35, 24)
        Me.ComboBox12.TabIndex = 39
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox1.Location = New System.Drawing.Point(595, 263)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(247, 82)
        Me.GroupBox1.TabIndex = 65
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Formatar Casas Decimais"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.Window
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(602, 25)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(70, 16)
        Me.Label24.TabIndex = 4
        Me.Label24.Text = "DATUM"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Window
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(132, 136)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(48, 16)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Formato"
        '
        'ComboBox6
        '
        Me.ComboBox6.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox6.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox6.Location = New System.Drawing.Point(131, 153)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox6.Size = New System.Drawing.Size(88, 24)
        Me.ComboBox6.TabIndex = 7
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Window
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(132, 75)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(57, 16)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Hemisferio"
        '
        'ComboBox3
        '
        Me.ComboBox3.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox3.Location = New System.Drawing.Point(131, 94)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox3.Size = New System.Drawing.Size(50, 24)
        Me.ComboBox3.TabIndex = 13
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.SystemColors.Window
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(91, 94)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(24, 24)
        Me.Label23.TabIndex = 3
        Me.Label23.Text = "W"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.Panel2.Controls.Add(Me.ComboBox8)
        Me.Panel2.Controls.Add(Me.Label37)
        Me.Panel2.Controls.Add(Me.ComboBox6)
        Me.Panel2.Controls.Add(Me.ComboBox5)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.ComboBox3)
        Me.Panel2.Controls.Add(Me.ComboBox4)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Label23)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Location = New System.Drawing.Point(595, 9)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(247, 231)
        Me.Panel2.TabIndex = 62
        '
        'ComboBox8
        '
        Me.ComboBox8.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox8.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox8.Location = New System.Drawing.Point(85, 197)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox8.Size = New System.Drawing.Size(134, 24)
        Me.ComboBox8.TabIndex = 147
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.SystemColors.Window
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.Location = New System.Drawing.Point(7, 200)
        Me.Label37.Name = "Label37"
        Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label37.Size = New System.Drawing.Size(114, 16)
        Me.Label37.TabIndex = 146
        Me.Label37.Text = "Fonte Textos"
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.SystemColors.Window
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(147, 105)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(131, 16)
        Me.Label35.TabIndex = 126
        Me.Label35.Text = "Cartório (CNS)"
        '
        'TXTMUNICIPIO
        '
        Me.TXTMUNICIPIO.AcceptsReturn = True
        Me.TXTMUNICIPIO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTMUNICIPIO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTMUNICIPIO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTMUNICIPIO.Location = New System.Drawing.Point(15, 165)
        Me.TXTMUNICIPIO.MaxLength = 0
        Me.TXTMUNICIPIO.Name = "TXTMUNICIPIO"
        Me.TXTMUNICIPIO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTMUNICIPIO.Size = New System.Drawing.Size(217, 21)
        Me.TXTMUNICIPIO.TabIndex = 102
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.SystemColors.Window
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(438, 105)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(140, 16)
        Me.Label32.TabIndex = 121
        Me.Label32.Text = "Certificação"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Window
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(15, 105)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(126, 16)
        Me.Label7.TabIndex = 110
        Me.Label7.Text = "Matricula"
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.SystemColors.Window
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(286, 105)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(140, 16)
        Me.Label36.TabIndex = 127
        Me.Label36.Text = "Código INCRA"
        '
        'TXTRESPONSAVEL
        '
        Me.TXTRESPONSAVEL.AcceptsReturn = True
        Me.TXTRESPONSAVEL.BackColor = System.Drawing.SystemColors.Window
        Me.TXTRESPONSAVEL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTRESPONSAVEL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTRESPONSAVEL.Location = New System.Drawing.Point(15, 209)
        Me.TXTRESPONSAVEL.MaxLength = 0
        Me.TXTRESPONSAVEL.Name = "TXTRESPONSAVEL"
        Me.TXTRESPONSAVEL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTRESPONSAVEL.Size = New System.Drawing.Size(263, 21)
        Me.TXTRESPONSAVEL.TabIndex = 113
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.SystemColors.Window
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(17, 192)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(261, 16)
        Me.Label30.TabIndex = 112
        Me.Label30.Text = "Responsável Técnico:"
        '
        'TXTCINCRA
        '
        Me.TXTCINCRA.AcceptsReturn = True
        Me.TXTCINCRA.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCINCRA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCINCRA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCINCRA.Location = New System.Drawing.Point(286, 122)
        Me.TXTCINCRA.MaxLength = 0
        Me.TXTCINCRA.Name = "TXTCINCRA"
        Me.TXTCINCRA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTCINCRA.Size = New System.Drawing.Size(141, 21)
        Me.TXTCINCRA.TabIndex = 125
        '
        'TXTMATRICULA
        '
        Me.TXTMATRICULA.AcceptsReturn = True
        Me.TXTMATRICULA.BackColor = System.Drawing.SystemColors.Window
        Me.TXTMATRICULA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTMATRICULA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTMATRICULA.Location = New System.Drawing.Point(15, 122)
        Me.TXTMATRICULA.MaxLength = 0
        Me.TXTMATRICULA.Name = "TXTMATRICULA"
        Me.TXTMATRICULA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTMATRICULA.Size = New System.Drawing.Size(126, 21)
        Me.TXTMATRICULA.TabIndex = 105
        '
        'TXTCNS
        '
        Me.TXTCNS.AcceptsReturn = True
        Me.TXTCNS.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCNS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCNS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCNS.Location = New System.Drawing.Point(147, 122)
        Me.TXTCNS.MaxLength = 0
        Me.TXTCNS.Name = "TXTCNS"
        Me.TXTCNS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTCNS.Size = New System.Drawing.Size(131, 21)
        Me.TXTCNS.TabIndex = 124
        '
        'TXTPROPRIETARIO
        '
        Me.TXTPROPRIETARIO.AcceptsReturn = True
        Me.TXTPROPRIETARIO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTPROPRIETARIO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTPROPRIETARIO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTPROPRIETARIO.Location = New System.Drawing.Point(15, 76)
        Me.TXTPROPRIETARIO.MaxLength = 0
        Me.TXTPROPRIETARIO.Name = "TXTPROPRIETARIO"
        Me.TXTPROPRIETARIO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTPROPRIETARIO.Size = New System.Drawing.Size(412, 21)
        Me.TXTPROPRIETARIO.TabIndex = 101
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Window
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(15, 148)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(217, 16)
        Me.Label4.TabIndex = 108
        Me.Label4.Text = "Municipio"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Window
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(148, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(430, 16)
        Me.Label2.TabIndex = 106
        Me.Label2.Text = "Imóvel"
        '
        'TXTCODIGO
        '
        Me.TXTCODIGO.AcceptsReturn = True
        Me.TXTCODIGO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCODIGO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCODIGO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCODIGO.Location = New System.Drawing.Point(15, 33)
        Me.TXTCODIGO.MaxLength = 5
        Me.TXTCODIGO.Name = "TXTCODIGO"
        Me.TXTCODIGO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTCODIGO.Size = New System.Drawing.Size(124, 21)
        Me.TXTCODIGO.TabIndex = 98
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Window
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(123, 16)
        Me.Label1.TabIndex = 99
        Me.Label1.Text = "Codigo Credenciamento"
        '
        'TXTIMOVEL
        '
        Me.TXTIMOVEL.AcceptsReturn = True
        Me.TXTIMOVEL.BackColor = System.Drawing.SystemColors.Window
        Me.TXTIMOVEL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTIMOVEL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTIMOVEL.Location = New System.Drawing.Point(148, 33)
        Me.TXTIMOVEL.MaxLength = 0
        Me.TXTIMOVEL.Name = "TXTIMOVEL"
        Me.TXTIMOVEL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTIMOVEL.Size = New System.Drawing.Size(430, 21)
        Me.TXTIMOVEL.TabIndex = 100
        '
        'TXTCPFCNPJ
        '
        Me.TXTCPFCNPJ.AcceptsReturn = True
        Me.TXTCPFCNPJ.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCPFCNPJ.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCPFCNPJ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCPFCNPJ.Location = New System.Drawing.Point(438, 76)
        Me.TXTCPFCNPJ.MaxLength = 0
        Me.TXTCPFCNPJ.Name = "TXTCPFCNPJ"
        Me.TXTCPFCNPJ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTCPFCNPJ.Size = New System.Drawing.Size(140, 21)
        Me.TXTCPFCNPJ.TabIndex = 129
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.SystemColors.Window
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(438, 59)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(140, 16)
        Me.Label33.TabIndex = 130
        Me.Label33.Text = "CPF/CNPJ"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Window
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(16, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(410, 16)
        Me.Label3.TabIndex = 131
        Me.Label3.Text = "Proprietário"
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.SystemColors.Window
        Me.Panel11.Location = New System.Drawing.Point(9, 9)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(581, 232)
        Me.Panel11.TabIndex = 132
        '
        'TXTESTADO
        '
        Me.TXTESTADO.AcceptsReturn = True
        Me.TXTESTADO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTESTADO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTESTADO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTESTADO.Location = New System.Drawing.Point(239, 165)
        Me.TXTESTADO.MaxLength = 0
        Me.TXTESTADO.Name = "TXTESTADO"
        Me.TXTESTADO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTESTADO.Size = New System.Drawing.Size(40, 21)
        Me.TXTESTADO.TabIndex = 133
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Window
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(239, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(40, 16)
        Me.Label5.TabIndex = 135
        Me.Label5.Text = "Estado"
        '
        'TXTCOMARCA
        '
        Me.TXTCOMARCA.AcceptsReturn = True
        Me.TXTCOMARCA.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCOMARCA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCOMARCA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCOMARCA.Location = New System.Drawing.Point(286, 165)
        Me.TXTCOMARCA.MaxLength = 0
        Me.TXTCOMARCA.Name = "TXTCOMARCA"
        Me.TXTCOMARCA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTCOMARCA.Size = New System.Drawing.Size(141, 21)
        Me.TXTCOMARCA.TabIndex = 134
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Window
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(286, 148)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(141, 16)
        Me.Label8.TabIndex = 136
        Me.Label8.Text = "Comarca"
        '
        'TXTART
        '
        Me.TXTART.AcceptsReturn = True
        Me.TXTART.BackColor = System.Drawing.SystemColors.Window
        Me.TXTART.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTART.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTART.Location = New System.Drawing.Point(438, 165)
        Me.TXTART.MaxLength = 0
        Me.TXTART.Name = "TXTART"
        Me.TXTART.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTART.Size = New System.Drawing.Size(142, 21)
        Me.TXTART.TabIndex = 137
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.SystemColors.Window
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(438, 148)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(142, 16)
        Me.Label27.TabIndex = 138
        Me.Label27.Text = "ART: / TRT:"
        '
        'ComboBox2
        '
        Me.ComboBox2.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox2.Location = New System.Drawing.Point(438, 209)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox2.Size = New System.Drawing.Size(50, 21)
        Me.ComboBox2.TabIndex = 143
        '
        'TXTCREA
        '
        Me.TXTCREA.AcceptsReturn = True
        Me.TXTCREA.BackColor = System.Drawing.SystemColors.Window
        Me.TXTCREA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTCREA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTCREA.Location = New System.Drawing.Point(489, 209)
        Me.TXTCREA.MaxLength = 0
        Me.TXTCREA.Name = "TXTCREA"
        Me.TXTCREA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTCREA.Size = New System.Drawing.Size(90, 21)
        Me.TXTCREA.TabIndex = 141
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.SystemColors.Window
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(438, 190)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(149, 16)
        Me.Label28.TabIndex = 142
        Me.Label28.Text = "CREA: / CRT: / CFT: / CFTA:"
        '
        'TXTTITULO
        '
        Me.TXTTITULO.AcceptsReturn = True
        Me.TXTTITULO.BackColor = System.Drawing.SystemColors.Window
        Me.TXTTITULO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXTTITULO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXTTITULO.Location = New System.Drawing.Point(286, 209)
        Me.TXTTITULO.MaxLength = 0
        Me.TXTTITULO.Name = "TXTTITULO"
        Me.TXTTITULO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXTTITULO.Size = New System.Drawing.Size(141, 21)
        Me.TXTTITULO.TabIndex = 139
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.SystemColors.Window
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(286, 192)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(140, 16)
        Me.Label29.TabIndex = 140
        Me.Label29.Text = "Titulo do Responsável:"
        '
        'CMDNOVOSPONTOS
        '
        Me.CMDNOVOSPONTOS.BackColor = System.Drawing.Color.Silver
        Me.CMDNOVOSPONTOS.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMDNOVOSPONTOS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMDNOVOSPONTOS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CMDNOVOSPONTOS.Location = New System.Drawing.Point(212, 322)
        Me.CMDNOVOSPONTOS.Name = "CMDNOVOSPONTOS"
        Me.CMDNOVOSPONTOS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMDNOVOSPONTOS.Size = New System.Drawing.Size(160, 35)
        Me.CMDNOVOSPONTOS.TabIndex = 144
        Me.CMDNOVOSPONTOS.Text = "LIMPAR PONTOS"
        Me.CMDNOVOSPONTOS.UseVisualStyleBackColor = False
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.SystemColors.Window
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(702, 280)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(46, 29)
        Me.Label31.TabIndex = 145
        Me.Label31.Text = "Altitude" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "UTM"
        '
        'FormMEMORIALINCRA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.ClientSize = New System.Drawing.Size(851, 630)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.CMDNOVOSPONTOS)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.TXTCREA)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.TXTTITULO)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.TXTESTADO)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TXTCOMARCA)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TXTART)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TXTCPFCNPJ)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.TXTMUNICIPIO)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label36)
        Me.Controls.Add(Me.TXTCERTIFICA)
        Me.Controls.Add(Me.TXTRESPONSAVEL)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.TXTCINCRA)
        Me.Controls.Add(Me.TXTMATRICULA)
        Me.Controls.Add(Me.TXTCNS)
        Me.Controls.Add(Me.TXTPROPRIETARIO)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TXTCODIGO)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TXTIMOVEL)
        Me.Controls.Add(Me.RB2)
        Me.Controls.Add(Me.RB1)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.ComboBox12)
        Me.Controls.Add(Me.ComboBox13)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.ComboBox14)
        Me.Controls.Add(Me.ComboBox11)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.CMDCONFRONTANTES)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ComboBox15)
        Me.Controls.Add(Me.CMDPLANILHAXLS)
        Me.Controls.Add(Me.CMDBD)
        Me.Controls.Add(Me.ComboBox7)
        Me.Controls.Add(Me.CMDIMPORTARPONTOS)
        Me.Controls.Add(Me.CMDGERARMEMORIALRTFLSP)
        Me.Controls.Add(Me.CMDEXPORTAXLS)
        Me.Controls.Add(Me.CMDNOVOSDADOS)
        Me.Controls.Add(Me.CMDPLANILHAODS)
        Me.Controls.Add(Me.CMDABRIRDADOS)
        Me.Controls.Add(Me.CMDSELECIONARPOLILINHA)
        Me.Controls.Add(Me.CMDGERARMEMORIALDOCLSP)
        Me.Controls.Add(Me.CMDSALVARDADOS)
        Me.Controls.Add(Me.CMDINSERIRFORMATO)
        Me.Controls.Add(Me.CMDQUADROANALITICO)
        Me.Controls.Add(Me.CMDVIDEOAULA)
        Me.Controls.Add(Me.CMDSAIR)
        Me.Controls.Add(Me.TXTPONTO)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel11)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(860, 660)
        Me.Name = "FormMEMORIALINCRA"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MEMORIAL INCRA"
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
End Class

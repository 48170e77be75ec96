' Collects the settings for a land-survey memorial and hands the chosen action back through shared
' variables. Load fills the option combo boxes with fixed lists and defaults, then restores saved
' values with LE_VAR_REGXI. Most buttons store a numeric action code in XTIPO, save state with
' GR_VAR_REGX and close the form, so XTIPO holds the requested action once the form is gone. The
' output actions first run VERIFICADADOSX and stop while XFLAGVERIFICA stays True. RESIZEFORM
' records the layout that the Resize handler scales from, and the decimal-count combo boxes update
' the shared NCD* fields and refresh the point list.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32        'para declarar RegistryKey
Imports System.Math        'PARA perimetro
Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

#Region "Código gerado pelo Windows Form Designer "
    ''' <summary>
    ''' The controls are declared WithEvents so the Handles clauses in this class can bind their
    ''' events.
    ''' </summary>
    Public WithEvents TXTCERTIFICA As System.Windows.Forms.TextBox
    Public WithEvents TXTRESPONSAVEL As System.Windows.Forms.TextBox
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents TXTCINCRA As System.Windows.Forms.TextBox
    Public WithEvents TXTMATRICULA As System.Windows.Forms.TextBox
    Public WithEvents TXTCNS As System.Windows.Forms.TextBox
    Public WithEvents TXTPROPRIETARIO As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents TXTCODIGO As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents TXTIMOVEL As System.Windows.Forms.TextBox
    Public WithEvents TXTCPFCNPJ As System.Windows.Forms.TextBox
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents TXTESTADO As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents TXTCOMARCA As System.Windows.Forms.TextBox
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents TXTART As System.Windows.Forms.TextBox
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Public WithEvents TXTCREA As System.Windows.Forms.TextBox
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents TXTTITULO As System.Windows.Forms.TextBox
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents CMDNOVOSPONTOS As System.Windows.Forms.Button
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents LBPTOPOS As System.Windows.Forms.ListBox
#End Region

    ''' <summary>
    ''' The defaults are assigned before LE_VAR_REGXI runs. RESIZEFORM is called last, so the
    ''' baseline it captures is the layout after loading.
    ''' </summary>
    Private Sub FormMEMORIAL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Starts True. The output buttons continue only when VERIFICADADOSX leaves it False.
        XFLAGVERIFICA = True

        ' ComboBox1_SelectedIndexChanged uses the first letter of the chosen entry as the
        ' point-type code, so "V-Vertice" gives "V".
        XLPONTO(0) = "M-Marco"
        XLPONTO(1) = "P-Ponto"
        XLPONTO(2) = "V-Vertice"
        XLPONTO(3) = "O-Paralelo"
        XLPONTO(4) = "R-Registro"
        ComboBox1.Items.AddRange(XLPONTO)
        ComboBox1.Text = XLPONTO(0)

        ' XLSITUA and XLSITUAX are parallel arrays: index i of the names matches the phrase
        ' template at the same index.
        XLSITUA(0) = "Estrada"
        XLSITUA(1) = "Corrego"
        XLSITUA(2) = "Fazenda"
        XLSITUA(3) = "Propriedade"
        XLSITUA(4) = "Propriedade e Propriedade"
        XLSITUA(5) = "Outros"

        XLSITUAX(0) = " no limite da faixa de domínio da Estrada XXXX, que liga XXXX e YYYYY "
        XLSITUAX(1) = " na margem esquerda do Córrego XXXX "
        XLSITUAX(2) = " na divisa da Fazenda XXXX, código do imovel ZZZ "
        XLSITUAX(3) = " nos limites da propriedade de FULANOXXXX  "
        XLSITUAX(4) = " nos limites da propriedade de FULANOXXXX e nos limites da propriedade de CICRANOYYYY "
        XLSITUAX(5) = " na XXXXXXX "

        ' The five XLCONFRO names match the five XLCONFROX phrases below, index by index.
        XLCONFRO(0) = "Estrada" : XLCONFRO(1) = "Corrego" : XLCONFRO(2) = "Fazenda" : XLCONFRO(3) = "Propriedade" : XLCONFRO(4) = "Outros"

        XLCONFROX(0) = " pelo limite da faixa de domínio da Estrada XXXX "
        XLCONFROX(1) = " pelo referido córrego a montante "
        XLCONFROX(2) = " confrontando com a Fazenda XXXX "
        XLCONFROX(3) = " confrontando com a propriedade de FULANOXXX "
        XLCONFROX(4) = " confrontando com XXXXXXX "

        ' The eight values step by 6 from 33 to 75. The default "51" is index 3.
        XLMC(0) = "33" : XLMC(1) = "39" : XLMC(2) = "45" : XLMC(3) = "51" : XLMC(4) = "57"
        XLMC(5) = "63" : XLMC(6) = "69" : XLMC(7) = "75"
        ComboBox4.Items.AddRange(XLMC)
        ComboBox4.Text = "51"

        XLCC(0) = "CREA" : XLCC(1) = "CRT" : XLCC(2) = "CFT" : XLCC(3) = "CFTA"
        ComboBox2.Items.AddRange(XLCC)
        ComboBox2.Text = "CREA"

        XLHE(0) = "N" : XLHE(1) = "S"
        ComboBox3.Items.AddRange(XLHE)
        ComboBox3.Text = "S"

        ' The default scale "2000" is entry 8 of this list.
        XLESC(0) = "100"
        XLESC(1) = "125"
        XLESC(2) = "200"
        XLESC(3) = "250"
        XLESC(4) = "500"
        XLESC(5) = "750"
        XLESC(6) = "1000"
        XLESC(7) = "1250"
        XLESC(8) = "2000"
        XLESC(9) = "2500"
        XLESC(10) = "5000"
        XLESC(11) = "7500"
        XLESC(12) = "10000"
        XLESC(13) = "12500"
        XLESC(14) = "15000"
        XLESC(15) = "20000"
        XLESC(16) = "25000"
        XLESC(17) = "50000"
        XLESC(18) = "75000"
        XLESC(19) = "100000"
        ComboBox5.Items.AddRange(XLESC)
        ComboBox5.Text = "2000"

        XLFOR(0) = "A0" : XLFOR(1) = "A1" : XLFOR(2) = "A1-AM" : XLFOR(3) = "A1-SC" : XLFOR(4) = "A2" : XLFOR(5) = "A2-MT" : XLFOR(6) = "A3" : XLFOR(7) = "A4H" : XLFOR(8) = "A4V" : XLFOR(9) = "A4V-GO"
        ComboBox6.Items.AddRange(XLFOR)
        ComboBox6.Text = "A0"

        ' IDATUM = 3 selects SIRGAS2000. XDATUM is also assigned directly, so it matches the
        ' default without relying on ComboBox7_SelectedIndexChanged firing.
        XLDATUM(0) = "SAD-69"
        XLDATUM(1) = "Córrego Alegre"
        XLDATUM(2) = "WGS-84"
        XLDATUM(3) = "SIRGAS2000"
        IDATUM = 3
        ComboBox7.Items.AddRange(XLDATUM)
        ComboBox7.Text = XLDATUM(IDATUM)
        XDATUM = XLDATUM(IDATUM)


        ' This list starts at "-1", so each combo index is one more than its value. The ComboBox11
        ' handler subtracts 1: index 1 ("0") gives NCDA = 0.
        XLNCDA(0) = "-1" : XLNCDA(1) = "0" : XLNCDA(2) = "1" : XLNCDA(3) = "2" : XLNCDA(4) = "3" : XLNCDA(5) = "4"


        ComboBox11.Items.AddRange(XLNCDA)
        ComboBox11.Text = "0"
        ' The remaining count lists start at "0", so their handlers use SelectedIndex directly as
        ' the value.
        XLNCDD(0) = "0" : XLNCDD(1) = "1" : XLNCDD(2) = "2" : XLNCDD(3) = "3" : XLNCDD(4) = "4"

        ComboBox12.Items.AddRange(XLNCDD)
        ComboBox12.Text = "2"

        XLNCDC(0) = "0" : XLNCDC(1) = "1" : XLNCDC(2) = "2" : XLNCDC(3) = "3" : XLNCDC(4) = "4" : XLNCDC(5) = "5" : XLNCDC(6) = "6"
        ComboBox13.Items.AddRange(XLNCDC)
        ComboBox13.Text = "3"

        XLNCDG(0) = "0" : XLNCDG(1) = "1" : XLNCDG(2) = "2" : XLNCDG(3) = "3" : XLNCDG(4) = "4" : XLNCDG(5) = "5" : XLNCDG(6) = "6"
        ComboBox14.Items.AddRange(XLNCDG)
        ComboBox14.Text = "3"

        XLNCDS(0) = "0" : XLNCDS(1) = "1" : XLNCDS(2) = "2" : XLNCDS(3) = "3" : XLNCDS(4) = "4"
        ComboBox15.Items.AddRange(XLNCDS)
        ComboBox15.Text = "2"

        ' Clearing first means the list holds exactly these six fonts. Text is then set to
        ' VSXNFONTE, which can also be a name that is not in the list.
        ComboBox8.Items.Clear()
        ComboBox8.Items.Add("Arial")
        ComboBox8.Items.Add("Cambria")
        ComboBox8.Items.Add("Courier New")
        ComboBox8.Items.Add("Times New Roman")
        ComboBox8.Items.Add("Lucida Sans")
        ComboBox8.Items.Add("Romans")
        ComboBox8.Text = VSXNFONTE


        ' If reading the saved values throws, the MEMORIALINCRA subtree under MICREG is deleted
        ' and FLAGOK is set False. The user is then told to exit and restart.
        Try
            LE_VAR_REGXI()
            FLAGOK = True
        Catch
            K_MICREG = Registry.CurrentUser.OpenSubKey(MICREG, True)
            K_MICREG.DeleteSubKeyTree("MEMORIALINCRA")
            K_MICREG.Close()
            FLAGOK = False
            MsgBox("*** ERRO NA LEITURA/GRAVAÇÃO DE DADOS DO REGISTRO! *** CLIQUE EM SAIR E EXECUTE O MEMORIAL NOVAMENTE.", MsgBoxStyle.Exclamation)
        End Try

        ' XTIPO 101 is a non-interactive mode. It converts the RTF file to text, stores 102 as the
        ' result code, saves and closes without the user acting on the form.
        If XTIPO = 101 Then
            CRTFTXT2()

            XTIPO = 102
            GR_VAR_REGX()


            Me.Close()
        End If
        RESIZEFORM()
    End Sub
    ''' <summary>
    ''' Scales every recorded control by the ratio of the current form size to the size stored in
    ''' the last CtrlPos slot. For example, a recorded width of 800 and a current width of 1000
    ''' gives 1.25, so a control at Left 40 moves to 50. On Error Resume Next silently skips any
    ''' failure, such as CtrlPos not yet being filled.
    ''' </summary>
    Private Sub FormMEMORIAL_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        On Error Resume Next
        Dim i As Integer
        Dim WidthRatio, HeightRatio As Single
        WidthRatio = Me.Width / CtrlPos(UBound(CtrlPos)).Width
        HeightRatio = Me.Height / CtrlPos(UBound(CtrlPos)).Height
        ' The loop stops at UBound - 1 because the last slot holds the form itself, not a control.
        For i = 0 To UBound(CtrlPos) - 1
            CtrlPos(i).Contrl.Left = CtrlPos(i).Left * WidthRatio
            CtrlPos(i).Contrl.Top = CtrlPos(i).Top * HeightRatio
            CtrlPos(i).Contrl.Width = CtrlPos(i).Width * WidthRatio
            CtrlPos(i).Contrl.Height = CtrlPos(i).Height * HeightRatio
        Next
    End Sub


    ''' <summary>
    ''' ReDim with Controls.Count creates Count + 1 slots, because VB array bounds are inclusive.
    ''' Slots 0 to Count - 1 hold the top-level controls and the extra slot holds the form. Controls
    ''' nested inside containers are not recorded, and each call makes the current layout the new
    ''' baseline.
    ''' </summary>
    Public Sub RESIZEFORM()
        Dim X As System.Windows.Forms.Control
        ReDim CtrlPos(Me.Controls.Count)
        Dim i As Integer
        For Each X In Me.Controls
            CtrlPos(i).Contrl = X
            CtrlPos(i).Left = X.Left
            CtrlPos(i).Top = X.Top
            CtrlPos(i).Width = X.Width
            CtrlPos(i).Height = X.Height
            i = i + 1
        Next X
        CtrlPos(UBound(CtrlPos)).Left = Me.Left
        CtrlPos(UBound(CtrlPos)).Top = Me.Top
        CtrlPos(UBound(CtrlPos)).Width = Me.Width
        CtrlPos(UBound(CtrlPos)).Height = Me.Height
    End Sub
    ''' <summary>
    ''' Loads XARQRTF into a RichTextBox that is never shown, takes its plain text and writes it to
    ''' XARQTXT. Only the write is inside Try, so a failure while loading the RTF reaches the caller
    ''' instead of the message box.
    ''' </summary>
    Private Sub CRTFTXT2()
        Dim objRichText As New RichTextBox
        Dim strRTFCode As New System.Text.StringBuilder
        objRichText.LoadFile(XARQRTF, RichTextBoxStreamType.RichText)

        ' The RichTextBox text uses bare LF line breaks. Replace on the StringBuilder turns every
        ' one into CRLF.
        strRTFCode.Append(objRichText.Text).Replace(vbLf, vbCrLf)
        Try
            Dim objWriter As New System.IO.StreamWriter(XARQTXT)
            objWriter.Write(strRTFCode.ToString())
            objWriter.Close()
            strRTFCode = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' The form state is saved with XTIPO = 1 first. Then every MEMREG value whose name begins
    ''' "YHH" is deleted, before the file dialog opens. Those deletions happen even if the user then
    ''' cancels.
    ''' </summary>
    Private Sub CMDABRIRDADOS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDABRIRDADOS.Click

        XTIPO = 1
        GR_VAR_REGX()

        K_MEMREG = Registry.CurrentUser.OpenSubKey(MEMREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        Dim s() As String = K_MEMREG.GetValueNames
        Dim item As String
        For Each item In s
            If Mid(item, 1, 3) = "YHH" Then
                K_MEMREG.DeleteValue(item)
            End If
        Next
        K_MEMREG.Close()
        OpenFileDialog1.CheckFileExists = True
        ' ReadOnlyChecked only presets the dialog's read-only check box. It does not restrict how
        ' the file is read.
        OpenFileDialog1.ReadOnlyChecked = True
        OpenFileDialog1.Title = "Selecione Arquivo de Memorial INCRA.."
        OpenFileDialog1.FileName = XARQM
        OpenFileDialog1.DefaultExt = "MEM"
        OpenFileDialog1.Filter = "Arquivo de Memorial INCRA (*.MEM) |*.MEM"
        ' Cancel leaves the form and the current file as they are.
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' XARQM and the form caption are updated before LER_DADOSX runs, so that routine sees the
        ' newly chosen path.
        XARQM = OpenFileDialog1.FileName
        Me.Text = "MEMORIAL INCRA * " & XARQM
        LER_DADOSX()

    End Sub
    Private Sub CMDNOVOSDADOS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMDNOVOSDADOS.Click
        XTIPO = 2
        GR_VAR_REGX()
        Me.Close()
    End Sub


    Private Sub CMDNOVOSPONTOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDNOVOSPONTOS.Click
        XTIPO = 3
        GR_VAR_REGX()
        Me.Close()
    End Sub
    Private Sub CMDSELECIONARPOLILINHA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDSELECIONARPOLILINHA.Click

        If Len(ComboBox1.Text) < 1 Then
            ComboBox1.Text = XLPONTO(0)
        End If

        XTIPO = 20
        GR_VAR_REGX()
        Me.Close()
    End Sub
    Private Sub CMDIMPORTARPONTOS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDIMPORTARPONTOS.Click
        XTIPO = 21
        GR_VAR_REGX()
        Me.Close()
    End Sub


    Private Sub CMDVERTCONFR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        XTIPO = 30
        GR_VAR_REGX()
        Me.Close()
    End Sub
    Private Sub CMDEXPORTAXLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDEXPORTAXLS.Click
        XTIPO = 31
        GR_VAR_REGX()
        Me.Close()
    End Sub
    Private Sub CMDCONFRONTANTES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDCONFRONTANTES.Click
        XTIPO = 33
        GR_VAR_REGX()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Unlike the other buttons, saving sets no XTIPO and leaves the form open. Only XARQM, the
    ''' caption and the written file change.
    ''' </summary>
    Private Sub CMDSALVARDADOS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDSALVARDADOS.Click
        SaveFileDialog1.Title = "Selecione Arquivo de Memorial..."
        SaveFileDialog1.Filter = "Arquivo de Memorial (*.MEM) |*.MEM"

        SaveFileDialog1.FileName = XARQM
        ' Cancel writes nothing.
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        XARQM = SaveFileDialog1.FileName
        Me.Text = "MEMORIAL INCRA * " & XARQM

        GRAVAR_DADOSX()
    End Sub
    ''' <summary>
    ''' The verification gate repeats in every output button: VERIFICADADOSX sets XFLAGVERIFICA, and
    ''' True means stop without saving or closing.
    ''' </summary>
    Private Sub CMDQUADROANALITICO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDQUADROANALITICO.Click
        VERIFICADADOSX()
        If XFLAGVERIFICA = True Then Exit Sub

        XTIPO = 4
        GR_VAR_REGX()
        Me.Close()
    End Sub
    Private Sub CMDGERARMEMORIALDOCLSP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDGERARMEMORIALDOCLSP.Click
        VERIFICADADOSX()
        If XFLAGVERIFICA = True Then Exit Sub

        XTIPO = 5
        GR_VAR_REGX()
        Me.Close()
    End Sub
    Private Sub CMDGERARMEMORIALRTFLSP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDGERARMEMORIALRTFLSP.Click
        VERIFICADADOSX()
        If XFLAGVERIFICA = True Then Exit Sub

        XTIPO = 55
        GR_VAR_REGX()
        Me.Close()
    End Sub
    Private Sub CMDINSERIRFORMATO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDINSERIRFORMATO.Click
        VERIFICADADOSX()
        If XFLAGVERIFICA = True Then Exit Sub

        XTIPO = 6
        GR_VAR_REGX()
        Me.Close()
    End Sub
    ''' <summary>
    ''' The altitude import asks for confirmation first. Answering No leaves everything unchanged.
    ''' </summary>
    Private Sub CMDIAG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDIAG.Click
        Dim msgr As Microsoft.VisualBasic.MsgBoxResult
        msgr = MsgBox("Estas altitudes são apenas para estudo!" & vbCr & vbLf & "Importa altitudes do Google Earth?", MsgBoxStyle.YesNo)
        If msgr = vbYes Then
            VERIFICADADOSX()
            If XFLAGVERIFICA = True Then Exit Sub
            XTIPO = 7
            GR_VAR_REGX()
            Me.Close()
        Else
        End If

    End Sub
    Private Sub CMDPLANILHAODS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDPLANILHAODS.Click
        VERIFICADADOSX()
        If XFLAGVERIFICA = True Then Exit Sub
        XTIPO = 91
        GR_VAR_REGX()
        Me.Close()

    End Sub
    Private Sub CMDPLANILHAXLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDPLANILHAXLS.Click
        VERIFICADADOSX()
        If XFLAGVERIFICA = True Then Exit Sub

        XTIPO = 92
        GR_VAR_REGX()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rewrites the fifth character of the current point name with the first letter of the chosen
    ''' type. For example, "XYZ-M0001" with "V-Vertice" selected becomes "XYZ-V0001". An empty
    ''' TXTPONTO exits with no change.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Dim MI As Integer
        If TXTPONTO.Text = "" Then Exit Sub
        MI = ComboBox1.SelectedIndex
        If MI > 4 Then
            MsgBox(MI)
        End If
        Dim VX As String
        VX = Microsoft.VisualBasic.Mid(XLPONTO(MI), 1, 1)
        TXTPONTO.Text = Microsoft.VisualBasic.Mid(TXTPONTO.Text, 1, 4) & VX & Microsoft.VisualBasic.Mid(TXTPONTO.Text, 6)
        ' The closed outline repeats its first point in slot XNPT - 1. Editing either end
        ' therefore copies the new name to the other end, so the two stay equal.
        XPONTO(ILBP) = TXTPONTO.Text
        If ILBP = 0 Then
            XPONTO(XNPT - 1) = XPONTO(ILBP)
        End If
        If ILBP = XNPT - 1 Then
            XPONTO(0) = XPONTO(ILBP)
        End If
        LBPONTOS_ATUALIZA()
    End Sub
    ''' <summary>
    ''' SelectedIndex is -1 when nothing is selected. The guard keeps XLDATUM from being indexed
    ''' with it, although IDATUM still takes the -1.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        Dim MI As Integer
        MI = ComboBox7.SelectedIndex

        IDATUM = MI
        If IDATUM >= 0 Then XDATUM = XLDATUM(IDATUM)

    End Sub
    ''' <summary>
    ''' Index minus one restores the list's offset: index 0 ("-1") gives NCDA = -1.
    ''' </summary>
    Private Sub ComboBox11_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox11.SelectedIndexChanged
        NCDA = ComboBox11.SelectedIndex - 1
        LBPONTOS_ATUALIZA()
    End Sub

    ''' <summary>
    ''' Of the count combo boxes, this is the one that also recomputes the perimeter with
    ''' SUB_PERIMETRO after refreshing the point list.
    ''' </summary>
    Private Sub ComboBox12_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox12.SelectedIndexChanged
        NCDD = ComboBox12.SelectedIndex
        LBPONTOS_ATUALIZA()
        SUB_PERIMETRO()
    End Sub

    Private Sub ComboBox13_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox13.SelectedIndexChanged
        NCDC = ComboBox13.SelectedIndex
        LBPONTOS_ATUALIZA()
    End Sub

    Private Sub ComboBox14_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox14.SelectedIndexChanged
        NCDG = ComboBox14.SelectedIndex
        LBPONTOS_ATUALIZA()
    End Sub

    Private Sub ComboBox15_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox15.SelectedIndexChanged
        NCDS = ComboBox15.SelectedIndex
        LBPONTOS_ATUALIZA()
    End Sub

End Class

' Keeps a list of survey vertices on the form, lets the user edit the selected vertex, and writes
' a plain-text boundary description from that data. Vertex data sits in parallel arrays indexed by
' point, with XNPT as the count and ILBP as the selected row. Selecting a row copies that vertex
' into the text boxes. Editing a box writes back into the arrays at ILBP and rebuilds the list.
' Each rebuild also refreshes XAZIMUTE from FAZMT, and the memorial generator reads those values.
' The exit buttons store an XTIPO code, through GR_VAR_REGX or straight into the registry, before
' closing.
Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    Private Sub LBPONTOS_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LBPONTOS.SelectedIndexChanged
        ' ComboBox1 is refilled from XLPONTO on every selection change, so items added to it by
        ' hand are lost.
        ComboBox1.Items.Clear()
        ComboBox1.Items.AddRange(XLPONTO)

        ' ILBP must be set before the text boxes are filled. Assigning their Text fires the
        ' TextChanged handlers, which write back into the arrays at ILBP and rebuild the list.
        ' Clearing the list while it is rebuilt can report no selection (-1), which keeps ILBP.
        If LBPONTOS.SelectedIndex < 0 Then Exit Sub
        ILBP = LBPONTOS.SelectedIndex
        TXTPONTO.Text = XPONTO(ILBP)
        TXTCONFRONTANTE.Text = XCONFRONTA(ILBP)
        TXTCOORDZ.Text = XCOORDZ(ILBP)
        ' Each text assignment above can trigger a rebuild that clears LBPONTOS, and
        ' LBPONTOS_ATUALIZA only reselects rows after the first. Setting the index here restores
        ' the highlight, including for row 0.
        LBPONTOS.SelectedIndex = ILBP

    End Sub
    Private Sub LBPONTOS_ATUALIZA()

        ' LBPTOPOS receives only the column header, while the rows go into LBPONTOS. Both lists
        ' are cleared on every call, so repeated rebuilds never stack rows.
        LBPTOPOS.Items.Clear()
        LBPTOPOS.Items.Add("Vertice   Ponto        Dist      Azimute     E=Coord X     N=Coord Y     H=Coord Z" & _
           " SigmaX  SigmaY SigmaZ  M.Pos. T.Lim. CNS       Matr.     Confrontante")

        LBPONTOS.Items.Clear()
        Dim I1 As String
        Dim I2 As String
        Dim I3 As String
        Dim I4 As String
        Dim I5 As String
        Dim I6 As String
        Dim I7 As String
        Dim I8 As String
        Dim I9 As String
        Dim I10 As String
        Dim I11 As String
        Dim I12 As String
        Dim I13 As String
        Dim I14 As String
        Dim I15 As String
        Dim XLINHA As String
        Dim STR1 As String
        ' Builds one fixed-width row per vertex, with columns separated by " |". For example,
        ' vertex "3" becomes "....3 |", since vertex numbers are left-padded with dots to five
        ' characters.
        For I = 0 To XNPT - 1
            I1 = XVERTICE(I).PadLeft(5, "."c) & " |"
            I2 = XPONTO(I).PadLeft(12, " "c) & " |"
            STR1 = CONVSTRMIL(XDISTANCIA(I), NCDD)
            I3 = STR1.PadLeft(8, " "c) & " |"
            ' Recomputing the azimuth here keeps XAZIMUTE current with every edit, and the text
            ' memorial prints these stored values rather than computing its own.
            XAZIMUTE(I) = FAZMT(I)
            ' The azimuth column widens with NCDA, so the header only lines up for the NCDA it was
            ' written for.
            I4 = XAZIMUTE(I).PadLeft(11 + NCDA, " "c) & "| "
            I5 = CONVSTRMIL(XCOORDX(I), NCDC).PadLeft(10, " "c) & " |"
            I6 = CONVSTRMIL(XCOORDY(I), NCDC).PadLeft(13, " "c) & " |"
            I14 = XCONFRONTA(I)
            ' An empty Z or sigma shows as blank padding instead of being passed to CONVSTRMIL.
            If XCOORDZ(I) = "" Then STR1 = " " Else STR1 = CONVSTRMIL(XCOORDZ(I), NCDC)
            I7 = STR1.PadLeft(8, " "c) & " |"
            If XSGX(I) = "" Then STR1 = " " Else STR1 = CONVSTRMIL(XSGX(I), NCDS)
            I8 = STR1.PadLeft(6, " "c) & " |"
            If XSGY(I) = "" Then STR1 = " " Else STR1 = CONVSTRMIL(XSGY(I), NCDS)
            I9 = STR1.PadLeft(6, " "c) & " |"
            If XSGZ(I) = "" Then STR1 = " " Else STR1 = CONVSTRMIL(XSGZ(I), NCDS)
            I10 = STR1.PadLeft(6, " "c) & " |"
            ' Text fields are cut to a fixed width with Mid and right-padded, so a long value such
            ' as a registry number is shown as its first eight characters.
            I11 = Mid(XMETPOS(I), 1, 5).PadRight(5, " "c) & " |"
            I12 = Mid(XTIPLIM(I), 1, 5).PadRight(5, " "c) & " |"
            I13 = Mid(XCNS(I), 1, 8).PadRight(8, " "c) & " |"
            I15 = Mid(XMATR(I), 1, 8).PadRight(8, " "c) & " |"
            ' The neighbour column (I14) goes last and unpadded, after the registry number, so any
            ' length fits without shifting the other columns.
            XLINHA = I1 & I2 & I3 & I4 & I5 & I6 & I7 & I8 & I9 & I10 & I11 & I12 & I13 & I15 & I14
            LBPONTOS.Items.Add(XLINHA)
        Next I
        ' Index 0 is not reselected here; the selection handler sets it itself.
        If ILBP > 0 Then LBPONTOS.SelectedIndex = ILBP

    End Sub

    Private Sub TXTPONTO_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTPONTO.TextChanged
        ' Fires on every keystroke, and also when the selection handler fills the box, each time
        ' rewriting the array at ILBP and rebuilding the whole list.
        XPONTO(ILBP) = TXTPONTO.Text
        LBPONTOS_ATUALIZA()
    End Sub

    Private Sub TXTCOORDZ_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTCOORDZ.TextChanged
        XCOORDZ(ILBP) = TXTCOORDZ.Text
        LBPONTOS_ATUALIZA()
    End Sub

    Private Sub TXTCONFRONTANTE_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXTCONFRONTANTE.TextChanged
        XCONFRONTA(ILBP) = TXTCONFRONTANTE.Text
        LBPONTOS_ATUALIZA()
    End Sub


    Private Sub CMDGERARMEMORIALTXT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        VERIFICADADOSX()
        If XFLAGVERIFICA = True Then Exit Sub
        XTIPO = 53
        GR_VAR_REGX()
        ' Drops the last four characters of XARQM, assumed to be an extension, so "lote.dat"
        ' becomes "lote-MEMORIAL.TXT" beside the source file. Output mode overwrites an existing
        ' memorial.
        XARQDOC = Mid(XARQM, 1, Len(XARQM) - 4) & "-MEMORIAL.TXT"
        FileOpen(3, XARQDOC, OpenMode.Output)
        Dim XL1 As String = "                                              MEMORIAL DESCRITIVO"
        PrintLine(3, XL1)
        XL1 = " "
        PrintLine(3, XL1)
        XL1 = " "
        PrintLine(3, XL1)
        XL1 = "Imóvel       : " & TXTIMOVEL.Text
        PrintLine(3, XL1)
        XL1 = "Gleba        : " & TXTCOMARCA.Text
        PrintLine(3, XL1)
        XL1 = "Proprietário : " & TXTPROPRIETARIO.Text
        PrintLine(3, XL1)
        XL1 = "Município    : " & TXTMUNICIPIO.Text & " U.F: " & TXTESTADO.Text & " - BR"
        PrintLine(3, XL1)
        XL1 = "Matrícula    : " & TXTMATRICULA.Text
        PrintLine(3, XL1)
        XL1 = "Código Imovel: " & TXTCODIGO.Text
        PrintLine(3, XL1)
        XL1 = "Área (ha)    : " & XAREAHA
        PrintLine(3, XL1)
        XL1 = "Perímetro (m): " & XPERIMETRO
        PrintLine(3, XL1)
        XL1 = " "
        PrintLine(3, XL1)
        XL1 = " "

        Dim XL2 As String
        Dim XR As String
        Dim XXDIS As String
        Dim XYCOORD As String
        Dim XXCOORD As String
        Dim XTNC1 As String
        ' The first vertex gives only the start point. Middle vertices give the previous vertex's
        ' neighbour, the azimuth and distance of the leg ending there, and their coordinates. The
        ' last vertex gives the leg without coordinates, because the closing sentence returns to
        ' the start.
        For I As Integer = 0 To XNPT - 1
            PrintLine(3, "")
            If I = 0 Then
                XL2 = "            Inicia-se a descrição deste perímetro no vértice " & XPONTO(I) & ", "
                PrintLine(3, XL2)
                ' FormatNumber groups digits, and the three Replace calls swap "." and "," using
                ' ":" as a placeholder. So "7,456,123.457" becomes "7.456.123,457", the Brazilian
                ' style.
                XYCOORD = Replace(Replace(Replace(FormatNumber(XCOORDY(I), NCDC, , , TriState.True), ".", ":"), ",", "."), ":", ",")
                XXCOORD = Replace(Replace(Replace(FormatNumber(XCOORDX(I), NCDC, , , TriState.True), ".", ":"), ",", "."), ":", ",")
                XL2 = "de coordenadas N " & XYCOORD & "m e E " & XXCOORD & "m, "
                PrintLine(3, XL2)
                XL2 = "situado " & XSITUACAO(I) & "; "
                PrintLine(3, XL2)
            End If
            ' Val gives 0 for an empty or non-numeric radius, which leaves XR empty so the leg
            ' reads as straight.
            If Val(XRAIO(I)) <> 0 Then
                XXDIS = Replace(Replace(Replace(FormatNumber(XRAIO(I), NCDD, , , TriState.True), ".", ":"), ",", "."), ":", ",")
                XR = "em curva com raio de " & XXDIS & "m"
            Else
                XR = ""
            End If
            If I > 0 And I < XNPT - 1 Then
                XL2 = "deste segue " & XCONFRONTA(I - 1) & ", "
                PrintLine(3, XL2)
                XXDIS = Replace(Replace(Replace(FormatNumber(XDISTANCIA(I), NCDD, , , TriState.True), ".", ":"), ",", "."), ":", ",")
                XTNC1 = "com azimute " & XAZIMUTE(I) & " e distância de " & XXDIS & "m " & XR & " até o vértice " & XPONTO(I) & ", "
                PrintLine(3, XTNC1)
                XYCOORD = Replace(Replace(Replace(FormatNumber(XCOORDY(I), NCDC, , , TriState.True), ".", ":"), ",", "."), ":", ",")
                XXCOORD = Replace(Replace(Replace(FormatNumber(XCOORDX(I), NCDC, , , TriState.True), ".", ":"), ",", "."), ":", ",")
                XL2 = "de coordenadas N " & XYCOORD & "m e E " & XXCOORD & "m, "
                PrintLine(3, XL2)
                XL2 = "situado " & XSITUACAO(I) & "; "
                PrintLine(3, XL2)
            End If
            If I = XNPT - 1 Then
                XL2 = "deste segue " & XCONFRONTA(I - 1) & ", "
                PrintLine(3, XL2)
                XXDIS = Replace(Replace(Replace(FormatNumber(XDISTANCIA(I), NCDD, , , TriState.True), ".", ":"), ",", "."), ":", ",")
                XTNC1 = "com azimute " & XAZIMUTE(I) & " e distância de " & XXDIS & "m " & XR & " até o vértice " & XPONTO(I) & ", "
                PrintLine(3, XTNC1)
            End If
        Next

        XL2 = "ponto inicial da descrição deste perímetro."
        PrintLine(3, XL2)
        XL2 = " "
        PrintLine(3, XL2)
        ' The RBMC station coordinates stay as dotted placeholders in the output, while the
        ' meridian comes from ComboBox4 and the datum from XDATUM.
        Dim XL3 As String = "Todas as coordenadas aqui descritas estão georreferenciadas ao Sistema "
        Dim XL4 As String = "Geodésico Brasileiro,a partir da estação ativa da RBMC de Brasília, de "
        Dim XL5 As String = "coordenadas E.................... e N..................., e encontram-se "
        Dim XL6 As String = "representadas no Sistema UTM, referenciadas ao Meridiano Central nº " & ComboBox4.Text & " WGr, "
        Dim XL7 As String = "tendo como Datum o " & XDATUM & ". Todos os azimutes e distâncias, área e perímetro "
        Dim XL8 As String = "foram calculados no plano de projeção UTM."
        PrintLine(3, XL3)
        PrintLine(3, XL4)
        PrintLine(3, XL5)
        PrintLine(3, XL6)
        PrintLine(3, XL7)
        PrintLine(3, XL8)
        PrintLine(3, XL2)
        PrintLine(3, XL2)
        XL1 = "                                " & TXTMUNICIPIO.Text & " , " & XDATA
        PrintLine(3, XL1)
        PrintLine(3, XL2)
        PrintLine(3, XL2)
        PrintLine(3, XL2)
        XL1 = "                              -------------------------------"
        PrintLine(3, XL1)
        XL1 = "                             RT - Nome do responsável técnico"
        PrintLine(3, XL1)
        XL1 = "                            Eng. Agrimensor CREA XX.XXX/X - .."
        PrintLine(3, XL1)
        XL1 = "                           Código Credenciamento ASR - " & TXTCODIGO.Text & "......"
        PrintLine(3, XL1)
        ' The file must be closed before Notepad opens it, or the last buffered lines may be
        ' missing. Window style 3 opens Notepad maximized with focus, and the path is quoted to
        ' allow spaces.
        FileClose(3)
        MsgBox("*** Memorial gravado em ==> " & XARQDOC & "<==")
        Shell("notepad.exe """ & XARQDOC & """", 3)
    End Sub

    Private Sub CMDBD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDBD.Click
        ' The warning does not stop the call, and FORMBD still opens modally afterward.
        MsgBox("*** MODULO EM DESNVOLVIMENTO. NÃO DISPONIVEL PARA USO! ***")
        Dim F1BD As New FORMBD
        F1BD.ShowDialog()

    End Sub

    Private Sub CMDVIDEOAULA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMDVIDEOAULA.Click
        ' XTIPO is set before GR_VAR_REGX so that the saved state carries this exit code.
        XTIPO = 14
        GR_VAR_REGX()
        Me.Close()
    End Sub

    Private Sub CMDSAIR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMDSAIR.Click
        XTIPO = 0
        ' When FLAGOK is false, only VXTIPO = 0 is written as a DWORD under MEMREG in HKCU, which
        ' leaves any other stored values as they were. CreateSubKey opens the key or creates it if
        ' it is missing.
        If FLAGOK = True Then
            GR_VAR_REGX()
        Else
            K_MEMREG = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(MEMREG, Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
            K_MEMREG.SetValue("VXTIPO", XTIPO, Microsoft.Win32.RegistryValueKind.DWord)
            K_MEMREG.Close()
        End If
        Me.Close()
    End Sub


End Class

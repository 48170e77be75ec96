' Loads a saved memorial text file into the form's fields, shared variables and per-vertex arrays.
' LER_DADOSX is the entry point: it opens the path in XARQM on file channel 2, reads the header
' line and picks a reader by its prefix. LER_DADOSX00 then keeps reading the same channel in a
' fixed line order, so it relies on the header line having already been consumed. Most lines carry
' a three-character tag such as "01-", which is cut off with Mid(…, 4) before use. After the
' chosen reader returns and the channel is closed, XSGL, set while reading, selects RB1 or RB2.
Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    Private Sub LER_DADOSX()
        ' A missing file returns silently, leaving the form and shared state unchanged.
        If System.IO.File.Exists(XARQM) = False Then Exit Sub
        FileOpen(2, XARQM, OpenMode.Input)
        ' Channel 2 is closed even when a reader fails, so the next FileOpen on it works.
        Try
            X00 = LineInput(2)
            ' "00**INCRA" and "00**GERAL" must be tested before "00**" because "00**" is a prefix
            ' of them. Reordering would send these files to LER_DADOSXXX.
            If Mid(X00, 1, 9) = "00**INCRA" Then
                Call LER_DADOSX00()
            ElseIf Mid(X00, 1, 9) = "00**GERAL" Then
                MsgBox("*** ESTE ARQUIVO É DO MEMORIAL GERAL, NÃO PODE SER ABERTO AQUI. ***")
            ElseIf Mid(X00, 1, 4) = "00-*" Then
                Call LER_DADOSX00()
            ElseIf Mid(X00, 1, 4) = "00**" Then
                Call LER_DADOSXXX()
            ElseIf Mid(X00, 1, 3) = "01-" Then
                Call LER_DADOSXVV()
            Else
                MsgBox("*** FORMATO DE ARQUIVO INVALIDO, NÃO PODE SER ABERTO. ***")
            End If
        Finally
            FileClose(2)
        End Try
        ' XSGL keeps its earlier value if the header was rejected; values other than 1 or 2 change
        ' neither radio button.
        If XSGL = 1 Then RB1.Checked = True
        If XSGL = 2 Then RB2.Checked = True
    End Sub

    ''' <summary>
    ''' Reads the body of "00**INCRA" and "00-*" files. Each LineInput consumes the next line, so
    ''' this sequence fixes where every field sits in the file. Running out of lines, or a short
    ''' vertex line, raises an exception that reaches LER_DADOSX, whose Finally still closes channel
    ''' 2.
    ''' </summary>
    Private Sub LER_DADOSX00()
        X01 = LineInput(2)
        X02 = LineInput(2)
        X03 = LineInput(2)
        X04 = LineInput(2)
        X05 = LineInput(2)
        X06 = LineInput(2)
        X07 = LineInput(2)
        X08 = LineInput(2)
        X09 = LineInput(2)
        X10 = LineInput(2)
        ' Mid(X01, 4) drops the three-character tag, so the line "01-ABC" yields "ABC"; a line
        ' shorter than four characters yields an empty string.
        TXTCODIGO.Text = Mid(X01, 4)
        TXTIMOVEL.Text = Mid(X02, 4)
        TXTPROPRIETARIO.Text = Mid(X03, 4)
        TXTMUNICIPIO.Text = Mid(X04, 4)
        TXTESTADO.Text = Mid(X05, 4)
        TXTCOMARCA.Text = Mid(X06, 4)
        TXTMATRICULA.Text = Mid(X07, 4)
        TXTCERTIFICA.Text = Mid(X08, 4)
        TXTCPFCNPJ.Text = Mid(X09, 4)
        X11 = LineInput(2)
        X12 = LineInput(2)
        X13 = LineInput(2)
        X14 = LineInput(2)
        X15 = LineInput(2)
        X16 = LineInput(2)
        ComboBox3.Text = Mid(X15, 4)
        ComboBox4.Text = Mid(X11, 4)
        ComboBox5.Text = Mid(X12, 4)
        ComboBox6.Text = Mid(X13, 4)
        ' An empty line means no point prefix was stored, so the first entry of XLPONTO is used
        ' instead.
        If X14 = "" Then
            ComboBox1.Text = XLPONTO(0)
        Else
            ComboBox1.Text = Mid(X14, 4)
        End If
        X17 = LineInput(2)
        X18 = LineInput(2)
        TXTCNS.Text = Mid(X17, 4)
        TXTCINCRA.Text = Mid(X18, 4)
        X19 = LineInput(2)
        Try ' SE SugLeft NÃO FOR NUMÉRICO DA ERRO
            XSGL = CInt(Mid(X19, 4))
        Catch
            ' An empty or non-numeric value falls back to 1, which LER_DADOSX turns into RB1 being
            ' checked.
            XSGL = 1
        End Try
        X20 = LineInput(2)
        ' A non-numeric count throws here. A zero or negative count skips both the vertex loop and
        ' LBPONTOS_ATUALIZA.
        XNPT = CInt(Mid(X20, 4))
        If XNPT > 0 Then
            ' Each vertex is one ";"-separated line. Element 0 is ignored, and elements 1 to 32
            ' each carry their own tag. The vertex arrays must have room for XNPT entries.
            For I = 0 To XNPT - 1
                Dim vetor As String = LineInput(2)
                Dim aString() As String = vetor.Split(";")
                X21 = aString(1)
                X22 = aString(2)
                X23 = aString(3)
                X23A = aString(4)
                X23B = aString(5)
                X24 = aString(6)
                X25 = aString(7)
                X26 = aString(8)
                X27 = aString(9)
                X28 = aString(10)
                X29 = aString(11)
                X30 = aString(12)
                X31 = aString(13)
                X32 = aString(14)
                X33 = aString(15)
                X34 = aString(16)
                X35 = aString(17)
                X36 = aString(18)
                X37 = aString(19)
                X38 = aString(20)
                X39 = aString(21)
                X40 = aString(22)
                X41 = aString(23)
                X42 = aString(24)
                X43 = aString(25)
                X44 = aString(26)
                X45 = aString(27)
                X46 = aString(28)
                X47 = aString(29)
                X48 = aString(30)
                X49 = aString(31)
                X50 = aString(32)
                ' For example, the element "21-P5" gives XVERTICE(I) = "P5".
                XVERTICE(I) = Mid(X21, 4)
                XPONTO(I) = Mid(X22, 4)
                XDISTANCIA(I) = Mid(X23, 4)
                ' These two fields use four-character tags, hence Mid(…, 5), so "23A-12.5" gives
                ' "12.5".
                XRAIO(I) = Mid(X23A, 5)
                XCOMP(I) = Mid(X23B, 5)
                XAZIMUTE(I) = Mid(X24, 4)
                XCOORDX(I) = Mid(X25, 4)
                XCOORDY(I) = Mid(X26, 4)
                XSITUACAO(I) = Mid(X27, 4)
                XCONFRONTA(I) = Mid(X28, 4)
                XFESCALA(I) = Mid(X29, 4)
                XLATITUDE(I) = Mid(X30, 4)
                XLONGITUDE(I) = Mid(X31, 4)
                XLATDEC(I) = Mid(X32, 4)
                XLONDEC(I) = Mid(X33, 4)
                XCOORDZ(I) = Mid(X34, 4)
                XSGX(I) = Mid(X35, 4)
                XSGY(I) = Mid(X36, 4)
                XSGZ(I) = Mid(X37, 4)
                XCOORDTLX(I) = Mid(X40, 4)
                XCOORDTLY(I) = Mid(X41, 4)
                XCOORDTLZ(I) = Mid(X42, 4)
                XDISTUTM(I) = Mid(X43, 4)
                XDISTTL(I) = Mid(X44, 4)
                XAZMUTM(I) = Mid(X45, 4)
                XAZMTL(I) = Mid(X46, 4)
                XMETPOS(I) = Mid(X47, 4)
                XTIPLIM(I) = Mid(X48, 4)
                XCNS(I) = Mid(X49, 4)
                XMATR(I) = Mid(X50, 4)
            Next I
            Try
                ' An error while refreshing the point list is swallowed, so the rest of the file
                ' is still read.
                LBPONTOS_ATUALIZA()
            Catch
            End Try
        End If

        ' The forty trailer lines are read in file order and only afterwards mapped to variables,
        ' so the assignments below do not follow file order.
        X51 = LineInput(2)
        X52 = LineInput(2)
        X53 = LineInput(2)
        X54 = LineInput(2)
        X55 = LineInput(2)
        X56 = LineInput(2)
        X57 = LineInput(2)
        X58 = LineInput(2)
        X59 = LineInput(2)
        X60 = LineInput(2)
        X61 = LineInput(2)
        X62 = LineInput(2)
        X63 = LineInput(2)
        X64 = LineInput(2)
        X65 = LineInput(2)
        X66 = LineInput(2)
        X67 = LineInput(2)
        X68 = LineInput(2)
        X69 = LineInput(2)
        X70 = LineInput(2)
        X71 = LineInput(2)
        X72 = LineInput(2)
        X73 = LineInput(2)
        X74 = LineInput(2)
        X75 = LineInput(2)
        X76 = LineInput(2)
        X77 = LineInput(2)
        X78 = LineInput(2)
        X79 = LineInput(2)
        X80 = LineInput(2)
        X81 = LineInput(2)
        X82 = LineInput(2)
        X83 = LineInput(2)
        X84 = LineInput(2)
        X85 = LineInput(2)
        X86 = LineInput(2)
        X87 = LineInput(2)
        X88 = LineInput(2)
        X89 = LineInput(2)
        X90 = LineInput(2)
        XDATA = Mid(X81, 4)
        XAREAM2 = Mid(X82, 4)
        XAREAHA = Mid(X83, 4)
        XPERIMETRO = Mid(X84, 4)
        XAREALOCM2 = Mid(X85, 4)
        XAREALOCHA = Mid(X86, 4)
        XPERILOCAL = Mid(X87, 4)
        XPONTO1 = Mid(X51, 4)
        XLONGIT = Mid(X52, 4)
        XLATITU = Mid(X53, 4)
        XFATORK = Mid(X54, 4)
        XCONVER = Mid(X55, 4)
        XDATUM = Mid(X56, 4)
        IDATUM = Mid(X57, 4)
        XFLAGC = Mid(X58, 4)
        XFLAGV = Mid(X59, 4)
        XFLAGIMP = Mid(X60, 4)
        Dim xx As String
        ' NCDA keeps at most two characters and the other settings one. An empty value gets a
        ' default (0, 2, 2, 3, 3), while a non-numeric one makes CInt throw. For example, "61-10"
        ' gives NCDA = 10 and "62-" gives NCDD = 2.
        xx = Mid(X61, 4, 2)
        If xx = "" Then xx = "0"
        NCDA = CInt(xx)
        xx = Mid(X62, 4, 1)
        If xx = "" Then xx = "2"
        NCDD = CInt(xx)
        xx = Mid(X63, 4, 1)
        If xx = "" Then xx = "2"
        NCDC = CInt(xx)
        xx = Mid(X64, 4, 1)
        If xx = "" Then xx = "3"
        NCDG = CInt(xx)
        xx = Mid(X65, 4, 1)
        If xx = "" Then xx = "3"
        NCDS = CInt(xx)
        TXTRESPONSAVEL.Text = Mid(X71, 4)
        TXTTITULO.Text = Mid(X72, 4)
        ' The "73-" tag is dropped first. "CFTA" must be tested before "CFT" because "CFT" is a
        ' prefix of it. Any other value is the number alone and is shown as CREA.
        X73 = Mid(X73, 4)
        ' For example, "CFTA12345" sets ComboBox2 to "CFTA" and leaves "12345". Likewise "CRT777"
        ' gives "CRT" and "777", and "12345" gives CREA with "12345".
        If Mid(X73, 1, 4) = "CFTA" Then
            ComboBox2.Text = Mid(X73, 1, 4)
            X73 = Mid(X73, 5)
        ElseIf Mid(X73, 1, 3) = "CFT" Then
            ComboBox2.Text = Mid(X73, 1, 3)
            X73 = Mid(X73, 4)
        ElseIf Mid(X73, 1, 3) = "CRT" Then
            ComboBox2.Text = Mid(X73, 1, 3)
            X73 = Mid(X73, 4)
        Else
            ComboBox2.Text = "CREA"
        End If
        ' TXTCREA receives the number without its tag and council prefix.
        TXTCREA.Text = X73
        TXTART.Text = Mid(X74, 4)
        ' IDATUM and the NCD values are used as indexes into the option lists, so an out-of-range
        ' stored value throws here. XDATUM, read earlier from X56, is replaced by the list entry.
        ComboBox7.Text = XLDATUM(IDATUM)
        XDATUM = XLDATUM(IDATUM)
        ' NCDA is shifted by one, so a stored 0 selects XLNCDA(1), while the other lists are
        ' indexed by the stored value as is.
        ComboBox11.Text = XLNCDA(NCDA + 1)
        ComboBox12.Text = XLNCDD(NCDD)
        ComboBox13.Text = XLNCDC(NCDC)
        ComboBox14.Text = XLNCDG(NCDG)
        ComboBox15.Text = XLNCDS(NCDS)

    End Sub
End Class

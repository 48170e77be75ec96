' Restores the memorial form's saved state from the current user's registry subkey named by
' MEMREG. LE_VAR_REGXI opens that key once and copies scalar settings into fields and controls. It
' then fills the per-point arrays from one of two storage layouts, chosen by X00, and refreshes
' the point list. After that it reads datum, precision, professional and area values and closes
' the key. Missing values take the defaults passed to GetValue, and the point arrays must already
' hold the stored count X20.
Imports Microsoft.Win32

Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every value comes from the single key opened on the next line, so all reads must stay
    ''' between that open and the Close call at the end.
    ''' </summary>
    Private Sub LE_VAR_REGXI()

        ' The subkey must exist: OpenSubKey returns Nothing when it does not, and the key is
        ' opened read-only.
        K_MEMREG = Registry.CurrentUser.OpenSubKey(MEMREG)
        ' Unlike the reads below, no default is passed here, so a missing VXTIPO value gives
        ' Nothing.
        XTIPO = K_MEMREG.GetValue("VXTIPO")
        XARQM = K_MEMREG.GetValue("VXARQM", "").ToString
        XDRV = K_MEMREG.GetValue("VXDRV", "").ToString
        XDRVT = K_MEMREG.GetValue("VXDRVT", "").ToString
        XARQRTF = K_MEMREG.GetValue("VXARQRTF", "").ToString
        XARQTXT = K_MEMREG.GetValue("VXARQTXT", "").ToString
        ' A stored path whose file no longer exists is cleared, so XARQM ends up either empty or
        ' naming an existing file.
        If Not System.IO.File.Exists(XARQM) Then XARQM = ""

        Me.TXTCODIGO.Text = K_MEMREG.GetValue("X01", "").ToString
        Me.TXTIMOVEL.Text = K_MEMREG.GetValue("X02", "").ToString
        Me.TXTPROPRIETARIO.Text = K_MEMREG.GetValue("X03", "").ToString
        Me.TXTMUNICIPIO.Text = K_MEMREG.GetValue("X04", "").ToString
        Me.TXTESTADO.Text = K_MEMREG.GetValue("X05", "").ToString
        Me.TXTCOMARCA.Text = K_MEMREG.GetValue("X06", "").ToString
        Me.TXTMATRICULA.Text = K_MEMREG.GetValue("X07", "").ToString
        Me.TXTCERTIFICA.Text = K_MEMREG.GetValue("X08", "").ToString
        Me.TXTCPFCNPJ.Text = K_MEMREG.GetValue("X09", "").ToString

        ' The second GetValue argument applies only when the value name is absent; a value that is
        ' present but empty still comes back as "".
        Me.ComboBox4.Text = K_MEMREG.GetValue("X11", "45").ToString 'Grau
        Me.ComboBox5.Text = K_MEMREG.GetValue("X12", "2500").ToString 'Escala
        Me.ComboBox6.Text = K_MEMREG.GetValue("X13", "A1").ToString 'Formato

        VSXNFONTE = K_MEMREG.GetValue("VSXNFONTE", "Arial").ToString 'Nome da Fonte
        ' That is why an empty stored font name is replaced here: the "Arial" default above only
        ' covers a missing value.
        If VSXNFONTE = "" Then VSXNFONTE = "Arial"
        Me.ComboBox8.Text = VSXNFONTE

        X14 = K_MEMREG.GetValue("X14", "M").ToString
        Me.ComboBox3.Text = K_MEMREG.GetValue("X15", "S").ToString
        ' The same rule holds for X14: the "M" default covers a missing value, while a stored
        ' empty string selects the first entry of XLPONTO.
        If X14 = "" Then
            Me.ComboBox1.Text = XLPONTO(0)
        Else
            Me.ComboBox1.Text = X14
        End If

        Me.TXTCNS.Text = K_MEMREG.GetValue("X17", "").ToString() 'Codigo Nacional de Cartorio
        Me.TXTCINCRA.Text = K_MEMREG.GetValue("X18", "").ToString() 'Codigo Incra

        ' Values other than 1 or 2 leave both radio buttons unchanged.
        XSGL = K_MEMREG.GetValue("X19", 1)
        If XSGL = 1 Then RB1.Checked = True
        If XSGL = 2 Then RB2.Checked = True

        ' XNPT is the stored point count; with the default 0 neither loop below runs.
        XNPT = K_MEMREG.GetValue("X20", 0)

        X00 = K_MEMREG.GetValue("X00", "").ToString
        ' X00 selects the layout. With "*", each point has one value named "X20" plus its index,
        ' holding all fields joined by semicolons; point 0 is "X200" and point 12 is "X2012".
        If XNPT > 0 And X00 = "*" Then
            Dim X As String
            For I = 0 To XNPT - 1
                ' When there are more than 500 points, the 1-based number of each point is written
                ' through ed as it is read.
                If XNPT > 500 Then ed.WriteMessage(vbCrLf & I + 1)

                X = K_MEMREG.GetValue("X20" & I, "").ToString
                ' Each record must split into at least 32 parts, indexes 0 to 31, and extra parts
                ' are ignored; VX(0) goes to X21, VX(3) to X23A and VX(31) to X50.
                Dim VX() As String = X.Split(";")

                X21 = VX(0)
                X22 = VX(1)
                X23 = VX(2)
                X23A = VX(3)
                X23B = VX(4)
                X24 = VX(5)
                X25 = VX(6)
                X26 = VX(7)
                X27 = VX(8)
                X28 = VX(9)
                X29 = VX(10)
                X30 = VX(11)
                X31 = VX(12)
                X32 = VX(13)
                X33 = VX(14)
                X34 = VX(15)
                X35 = VX(16)
                X36 = VX(17)
                X37 = VX(18)
                X38 = VX(19)
                X39 = VX(20)
                X40 = VX(21)
                X41 = VX(22)
                X42 = VX(23)
                X43 = VX(24)
                X44 = VX(25)
                X45 = VX(26)
                X46 = VX(27)
                X47 = VX(28)
                X48 = VX(29)
                X49 = VX(30)
                X50 = VX(31)

                ' XVERTICE and the other per-point arrays must have room for index XNPT - 1.
                XVERTICE(I) = X21
                XPONTO(I) = X22
                XDISTANCIA(I) = X23
                XRAIO(I) = X23A
                XCOMP(I) = X23B
                XAZIMUTE(I) = X24
                XCOORDX(I) = X25
                XCOORDY(I) = X26
                ' The azimuth just read is immediately replaced by FAZMT(I), which is called only
                ' after XCOORDX(I) and XCOORDY(I) are set for this index.
                XAZIMUTE(I) = FAZMT(I)
                XSITUACAO(I) = X27
                XCONFRONTA(I) = X28

                XFESCALA(I) = X29

                XLATITUDE(I) = X30
                XLONGITUDE(I) = X31

                XLATDEC(I) = X32
                XLONDEC(I) = X33

                XCOORDZ(I) = X34
                XSGX(I) = X35
                XSGY(I) = X36
                XSGZ(I) = X37
                XDADOSPDF(I) = X38
                XHANDLE(I) = X39

                XCOORDTLX(I) = X40
                XCOORDTLY(I) = X41
                XCOORDTLZ(I) = X42

                XDISTUTM(I) = X43
                XDISTTL(I) = X44
                XAZMUTM(I) = X45
                XAZMTL(I) = X46

                XMETPOS(I) = X47
                XTIPLIM(I) = X48
                XCNS(I) = X49
                XMATR(I) = X50
            Next
        End If

        ' In the other layout each field has its own value, named by the field prefix plus the
        ' index; "X25" & 3 gives "X253" for point 3's XCOORDX, and missing fields become "".
        If XNPT > 0 And X00 <> "*" Then
            For I = 0 To XNPT - 1
                XVERTICE(I) = K_MEMREG.GetValue("X21" & I, "").ToString
                XPONTO(I) = K_MEMREG.GetValue("X22" & I, "").ToString
                XDISTANCIA(I) = K_MEMREG.GetValue("X23" & I, "").ToString
                XRAIO(I) = K_MEMREG.GetValue("X23A" & I, "").ToString
                XCOMP(I) = K_MEMREG.GetValue("X23B" & I, "").ToString
                XAZIMUTE(I) = K_MEMREG.GetValue("X24" & I, "").ToString
                XCOORDX(I) = K_MEMREG.GetValue("X25" & I, "").ToString
                XCOORDY(I) = K_MEMREG.GetValue("X26" & I, "").ToString
                ' As in the packed layout, FAZMT(I) runs after this point's coordinates are
                ' loaded, and its result replaces the stored azimuth.
                XAZIMUTE(I) = FAZMT(I)
                XSITUACAO(I) = K_MEMREG.GetValue("X27" & I, "").ToString
                XCONFRONTA(I) = K_MEMREG.GetValue("X28" & I, "").ToString
                XFESCALA(I) = K_MEMREG.GetValue("X29" & I, "").ToString

                XLATITUDE(I) = K_MEMREG.GetValue("X30" & I, "").ToString
                XLONGITUDE(I) = K_MEMREG.GetValue("X31" & I, "").ToString

                XLATDEC(I) = K_MEMREG.GetValue("X32" & I, "").ToString
                XLONDEC(I) = K_MEMREG.GetValue("X33" & I, "").ToString

                XCOORDZ(I) = K_MEMREG.GetValue("X34" & I, "").ToString
                XSGX(I) = K_MEMREG.GetValue("X35" & I, "").ToString
                XSGY(I) = K_MEMREG.GetValue("X36" & I, "").ToString
                XSGZ(I) = K_MEMREG.GetValue("X37" & I, "").ToString
                XDADOSPDF(I) = K_MEMREG.GetValue("X38" & I, "").ToString
                XHANDLE(I) = K_MEMREG.GetValue("X39" & I, "").ToString
                XCOORDTLX(I) = K_MEMREG.GetValue("X40" & I, "").ToString
                XCOORDTLY(I) = K_MEMREG.GetValue("X41" & I, "").ToString
                XCOORDTLZ(I) = K_MEMREG.GetValue("X42" & I, "").ToString

                XDISTUTM(I) = K_MEMREG.GetValue("X43" & I, "").ToString
                XDISTTL(I) = K_MEMREG.GetValue("X44" & I, "").ToString
                XAZMUTM(I) = K_MEMREG.GetValue("X45" & I, "").ToString
                XAZMTL(I) = K_MEMREG.GetValue("X46" & I, "").ToString
                XMETPOS(I) = K_MEMREG.GetValue("X47" & I, "").ToString

                XTIPLIM(I) = K_MEMREG.GetValue("X48" & I, "").ToString
                XCNS(I) = K_MEMREG.GetValue("X49" & I, "").ToString
                XMATR(I) = K_MEMREG.GetValue("X50" & I, "").ToString
            Next
        End If

        ' Any exception from refreshing the point list is swallowed, so the remaining settings are
        ' still read.
        Try
            LBPONTOS_ATUALIZA()
        Catch
        End Try

        XPONTO1 = K_MEMREG.GetValue("X51", "").ToString
        XLONGIT = K_MEMREG.GetValue("X52", "").ToString
        XLATITU = K_MEMREG.GetValue("X53", "").ToString
        XFATORK = K_MEMREG.GetValue("X54", "").ToString
        XCONVER = K_MEMREG.GetValue("X55", "").ToString

        XDATUM = K_MEMREG.GetValue("X56", "").ToString
        ' IDATUM indexes XLDATUM and defaults to 3; the text read from X56 is then replaced by
        ' that list entry, so XDATUM and ComboBox7 always match.
        IDATUM = K_MEMREG.GetValue("X57", 3)
        Me.ComboBox7.Text = XLDATUM(IDATUM)
        XDATUM = XLDATUM(IDATUM)

        XFLAGC = K_MEMREG.GetValue("X58", "").ToString
        XFLAGV = K_MEMREG.GetValue("X59", "").ToString
        XFLAGIMP = K_MEMREG.GetValue("X60", "").ToString

        ' The five counts default to 0, 2, 3, 3 and 2 when missing, and are shown in ComboBox11 to
        ' ComboBox15 in the same order.
        NCDA = K_MEMREG.GetValue("X61", 0)
        NCDD = K_MEMREG.GetValue("X62", 2)
        NCDC = K_MEMREG.GetValue("X63", 3)
        NCDG = K_MEMREG.GetValue("X64", 3)
        NCDS = K_MEMREG.GetValue("X65", 2)

        Me.ComboBox11.Text = Me.NCDA
        Me.ComboBox12.Text = Me.NCDD
        Me.ComboBox13.Text = Me.NCDC
        Me.ComboBox14.Text = Me.NCDG
        Me.ComboBox15.Text = Me.NCDS


        Me.TXTRESPONSAVEL.Text = K_MEMREG.GetValue("X71", "").ToString
        Me.TXTTITULO.Text = K_MEMREG.GetValue("X72", "").ToString
        X73 = K_MEMREG.GetValue("X73", "").ToString
        ' X73 holds a council prefix followed by the number. "CFTA" is tested before "CFT" because
        ' "CFT" is also its prefix: "CFTA123" gives ComboBox2 "CFTA" and TXTCREA "123", while
        ' "CFT123" gives "CFT" and "123".
        If Mid(X73, 1, 4) = "CFTA" Then
            Me.TXTCREA.Text = Mid(X73, 5)
            Me.ComboBox2.Text = Mid(X73, 1, 4)
        ElseIf Mid(X73, 1, 3) = "CFT" Then
            Me.TXTCREA.Text = Mid(X73, 4)
            Me.ComboBox2.Text = Mid(X73, 1, 3)
        ElseIf Mid(X73, 1, 3) = "CRT" Then
            Me.TXTCREA.Text = Mid(X73, 4)
            Me.ComboBox2.Text = Mid(X73, 1, 3)
        Else
            ' Without one of the three prefixes the whole value goes to TXTCREA and ComboBox2
            ' shows "CREA"; for example, "5060" gives TXTCREA "5060".
            Me.TXTCREA.Text = X73
            Me.ComboBox2.Text = "CREA"
        End If

        Me.TXTART.Text = K_MEMREG.GetValue("X74", "").ToString

        ' Date, area and perimeter values are kept as the stored strings, with "" when absent.
        XDATA = K_MEMREG.GetValue("X81", "").ToString
        XAREAM2 = K_MEMREG.GetValue("X82", "").ToString
        XAREAHA = K_MEMREG.GetValue("X83", "").ToString
        XPERIMETRO = K_MEMREG.GetValue("X84", "").ToString

        XAREALOCM2 = K_MEMREG.GetValue("X85", "").ToString
        XAREALOCHA = K_MEMREG.GetValue("X86", "").ToString
        XPERILOCAL = K_MEMREG.GetValue("X87", "").ToString

        ' Closing here releases the handle opened at the start of the method.
        K_MEMREG.Close()

    End Sub
End Class

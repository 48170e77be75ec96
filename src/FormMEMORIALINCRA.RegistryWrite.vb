' Saves the memorial form's header fields, its vertex table and its totals to the current user's
' registry, under the subkey named by MEMREG, then closes the key. Header values come from text
' boxes and combo boxes. Each vertex is written either as one semicolon-joined record per index or
' as one registry value per field and index. For XTIPO 4, 5, 6, 9, 91 and 92 the geographic values
' are recomputed per vertex through shared fields: VUTMX and VUTMY must be set before
' CONVERTE_UTMGEO and CALCULA_CONVERGENCIA_FATORDEESCALA run, and those leave their results in
' VLA, VLO, VLADEC, VLODEC, VFATORESCALA and VCM. SUB_PERIMETRO runs before the totals are
' written, so X84 holds a freshly summed perimeter.
Imports System.Math
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Microsoft.Win32
Imports Autodesk.AutoCAD.Colors
Imports System.Data.OleDb
Imports System.Windows.Forms.ComboBox
Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes everything in one pass on the key opened at its start, and closes that key only at
    ''' the end, so any exception thrown partway leaves the key open and the values only partly
    ''' written.
    ''' </summary>
    Private Sub GR_VAR_REGX()
        ' OpenSubKey returns Nothing when the subkey does not exist, so the subkey named by MEMREG
        ' must already exist under HKEY_CURRENT_USER or the first SetValue fails.
        K_MEMREG = Registry.CurrentUser.OpenSubKey(MEMREG, RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_MEMREG.SetValue("VXTIPO", XTIPO, RegistryValueKind.DWord)
        K_MEMREG.SetValue("VXARQM", XARQM, RegistryValueKind.String)
        K_MEMREG.SetValue("VSXNFONTE", ComboBox8.Text, RegistryValueKind.String)
        ' Setting X00 to "*" here marks the packed vertex format, which selects the first vertex
        ' loop below; the marker is also stored so a reader can tell which layout was used.
        X00 = "*"
        K_MEMREG.SetValue("X00", X00, RegistryValueKind.String)
        K_MEMREG.SetValue("X01", TXTCODIGO.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X02", TXTIMOVEL.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X03", TXTPROPRIETARIO.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X04", TXTMUNICIPIO.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X05", TXTESTADO.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X06", TXTCOMARCA.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X07", TXTMATRICULA.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X08", TXTCERTIFICA.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X09", TXTCPFCNPJ.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X11", ComboBox4.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X12", ComboBox5.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X13", ComboBox6.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X14", ComboBox1.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X15", ComboBox3.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X17", TXTCNS.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X18", TXTCINCRA.Text, RegistryValueKind.String)
        '  FIM DAS VARIAVES ESCRITAS EM X00 A X19
        '  VARIAVEIS EM X20

        If XTIPO = 4 Or XTIPO = 5 Or XTIPO = 6 Or XTIPO = 9 Or XTIPO = 91 Or XTIPO = 92 Then
            ' The local recalculation is attempted only when there are vertices, and any exception
            ' from it is swallowed, so the save goes on with whatever values the shared fields
            ' already hold.
            If XNPT > 0 Then
                Try
                    CALCULA_LOCAL()
                    CALCULA_LOCAL_SGL()
                Catch ex As Exception

                End Try
            End If
        End If
        ' X19 and X20 are stored as DWORDs before the vertex records, giving a reader the vertex
        ' count it needs to know how many indexed keys to read.
        K_MEMREG.SetValue("X19", XSGL, RegistryValueKind.DWord)
        K_MEMREG.SetValue("X20", XNPT, RegistryValueKind.DWord)
        ' Packed layout: one string per vertex under "X20" followed by the index, so vertex 0 goes
        ' to X200 and vertex 12 goes to X2012.
        If XNPT > 0 And X00 = "*" Then
            For I = 0 To XNPT - 1
                ' For tables of more than 500 vertices, each index is echoed through ed as a
                ' progress line.
                If XNPT > 500 Then
                    ed.WriteMessage(vbCrLf & (I + 1))
                End If
                X21 = XVERTICE(I)
                X22 = XPONTO(I)
                X23 = XDISTANCIA(I)
                X23A = XRAIO(I)
                X23B = XCOMP(I)
                X24 = XAZIMUTE(I)
                X25 = XCOORDX(I)
                X26 = XCOORDY(I)
                X27 = XSITUACAO(I)
                ' Semicolons in the confrontation text become colons because the semicolon
                ' separates the fields of the packed record.
                X28 = XCONFRONTA(I).Replace(";", ":")
                ' For these types the stored latitude, longitude and scale factor are not used;
                ' they are recalculated from the vertex's X and Y coordinates.
                If XTIPO = 4 Or XTIPO = 5 Or XTIPO = 6 Or XTIPO = 9 Or XTIPO = 91 Or XTIPO = 92 Then
                    VUTMX = XCOORDX(I)
                    VUTMY = XCOORDY(I)
                    CONVERTE_UTMGEO()
                    CALCULA_CONVERGENCIA_FATORDEESCALA()
                    ' The results for the first vertex are kept apart and later saved as X51 to
                    ' X55.
                    If I = 0 Then
                        XPONTO1 = XPONTO(I)
                        XLONGIT = VLO
                        XLATITU = VLA
                        XFATORK = VFATORESCALA
                        XCONVER = VCM
                    End If
                    X29 = VFATORESCALA
                    X30 = VLA
                    X31 = VLO
                    X32 = VLADEC
                    X33 = VLODEC
                Else
                    X29 = XFESCALA(I)
                    X30 = XLATITUDE(I)
                    X31 = XLONGITUDE(I)
                    X32 = XLATDEC(I)
                    X33 = XLONDEC(I)
                End If
                X34 = XCOORDZ(I)
                X35 = XSGX(I)
                X36 = XSGY(I)
                X37 = XSGZ(I)
                ' A Nothing entry is replaced by an empty string, both in the array itself and in
                ' the value that is saved.
                If IsNothing(XDADOSPDF(I)) Then
                    XDADOSPDF(I) = ""
                End If
                X38 = XDADOSPDF(I)
                If IsNothing(XHANDLE(I)) Then
                    XHANDLE(I) = ""
                End If
                X39 = XHANDLE(I)
                X40 = XCOORDTLX(I)
                X41 = XCOORDTLY(I)
                X42 = XCOORDTLZ(I)
                X43 = XDISTUTM(I)
                X44 = XDISTTL(I)
                X45 = XAZMUTM(I)
                X46 = XAZMTL(I)
                X47 = XMETPOS(I)
                X48 = XTIPLIM(I)
                X49 = XCNS(I)
                X50 = XMATR(I)
                Dim X20 As String
                ' Builds 32 fields in a fixed order, X21 to X50 with X23A and X23B after X23, each
                ' followed by a semicolon and the record closed by ";*"; any reader must split in
                ' this same order.
                X20 = X21 & ";" & X22 & ";" & X23 & ";" & X23A & ";" & X23B & ";" & X24 & ";" & X25 & ";" & X26 & ";" & X27 & ";" & X28 & ";" & X29 & ";" & X30 & ";"
                X20 = X20 & X31 & ";" & X32 & ";" & X33 & ";" & X34 & ";" & X35 & ";" & X36 & ";" & X37 & ";" & X38 & ";" & X39 & ";" & X40 & ";"
                X20 = X20 & X41 & ";" & X42 & ";" & X43 & ";" & X44 & ";" & X45 & ";" & X46 & ";" & X47 & ";" & X48 & ";" & X49 & ";" & X50 & ";*"
                ' Each record is written as a registry string value under its indexed name.
                K_MEMREG.SetValue("X20" & I, X20, RegistryValueKind.String)
            Next I
        End If
        ' Field-per-key layout, used when X00 is not "*": every field gets its own value named by
        ' its code plus the index, for example X250 for XCOORDX(0); confrontation text is stored
        ' without replacing its semicolons.
        If XNPT > 0 And X00 <> "*" Then
            For I = 0 To XNPT - 1
                If XNPT > 500 Then
                    ed.WriteMessage(vbCrLf & "GR-REG>>> " & I & "-" & X22)
                End If
                K_MEMREG.SetValue("X21" & I, XVERTICE(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X22" & I, XPONTO(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X23" & I, XDISTANCIA(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X23A" & I, XRAIO(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X23B" & I, XCOMP(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X24" & I, XAZIMUTE(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X25" & I, XCOORDX(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X26" & I, XCOORDY(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X27" & I, XSITUACAO(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X28" & I, XCONFRONTA(I), RegistryValueKind.String)
                ' Same geographic recalculation and first-vertex capture as in the packed loop,
                ' but each result goes to its own key.
                If XTIPO = 4 Or XTIPO = 5 Or XTIPO = 6 Or XTIPO = 9 Or XTIPO = 91 Or XTIPO = 92 Then
                    VUTMX = XCOORDX(I)
                    VUTMY = XCOORDY(I)
                    CONVERTE_UTMGEO()
                    CALCULA_CONVERGENCIA_FATORDEESCALA()
                    If I = 0 Then
                        XPONTO1 = XPONTO(I)
                        XLONGIT = VLO
                        XLATITU = VLA
                        XFATORK = VFATORESCALA
                        XCONVER = VCM
                    End If
                    K_MEMREG.SetValue("X29" & I, VFATORESCALA, RegistryValueKind.String)
                    K_MEMREG.SetValue("X30" & I, VLA, RegistryValueKind.String)
                    K_MEMREG.SetValue("X31" & I, VLO, RegistryValueKind.String)
                    K_MEMREG.SetValue("X32" & I, VLADEC, RegistryValueKind.String)
                    K_MEMREG.SetValue("X33" & I, VLODEC, RegistryValueKind.String)
                Else
                    K_MEMREG.SetValue("X29" & I, XFESCALA(I), RegistryValueKind.String)
                    K_MEMREG.SetValue("X30" & I, XLATITUDE(I), RegistryValueKind.String)
                    K_MEMREG.SetValue("X31" & I, XLONGITUDE(I), RegistryValueKind.String)
                    K_MEMREG.SetValue("X32" & I, XLATDEC(I), RegistryValueKind.String)
                    K_MEMREG.SetValue("X33" & I, XLONDEC(I), RegistryValueKind.String)
                End If
                K_MEMREG.SetValue("X34" & I, XCOORDZ(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X35" & I, XSGX(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X36" & I, XSGY(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X37" & I, XSGZ(I), RegistryValueKind.String)
                ' RegistryKey.SetValue rejects a Nothing value, so the PDF data and the handle are
                ' set to empty strings before they are written.
                If IsNothing(XDADOSPDF(I)) Then
                    XDADOSPDF(I) = ""
                End If
                K_MEMREG.SetValue("X38" & I, XDADOSPDF(I), RegistryValueKind.String)
                If IsNothing(XHANDLE(I)) Then
                    XHANDLE(I) = ""
                End If
                K_MEMREG.SetValue("X39" & I, XHANDLE(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X40" & I, XCOORDTLX(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X41" & I, XCOORDTLY(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X42" & I, XCOORDTLZ(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X43" & I, XDISTUTM(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X44" & I, XDISTTL(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X45" & I, XAZMUTM(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X46" & I, XAZMTL(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X47" & I, XMETPOS(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X48" & I, XTIPLIM(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X49" & I, XCNS(I), RegistryValueKind.String)
                K_MEMREG.SetValue("X50" & I, XMATR(I), RegistryValueKind.String)
            Next I
        End If
        '  FIM DAS VARIAVES ESCRITAS EM X20
        '  INICIO DAS VARIAVES ESCRITAS EM X51
        SUB_PERIMETRO()
        ' X51 to X55 come from the first vertex when the type is geographic; for other types they
        ' keep whatever values these fields already held.
        K_MEMREG.SetValue("X51", XPONTO1, RegistryValueKind.String)
        K_MEMREG.SetValue("X52", XLONGIT, RegistryValueKind.String)
        K_MEMREG.SetValue("X53", XLATITU, RegistryValueKind.String)
        K_MEMREG.SetValue("X54", XFATORK, RegistryValueKind.String)
        K_MEMREG.SetValue("X55", XCONVER, RegistryValueKind.String)
        K_MEMREG.SetValue("X56", XDATUM, RegistryValueKind.String)
        ' Val turns the datum text into a number so that it can be stored as a DWORD.
        K_MEMREG.SetValue("X57", Val(IDATUM), RegistryValueKind.DWord)
        K_MEMREG.SetValue("X58", XFLAGC, RegistryValueKind.String)
        K_MEMREG.SetValue("X59", XFLAGV, RegistryValueKind.String)
        K_MEMREG.SetValue("X60", XFLAGIMP, RegistryValueKind.String)
        ' CInt needs numeric text in ComboBox11 to ComboBox15; text that cannot be converted
        ' throws before the key is closed.
        K_MEMREG.SetValue("X61", CInt(ComboBox11.Text), RegistryValueKind.DWord)
        K_MEMREG.SetValue("X62", CInt(ComboBox12.Text), RegistryValueKind.DWord)
        K_MEMREG.SetValue("X63", CInt(ComboBox13.Text), RegistryValueKind.DWord)
        K_MEMREG.SetValue("X64", CInt(ComboBox14.Text), RegistryValueKind.DWord)
        K_MEMREG.SetValue("X65", CInt(ComboBox15.Text), RegistryValueKind.DWord)
        K_MEMREG.SetValue("X71", TXTRESPONSAVEL.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X72", TXTTITULO.Text, RegistryValueKind.String)
        ' For CRT, CFT and CFTA the council prefix is joined to the registration number, so "CFT"
        ' and "12345" give "CFT12345". Any other choice stores only the number.
        Select Case ComboBox2.Text
            Case "CRT"
                X73 = ComboBox2.Text + TXTCREA.Text
            Case "CFT"
                X73 = ComboBox2.Text + TXTCREA.Text
            Case "CFTA"
                X73 = ComboBox2.Text + TXTCREA.Text
            Case Else
                X73 = TXTCREA.Text
        End Select
        K_MEMREG.SetValue("X73", X73, RegistryValueKind.String)
        K_MEMREG.SetValue("X74", TXTART.Text, RegistryValueKind.String)
        K_MEMREG.SetValue("X81", XDATA, RegistryValueKind.String)
        K_MEMREG.SetValue("X82", XAREAM2, RegistryValueKind.String)
        K_MEMREG.SetValue("X83", XAREAHA, RegistryValueKind.String)
        ' XPERIMETRO was just recomputed by SUB_PERIMETRO from the current distances.
        K_MEMREG.SetValue("X84", XPERIMETRO, RegistryValueKind.String)
        K_MEMREG.SetValue("X85", XAREALOCM2, RegistryValueKind.String)
        K_MEMREG.SetValue("X86", XAREALOCHA, RegistryValueKind.String)
        K_MEMREG.SetValue("X87", XPERILOCAL, RegistryValueKind.String)

        '  FIM DAS VARIAVES ESCRITAS EM X51
        K_MEMREG.Close()
    End Sub
    ''' <summary>
    ''' Adds up the vertex distances into XPERIMETRO, rounding each one to NCDD decimals first; when
    ''' XNPT is 0, XPERIMETRO is left unchanged.
    ''' </summary>
    Public Sub SUB_PERIMETRO()
        If XNPT > 0 Then
            Dim PERIMETRO As Double = 0
            For I = 0 To XNPT - 1
                ' Each term is rounded before it is added, so with NCDD = 2 the distances 10.456
                ' and 20.004 give 10.46 + 20.00 = 30.46, not 30.46 rounded from 30.460.
                PERIMETRO = PERIMETRO + FormatNumber(XDISTANCIA(I), NCDD)
            Next
            XPERIMETRO = PERIMETRO
        End If
    End Sub
End Class

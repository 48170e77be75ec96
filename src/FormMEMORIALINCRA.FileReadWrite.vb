' Loads and saves a property survey record for the form using VB file number 2. The file is
' line-oriented text: each line starts with a tag and a dash, and the value begins at character 4.
' LER_DADOSXVV expects file 2 to be open already, with its first line read into X00. It reads the
' remaining lines in a fixed order into form controls and shared per-vertex arrays, and supplies
' defaults when the optional tail is missing. GRAVAR_DADOSX leads to GRAVAR_DADOSX00, which writes
' XARQM from scratch. The writer puts each vertex on one semicolon-joined line; the reader takes
' eleven tagged lines per vertex.
Imports System.Data.OleDb
Imports System.Math
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form

#Region " LER_DADOSXVV "

    ''' <summary>
    ''' Reads strictly in sequence, so every line must be present and in this order up to tag 44; a
    ''' missing line shifts every later field. Tags 08-10 and 14-18 are not read, so the line after
    ''' 07 is taken as 11.
    ''' </summary>
    Private Sub LER_DADOSXVV()

        ' The caller has already consumed the first line into X00. Mid(...,4) drops the
        ' three-character "NN-" tag from each line.
        X01 = X00
        X02 = LineInput(2) '02-
        X03 = LineInput(2) '03-
        X04 = LineInput(2) '04-
        X05 = LineInput(2) '05-
        X06 = LineInput(2) '06-
        X07 = LineInput(2) '07-

        TXTCODIGO.Text = Mid(X01, 4)
        TXTIMOVEL.Text = Mid(X02, 4)
        TXTPROPRIETARIO.Text = Mid(X03, 4)
        TXTMUNICIPIO.Text = Mid(X04, 4)
        TXTESTADO.Text = Mid(X05, 4)
        TXTCOMARCA.Text = Mid(X06, 4)
        TXTMATRICULA.Text = Mid(X07, 4)

        X11 = LineInput(2) '11-
        X12 = LineInput(2) '12-
        X13 = LineInput(2) '13-

        ComboBox4.Text = Mid(X11, 4)
        ComboBox5.Text = Mid(X12, 4)
        ComboBox6.Text = Mid(X13, 4)

        ' ler sigla do estado

        X19 = LineInput(2) '19-
        XSGL = Mid(X19, 4)
        X20 = LineInput(2) '20-
        XNPT = Mid(X20, 4)

        ' With zero or no vertices, the per-vertex block and the list refresh are skipped and the
        ' next line is taken as tag 41.
        If XNPT > 0 Then

            For I = 0 To XNPT - 1
                X21 = LineInput(2) '21-
                X22 = LineInput(2) '22-
                X23 = LineInput(2) '23-
                X24 = LineInput(2) '24-
                X25 = LineInput(2) '25-
                X26 = LineInput(2) '26-
                X27 = LineInput(2) '27-
                X28 = LineInput(2) '28-
                X29 = LineInput(2) '29-
                X30 = LineInput(2) '30-
                X31 = LineInput(2) '31-

                XVERTICE(I) = Mid(X21, 4)
                XPONTO(I) = Mid(X22, 4)
                XDISTANCIA(I) = Mid(X23, 4, 17)
                XRAIO(I) = Mid(X23, 21)
                XAZIMUTE(I) = Mid(X24, 4)
                XCOORDX(I) = Mid(X25, 4)
                XCOORDY(I) = Mid(X26, 4)
                XSITUACAO(I) = Mid(X27, 4)
                XCONFRONTA(I) = Mid(X28, 4)
                XFESCALA(I) = Mid(X29, 4)
                XLATITUDE(I) = Mid(X30, 4)
                XLONGITUDE(I) = Mid(X31, 4)
            Next I
            Try
                ' Any error while refreshing the point list is swallowed, so loading still
                ' continues with the area fields.
                LBPONTOS_ATUALIZA()
            Catch
            End Try
        End If

        X41 = LineInput(2) '41-
        X42 = LineInput(2) '42-
        X43 = LineInput(2) '43-
        X44 = LineInput(2) '44-

        XDATA = Mid(X41, 4)
        XAREAM2 = Mid(X42, 4)
        XAREAHA = Mid(X43, 4)
        XPERIMETRO = Mid(X44, 4)

        ' Files that end after tag 44 get the Else defaults below. Otherwise tags 51-55 must
        ' exist, while each of 56-74 is read only if present.
        If EOF(2) = False Then

            X51 = LineInput(2) '51-
            X52 = LineInput(2) '52-
            X53 = LineInput(2) '53-
            X54 = LineInput(2) '54-
            X55 = LineInput(2) '55-

            If EOF(2) = False Then
                X56 = LineInput(2) '56-
            Else
                ' Each fallback keeps the "NN-" prefix so that the Mid(...,4) extraction below
                ' works unchanged. "57-0" gives IDATUM 0 and "60-2" gives NCDD 2.
                X56 = "56-"
            End If
            If EOF(2) = False Then
                X57 = LineInput(2) '57-
            Else
                X57 = "57-0"
            End If
            If EOF(2) = False Then
                X58 = LineInput(2) '58-
            Else
                X58 = "58-"
            End If
            If EOF(2) = False Then
                X59 = LineInput(2) '59-
            Else
                X59 = "59-"
            End If

            If EOF(2) = False Then
                X60 = LineInput(2) '60-
            Else
                X60 = "60-2"
            End If
            If EOF(2) = False Then
                X61 = LineInput(2) '61-
            Else
                X61 = "61-2 0"
            End If

            If EOF(2) = False Then
                X71 = LineInput(2) '71-
            Else
                X71 = "71-"
            End If
            If EOF(2) = False Then
                X72 = LineInput(2) '72-
            Else
                X72 = "72-"
            End If
            If EOF(2) = False Then
                X73 = LineInput(2) '73-
            Else
                X73 = "73-"
            End If
            If EOF(2) = False Then
                X74 = LineInput(2) '74-
            Else
                X74 = "74-"
            End If

            XPONTO1 = Mid(X51, 4)
            XLONGIT = Mid(X52, 4)
            XLATITU = Mid(X53, 4)
            XFATORK = Mid(X54, 4)
            XCONVER = Mid(X55, 4)
            XDATUM = Mid(X56, 4)
            IDATUM = Mid(X57, 4)
            XFLAGC = Mid(X58, 4)
            XFLAGV = Mid(X59, 4)

            NCDD = Mid(X60, 4)
            NCDC = Mid(X61, 4, 1)
            If Mid(X61, 6, 1) = "" Then
                NCDA = 0
            Else
                NCDA = Mid(X61, 6, 1)
            End If
            TXTRESPONSAVEL.Text = Mid(X71, 4)
            TXTTITULO.Text = Mid(X72, 4)

            X73 = Mid(X73, 4)
            ' "CFTA" must be tested before "CFT", or "CFTA123" would match "CFT" and leave "A123"
            ' as the registration. Example: "73-CFTA123" sets ComboBox2 to "CFTA" and TXTCREA to
            ' "123". Any other value is shown whole, with ComboBox2 set to "CREA".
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

            TXTCREA.Text = X73
            TXTART.Text = Mid(X74, 4)

        Else
            ' NCDG and NCDS are reset only in this branch; when the file has a tail, they keep
            ' whatever values they held before the load. XFLAGC and XFLAGV are not touched here.
            XPONTO1 = ""
            XLONGIT = ""
            XLATITU = ""
            XFATORK = ""
            XCONVER = ""
            XDATUM = ""
            IDATUM = 0
            NCDA = 0
            NCDD = 2
            NCDC = 3
            NCDG = 3
            NCDS = 3
            TXTRESPONSAVEL.Text = ""
            TXTTITULO.Text = ""
            TXTCREA.Text = ""
            TXTART.Text = ""

        End If

        ' IDATUM and the NCD* values index the XL* lookup lists, so a value outside a list's range
        ' raises an error here. NCDA is offset by one, so NCDA 0 shows XLNCDA(1).
        ComboBox7.Text = XLDATUM(IDATUM)
        XDATUM = XLDATUM(IDATUM)
        ComboBox11.Text = XLNCDA(NCDA + 1)
        ComboBox12.Text = XLNCDD(NCDD)
        ComboBox13.Text = XLNCDC(NCDC)
        ComboBox14.Text = XLNCDG(NCDG)
        ComboBox15.Text = XLNCDS(NCDS)

    End Sub
#End Region

#Region "GRAVAR DADOSX"

    Private Sub GRAVAR_DADOSX()

        ' X00 is set to "*" right before the test, so the call goes to GRAVAR_DADOSX00.
        X00 = "*"
        If X00 = "*" Then GRAVAR_DADOSX00() Else GRAVAR_DADOSXXX()

    End Sub

    Private Sub GRAVAR_DADOSX00()
        ' OpenMode.Output creates or overwrites XARQM, so the previous file contents are replaced
        ' entirely.
        FileOpen(2, XARQM, OpenMode.Output, OpenAccess.Write)

        PrintLine(2, "00**INCRA")
        PrintLine(2, "01-" + TXTCODIGO.Text)
        PrintLine(2, "02-" + TXTIMOVEL.Text)
        PrintLine(2, "03-" + TXTPROPRIETARIO.Text)
        PrintLine(2, "04-" + TXTMUNICIPIO.Text)
        PrintLine(2, "05-" + TXTESTADO.Text)
        PrintLine(2, "06-" + TXTCOMARCA.Text)
        PrintLine(2, "07-" + TXTMATRICULA.Text)
        PrintLine(2, "08-" + TXTCERTIFICA.Text)
        PrintLine(2, "09-" + TXTCPFCNPJ.Text)
        PrintLine(2, "10-")
        PrintLine(2, "11-" + ComboBox4.Text)
        PrintLine(2, "12-" + ComboBox5.Text)
        PrintLine(2, "13-" + ComboBox6.Text)
        PrintLine(2, "14-" + ComboBox1.Text)
        PrintLine(2, "15-" + ComboBox3.Text)
        PrintLine(2, "16-")
        PrintLine(2, "17-" + TXTCNS.Text)
        PrintLine(2, "18-" + TXTCINCRA.Text)
        PrintLine(2, "19-" & XSGL)
        PrintLine(2, "20-" & XNPT)

        ' Each variable holds one tagged field of the current vertex. The names do not match the
        ' tags they carry; for example, UTM_X0 holds tag 31, the longitude.
        Dim N0, U0, D0, D0A, RM0, A0, X0, Y0, K0, C0, E0, N00, UTM_X0, UTM_Y0, VT0, LA0, LO0, Z0, SGX0, SGY0, SGZ0, A2X0, A2Y0, A2Z0, VTL0, TLX0, TLY0, TLZ0, DTM0, DTL0, AZ0, AZ02, Pos0 As String

        If XNPT > 0 Then

            For I = 0 To XNPT - 1
                N0 = "21-" + XVERTICE(I)
                U0 = "22-" + XPONTO(I)
                D0 = "23-" + XDISTANCIA(I)
                D0A = "23A-" + XRAIO(I)
                RM0 = "23B-" + XCOMP(I)
                A0 = "24-" + XAZIMUTE(I)
                X0 = "25-" + XCOORDX(I)
                Y0 = "26-" + XCOORDY(I)
                K0 = "27-" + XSITUACAO(I)
                ' The record line is split on ";", so semicolons inside the confronting text are
                ' replaced by ":" to keep the field count fixed.
                C0 = "28-" + XCONFRONTA(I).Replace(";", ":")

                ' For these XTIPO values, geographic data is recomputed from the UTM coordinates
                ' rather than taken from the stored arrays. VUTMX and VUTMY feed CONVERTE_UTMGEO,
                ' and the results are read back from VLA, VLO, VLADEC, VLODEC, VFATORESCALA and
                ' VCM.
                If XTIPO = 4 Or XTIPO = 5 Or XTIPO = 6 Or XTIPO = 9 Or XTIPO = 91 Or XTIPO = 92 Then

                    VUTMX = XCOORDX(I)
                    VUTMY = XCOORDY(I)
                    CONVERTE_UTMGEO()
                    CALCULA_CONVERGENCIA_FATORDEESCALA()
                    ' The first vertex's recomputed values become the reference point written
                    ' later as tags 51-55.
                    If I = 0 Then
                        CALCULA_CONVERGENCIA_FATORDEESCALA()

                        XPONTO1 = XPONTO(I)
                        XLONGIT = VLO
                        XLATITU = VLA
                        XFATORK = VFATORESCALA
                        XCONVER = VCM
                    End If

                    E0 = "29-" + VFATORESCALA
                    N00 = "30-" + VLA
                    UTM_X0 = "31-" + VLO
                    UTM_Y0 = "32-" + VLADEC
                    VT0 = "33-" + VLODEC

                Else
                    E0 = "29-" + XFESCALA(I)
                    N00 = "30-" + XLATITUDE(I)
                    UTM_X0 = "31-" + XLONGITUDE(I)
                    UTM_Y0 = "32-" + XLATDEC(I)
                    VT0 = "33-" + XLONDEC(I)
                End If

                LA0 = "34-" + XCOORDZ(I)
                LO0 = "35-" + XSGX(I)
                Z0 = "36-" + XSGY(I)
                SGX0 = "37-" + XSGZ(I)
                SGY0 = "38-" + ""
                SGZ0 = "39-" + ""
                A2X0 = "40-" + XCOORDTLX(I)
                A2Y0 = "41-" + XCOORDTLY(I)
                A2Z0 = "42-" + XCOORDTLZ(I)
                VTL0 = "43-" + XDISTUTM(I)
                TLX0 = "44-" + XDISTTL(I)
                TLY0 = "45-" + XAZMUTM(I)
                TLZ0 = "46-" + XAZMTL(I)
                DTM0 = "47-" + XMETPOS(I)
                DTL0 = "48-" + XTIPLIM(I)
                AZ0 = "49-" + XCNS(I)
                AZ02 = "50-" + XMATR(I)

                ' Each vertex line starts with "20" followed by the index and ends with ";*".
                ' Vertex 3 gives "203;21-...", and vertex 10 gives "2010;21-...". Tags 38 and 39
                ' are written empty.
                Pos0 = "20" & I & ";" & N0 & ";" & U0 & ";" & D0 & ";" & D0A & ";" & RM0 & ";" & A0 & ";" & X0 & ";" & Y0 & ";" & K0 & ";" & C0 & ";" & E0 & ";" & N00 & ";"
                Pos0 = Pos0 & UTM_X0 & ";" & UTM_Y0 & ";" & VT0 & ";" & LA0 & ";" & LO0 & ";" & Z0 & ";" & SGX0 & ";" & SGY0 & ";" & SGZ0 & ";" & A2X0 & ";"
                Pos0 = Pos0 & A2Y0 & ";" & A2Z0 & ";" & VTL0 & ";" & TLX0 & ";" & TLY0 & ";" & TLZ0 & ";" & DTM0 & ";" & DTL0 & ";" & AZ0 & ";" & AZ02 & ";*"

                PrintLine(2, Pos0)
            Next I

        End If

        PrintLine(2, "51-" + XPONTO1)
        PrintLine(2, "52-" + XLONGIT)
        PrintLine(2, "53-" + XLATITU)
        PrintLine(2, "54-" + XFATORK)
        PrintLine(2, "55-" + XCONVER)
        PrintLine(2, "56-" + XDATUM)
        ' Val writes these settings as plain numbers; empty tags 60 and 66-70 keep their slots in
        ' the layout.
        PrintLine(2, "57-" & Val(IDATUM))
        PrintLine(2, "58-" + XFLAGC)
        PrintLine(2, "59-" + XFLAGV)
        PrintLine(2, "60-")
        PrintLine(2, "61-" & Val(NCDA))
        PrintLine(2, "62-" & Val(NCDD))
        PrintLine(2, "63-" & Val(NCDC))
        PrintLine(2, "64-" & Val(NCDG))
        PrintLine(2, "65-" & Val(NCDS))
        PrintLine(2, "66-")
        PrintLine(2, "67-")
        PrintLine(2, "68-")
        PrintLine(2, "69-")
        PrintLine(2, "70-")
        PrintLine(2, "71-" + TXTRESPONSAVEL.Text)
        PrintLine(2, "72-" + TXTTITULO.Text)

        ' CRT, CFT and CFTA are stored as a prefix glued to the registration number, which the
        ' reader splits apart again. Any other council writes only the number, which reads back as
        ' "CREA".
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

        PrintLine(2, "73-" + X73)
        PrintLine(2, "74-" + TXTART.Text)
        PrintLine(2, "75-")
        PrintLine(2, "76-")
        PrintLine(2, "77-")
        PrintLine(2, "78-")
        PrintLine(2, "79-")
        PrintLine(2, "80-")
        ' Dates, areas and perimeter are written under tags 81-87 here, while LER_DADOSXVV takes
        ' them from the lines tagged 41-44.
        PrintLine(2, "81-" + XDATA)
        PrintLine(2, "82-" + XAREAM2)
        PrintLine(2, "83-" + XAREAHA)
        PrintLine(2, "84-" + XPERIMETRO)
        PrintLine(2, "85-" + XAREALOCM2)
        PrintLine(2, "86-" + XAREALOCHA)
        PrintLine(2, "87-" + XPERILOCAL)
        PrintLine(2, "88-")
        PrintLine(2, "89-")
        PrintLine(2, "90-")
        ' The file is closed before the confirmation message, so XARQM is complete on disk by the
        ' time the user sees it.
        FileClose(2)
        MsgBox(XARQM & " " & "GRAVADADOS COM SUCESSO!", , )

    End Sub

#End Region

End Class

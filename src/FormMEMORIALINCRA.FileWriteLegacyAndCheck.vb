' Saves and checks the data of a land-survey descriptive record held in this form. GRAVAR_DADOSXXX
' writes the text boxes, combo boxes and the shared per-vertex arrays to the file named by XARQM
' as one "NN-value" line per tag. Where the XTIPO code requires it, it also derives geographic
' values for each vertex. VERIFICADADOSX checks the required fields in a fixed order. It clears
' XFLAGVERIFICA only when every one of them is filled, so a caller can test that flag before
' saving.
Imports System.IO.StreamReader
Imports System.IO.StreamWriter
Imports System.IO.Directory

Imports System
Imports System.String
Imports System.Math
Imports System.Timers.Timer

Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Tags 00 to 20 and 51 to 90 are written once, and tags 21 to 50 repeat once per vertex. A
    ''' reader must take its line order from tag 20.
    ''' </summary>
    Private Sub GRAVAR_DADOSXXX()

        ' OpenMode.Output creates the file or overwrites it. File number 2 stays in use until the
        ' FileClose below, and every PrintLine in between targets it.
        FileOpen(2, XARQM, OpenMode.Output, OpenAccess.[Write], OpenShare.[Default], -1)
        PrintLine(2, "00**")
        PrintLine(2, "01-" & TXTCODIGO.Text)
        PrintLine(2, "02-" & TXTIMOVEL.Text)
        PrintLine(2, "03-" & TXTPROPRIETARIO.Text)
        PrintLine(2, "04-" & TXTMUNICIPIO.Text)
        PrintLine(2, "05-" & TXTESTADO.Text)
        PrintLine(2, "06-" & TXTCOMARCA.Text)
        PrintLine(2, "07-" & TXTMATRICULA.Text)
        PrintLine(2, "08-" & TXTCERTIFICA.Text)
        PrintLine(2, "09-" & TXTCPFCNPJ.Text)
        ' Tags that carry no value are still written, so each tag keeps its fixed position in the
        ' sequence.
        PrintLine(2, "10-")
        PrintLine(2, "11-" & ComboBox4.Text)
        PrintLine(2, "12-" & ComboBox5.Text)
        PrintLine(2, "13-" & ComboBox6.Text)
        PrintLine(2, "14-" & ComboBox1.Text)
        PrintLine(2, "15-" & ComboBox3.Text)
        PrintLine(2, "16-")
        PrintLine(2, "17-" & TXTCNS.Text)
        PrintLine(2, "18-" & TXTCINCRA.Text)
        PrintLine(2, "19-" & XSGL)
        ' XNPT is the vertex count. Each vertex adds exactly 30 lines (tags 21 to 50) in both
        ' branches below, so with XNPT = 3 the vertex section is 90 lines.
        PrintLine(2, "20-" & XNPT)

        If XNPT > 0 Then
            For I = 0 To XNPT - 1
                PrintLine(2, "21-" & XVERTICE(I))
                PrintLine(2, "22-" & XPONTO(I))
                ' The distance is padded to 17 characters and the radius follows it on the same
                ' line. For example, "12.5" gains 13 spaces, so the radius starts at the 18th
                ' character after "23-". PadRight does not truncate, so a longer distance runs
                ' straight into the radius.
                PrintLine(2, "23-" & XDISTANCIA(I).PadRight(17, " "c) & XRAIO(I))
                PrintLine(2, "24-" & XAZIMUTE(I))
                PrintLine(2, "25-" & XCOORDX(I))
                PrintLine(2, "26-" & XCOORDY(I))
                PrintLine(2, "27-" & XSITUACAO(I))
                PrintLine(2, "28-" & XCONFRONTA(I))
                ' For these XTIPO codes the geographic values are recomputed from the projected
                ' coordinates. They are passed in through VUTMX/VUTMY and read back from VLA, VLO,
                ' VLADEC, VLODEC and VFATORESCALA. Other codes write the stored per-vertex arrays
                ' instead.
                If XTIPO = 4 Or XTIPO = 5 Or XTIPO = 6 Or XTIPO = 9 Or XTIPO = 91 Or XTIPO = 92 Then
                    VUTMX = XCOORDX(I)
                    VUTMY = XCOORDY(I)
                    CONVERTE_UTMGEO()
                    CALCULA_CONVERGENCIA_FATORDEESCALA()
                    ' The first vertex's results are kept for tags 51 to 55, which are written
                    ' after the loop. In the other branch, and when XNPT is 0, those fields keep
                    ' whatever values they already held.
                    If I = 0 Then
                        CALCULA_CONVERGENCIA_FATORDEESCALA()
                        XPONTO1 = XPONTO(I)
                        XLONGIT = VLO
                        XLATITU = VLA
                        XFATORK = VFATORESCALA
                        XCONVER = VCM
                    End If
                    PrintLine(2, "29-" & VFATORESCALA)
                    PrintLine(2, "30-" & VLA)
                    PrintLine(2, "31-" & VLO)
                    PrintLine(2, "32-" & VLADEC)
                    PrintLine(2, "33-" & VLODEC)
                Else
                    PrintLine(2, "29-" & XFESCALA(I))
                    PrintLine(2, "30-" & XLATITUDE(I))
                    PrintLine(2, "31-" & XLONGITUDE(I))
                    PrintLine(2, "32-" & XLATDEC(I))
                    PrintLine(2, "33-" & XLONDEC(I))
                End If
                PrintLine(2, "34-" & XCOORDZ(I))
                PrintLine(2, "35-" & XSGX(I))
                PrintLine(2, "36-" & XSGY(I))
                PrintLine(2, "37-" & XSGZ(I))
                PrintLine(2, "38-")
                PrintLine(2, "39-")
                PrintLine(2, "40-" & XCOORDTLX(I))
                PrintLine(2, "41-" & XCOORDTLY(I))
                PrintLine(2, "42-" & XCOORDTLZ(I))
                PrintLine(2, "43-" & XDISTUTM(I))
                PrintLine(2, "44-" & XDISTTL(I))
                PrintLine(2, "45-" & XAZMUTM(I))
                PrintLine(2, "46-" & XAZMTL(I))
                PrintLine(2, "47-" & XMETPOS(I))
                PrintLine(2, "48-" & XTIPLIM(I))
                PrintLine(2, "49-" & XCNS(I))
                PrintLine(2, "50-" & XMATR(I))
            Next
        End If
        PrintLine(2, "51-" & XPONTO1)
        PrintLine(2, "52-" & XLONGIT)
        PrintLine(2, "53-" & XLATITU)
        PrintLine(2, "54-" & XFATORK)
        PrintLine(2, "55-" & XCONVER)
        PrintLine(2, "56-" & XDATUM)
        ' Val turns the text into a number, so non-numeric text is written as 0 and "3x" as 3.
        PrintLine(2, "57-" & Val(IDATUM))
        PrintLine(2, "58-" & XFLAGC)
        PrintLine(2, "59-" & XFLAGV)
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
        PrintLine(2, "71-" & TXTRESPONSAVEL.Text)
        PrintLine(2, "72-" & TXTTITULO.Text)
        PrintLine(2, "73-" & X73)
        PrintLine(2, "74-" & TXTART.Text)
        PrintLine(2, "75-")
        PrintLine(2, "76-")
        PrintLine(2, "77-")
        PrintLine(2, "78-")
        PrintLine(2, "79-")
        PrintLine(2, "80-")
        PrintLine(2, "81-" & XDATA)
        PrintLine(2, "82-" & XAREAM2)
        PrintLine(2, "83-" & XAREAHA)
        PrintLine(2, "84-" & XPERIMETRO)
        PrintLine(2, "85-" & XAREALOCM2)
        PrintLine(2, "86-" & XAREALOCHA)
        PrintLine(2, "87-" & XPERILOCAL)
        PrintLine(2, "88-")
        PrintLine(2, "89-")
        PrintLine(2, "90-")
        ' Closing flushes the written lines and frees file number 2, so the number can be used
        ' again.
        FileClose(2)

        MsgBox(XARQM & " GRAVADADOS COM SUCESSO!")

        Exit Sub

    End Sub

    ''' <summary>
    ''' The first empty field stops the check. It takes the focus and its message is shown, and
    ''' XFLAGVERIFICA is left unchanged.
    ''' </summary>
    Private Sub VERIFICADADOSX()

        If String.IsNullOrEmpty(TXTIMOVEL.Text) = True Then
            TXTIMOVEL.Focus()
            MsgBox("*** Informe o Imovel. ***")
            Exit Sub
        End If
        If String.IsNullOrEmpty(TXTPROPRIETARIO.Text) = True Then
            TXTPROPRIETARIO.Focus()
            MsgBox("*** Informe o Proprietario. ***")
            Exit Sub
        End If
        If String.IsNullOrEmpty(TXTMUNICIPIO.Text) = True Then
            TXTMUNICIPIO.Focus()
            MsgBox("*** Informe o Municipio. ***")
            Exit Sub
        End If
        If String.IsNullOrEmpty(TXTESTADO.Text) = True Then
            TXTESTADO.Focus()
            MsgBox("*** Informe o Estado. ***")
            Exit Sub
        End If
        If String.IsNullOrEmpty(TXTCOMARCA.Text) = True Then
            TXTCOMARCA.Focus()
            MsgBox("*** Informe a Gleba. ***")
            Exit Sub
        End If
        If String.IsNullOrEmpty(TXTMATRICULA.Text) = True Then
            TXTMATRICULA.Focus()
            MsgBox("*** Informe a Matricula. ***")
            Exit Sub
        End If
        If String.IsNullOrEmpty(ComboBox4.Text) = True Then
            ComboBox4.Focus()
            MsgBox("*** Selecione um MERIDIANO. ***")
            Exit Sub
        End If
        If String.IsNullOrEmpty(ComboBox3.Text) = True Then
            ComboBox3.Focus()
            MsgBox("*** Selecione um HEMISFERIO. ***")
            Exit Sub
        End If
        If String.IsNullOrEmpty(ComboBox5.Text) = True Then
            ComboBox5.Focus()
            MsgBox("*** Selecione uma ESCALA. ***")
            Exit Sub
        End If
        If String.IsNullOrEmpty(ComboBox6.Text) = True Then
            ComboBox6.Focus()
            MsgBox("*** Selecione um FORMATO. ***")
            Exit Sub
        End If
        If String.IsNullOrEmpty(ComboBox7.Text) = True Then
            ComboBox7.Focus()
            MsgBox("*** Selecione um DATUM. ***")
            Exit Sub
        End If

        ' This is reached only when all eleven checks pass. It is the one place here that marks
        ' the data as verified.
        XFLAGVERIFICA = False
        Exit Sub

    End Sub

End Class

' Loads one saved record from file number 2 into this form, reading lines in a fixed order that
' must match how the record was written, because each LineInput moves the file forward. Every line
' carries a three-character label, such as "29-", that Mid(..., 4) strips. The header fills the
' text boxes and combos, then a counted block fills the per-point arrays and refreshes the point
' list. A trailing block sets the area, datum and precision values and the professional's
' registration, and it maps stored indexes onto the combo lists.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.IO.File
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.Colors
Imports System.Math
Partial Public Class FormMEMORIALINCRA
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Needs file number 2 already open for input and positioned at the start of a record.
    ''' LineInput raises an error if the file ends before the sequence does.
    ''' </summary>
    Private Sub LER_DADOSXXX()
        '=========================================================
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

        ' Position 4 onward is the value, so a line "29-1.5" yields "1.5".
        TXTCODIGO.Text = Mid(X01, 4)
        TXTIMOVEL.Text = Mid(X02, 4)
        TXTPROPRIETARIO.Text = Mid(X03, 4)
        TXTMUNICIPIO.Text = Mid(X04, 4)
        TXTESTADO.Text = Mid(X05, 4)
        TXTCOMARCA.Text = Mid(X06, 4)
        TXTMATRICULA.Text = Mid(X07, 4)
        TXTCERTIFICA.Text = Mid(X08, 4)
        TXTCPFCNPJ.Text = Mid(X09, 4)
        '
        X11 = LineInput(2) : X12 = LineInput(2)
        X13 = LineInput(2) : X14 = LineInput(2)
        X15 = LineInput(2) : X16 = LineInput(2)
        '
        ComboBox3.Text = Mid(X15, 4)
        ComboBox4.Text = Mid(X11, 4)
        ComboBox5.Text = Mid(X12, 4)
        ComboBox6.Text = Mid(X13, 4)
        ' An empty line leaves the point combo on the first entry of XLPONTO instead of a blank.
        If X14 = "" Then ComboBox1.Text = XLPONTO(0) Else ComboBox1.Text = Mid(X14, 4)

        X17 = LineInput(2) : X18 = LineInput(2)
        '
        TXTCNS.Text = Mid(X17, 4) 'CNS
        TXTCINCRA.Text = Mid(X18, 4)
        '
        X19 = LineInput(2)
        ' If the text cannot be converted to XSGL's type, XSGL falls back to 1 rather than
        ' aborting the load.
        Try
            XSGL = Mid(X19, 4)
        Catch
            XSGL = 1
        End Try
        '
        X20 = LineInput(2)
        ' A count of zero or less skips the whole per-point block, and the arrays keep their
        ' previous contents.
        XNPT = Mid(X20, 4) 'N de pontos
        If XNPT > 0 Then
            Dim NPTS As Integer
            ' The loop runs 0 to XNPT-1, so a count of 3 fills indexes 0, 1 and 2, and every
            ' X-array must hold at least XNPT entries.
            NPTS = XNPT - 1
            I = 0
            For I = 0 To NPTS
                X21 = LineInput(2)
                X22 = LineInput(2)
                X23 = LineInput(2)
                X24 = LineInput(2)
                X25 = LineInput(2)
                X26 = LineInput(2)
                X27 = LineInput(2)
                X28 = LineInput(2)
                X29 = LineInput(2)
                ' The adjoining-owner text can span several lines, and each extra line is appended
                ' to X28 with a space until a line labelled "29-" appears. For example, "28-North"
                ' followed by "road" gives "28-North road". Without such a line, the reading runs
                ' past the point block.
                Do While Mid(X29, 1, 3) <> "29-"
                    X28 = X28 & " " & X29
                    X29 = LineInput(2)
                Loop
                X30 = LineInput(2)
                X31 = LineInput(2)
                X32 = LineInput(2)
                X33 = LineInput(2)
                X34 = LineInput(2)
                X35 = LineInput(2)
                X36 = LineInput(2)
                X37 = LineInput(2)
                X38 = LineInput(2)
                X39 = LineInput(2)
                X40 = LineInput(2)
                X41 = LineInput(2)
                X42 = LineInput(2)
                X43 = LineInput(2)
                X44 = LineInput(2)
                X45 = LineInput(2)
                X46 = LineInput(2)
                X47 = LineInput(2)
                X48 = LineInput(2)
                X49 = LineInput(2)
                X50 = LineInput(2)
                '
                XVERTICE(I) = Mid(X21, 4)
                XPONTO(I) = Mid(X22, 4)
                ' X23 holds three fixed-width fields: characters 4 to 20, 21 to 40, and 41 onward.
                XDISTANCIA(I) = Mid(X23, 4, 17)
                XRAIO(I) = Mid(X23, 21, 20)
                XCOMP(I) = Mid(X23, 41)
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
            ' Errors from refreshing the point list are ignored so the rest of the record still
            ' loads.
            Try
                LBPONTOS_ATUALIZA()
            Catch
            End Try
        End If
        '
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
        '
        Dim TMP As String
        ' The first precision value takes up to two characters, and the others take one. Blank
        ' values default to 0, 2, 2, 3 and 3 in that order.
        TMP = Mid(X61, 4, 2)
        If TMP = "" Then TMP = "0"
        NCDA = TMP
        '
        TMP = Mid(X62, 4, 1)
        If TMP = "" Then TMP = "2"
        NCDD = TMP
        TMP = Mid(X63, 4, 1)
        If TMP = "" Then TMP = "2"
        NCDC = TMP
        TMP = Mid(X64, 4, 1)
        If TMP = "" Then TMP = "3"
        NCDG = TMP
        TMP = Mid(X65, 4, 1)
        If TMP = "" Then TMP = "3"
        NCDS = TMP

        TXTRESPONSAVEL.Text = Mid(X71, 4) 'Profissional Executor
        TXTTITULO.Text = Mid(X72, 4)


        '===========================================
        'ComboBox2
        '===========================================

        X73 = Mid(X73, 4)
        ' After its label, the text starts with a council code. "CFTA" is tested before "CFT"
        ' because "CFT" also matches it. Any other text counts as CREA and stays whole as the
        ' number, so "CFT12345" gives "CFT" and "12345".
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
        '===========================================
        TXTCREA.Text = X73 'REGCREA
        TXTART.Text = Mid(X74, 4) 'REGART
        ' IDATUM indexes XLDATUM, and XDATUM is replaced by the list entry instead of the text
        ' read from X56.
        ComboBox7.Text = XLDATUM(IDATUM)
        XDATUM = XLDATUM(IDATUM)

        ' NCDA is shifted by one, so a stored 0 selects XLNCDA(1). The other four indexes are used
        ' unchanged.
        ComboBox11.Text = XLNCDA(NCDA + 1)
        ComboBox12.Text = XLNCDD(NCDD)
        ComboBox13.Text = XLNCDC(NCDC)
        ComboBox14.Text = XLNCDG(NCDG)
        ComboBox15.Text = XLNCDS(NCDS)
        '
    End Sub
End Class

Imports System.Text

' SALVAR DADOS and ABRIR DADOS: the .MEM layouts and their readers.
Public Class FileTests

    ''' <summary>
    ''' Each call builds a new .MEM path in the temp folder from a fresh GUID, so tests never share
    ''' a file. With no lines it only returns the path and creates nothing, which is what SALVAR
    ''' needs as its target.
    ''' </summary>
    Private Shared Function NewFile(Optional ByVal lines As IEnumerable(Of String) = Nothing) As String
        Dim p As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".MEM")
        If lines IsNot Nothing Then IO.File.WriteAllLines(p, lines)
        Return p
    End Function

    ' Opens the file in a dialog that starts from an empty registry but for the given values.
    Private Shared Sub Open(ByVal path As String, ByVal check As Action(Of FormMEMORIALINCRA), ParamArray values() As Object)
        ' Reset empties the registry before writing the given values, so after ABRIR every field
        ' comes either from the file or from these values. FileToPick makes the file dialog take
        ' this path instead of cancelling.
        Reset(values)
        FileToPick = path
        Run(Sub(f)
                ' check runs in the same action, right after the click and before Run closes the
                ' dialog, so it sees the fields that ABRIR has just filled.
                f.CMDABRIRDADOS.PerformClick()
                check(f)
            End Sub)
    End Sub

    ''' <summary>
    ''' One case per council choice checks that the council combo and the registration number are
    ''' saved and restored as two separate values.
    ''' </summary>
    <Theory>
    <InlineData("CREA", "5060123")>
    <InlineData("CRT", "777")>
    <InlineData("CFT", "12345")>
    <InlineData("CFTA", "98765")>
    Public Sub SalvarWritesTheIncraLayoutAndAbrirFillsEveryFieldAndThePointsAgain(ByVal council As String, ByVal number As String)
        Dim path As String = NewFile()
        ' The extra values fill the optional fields, such as certificate, CPF/CNPJ, scale, format,
        ' point type and the responsible person's data, so the read-back can check each one.
        Reset(Survey("X08", "CERT-1", "X09", "123.456.789-00", "X12", "5000", "X13", "A3", "X14", "V-Vertice", "X17", "CNS9", "X18", "INCRA7",
                     "X57", 2, "X62", 3, "X71", "Maria Souza", "X72", "Eng. Agrimensor", "X74", "ART-55"))
        FileToPick = path
        Run(Sub(f)
                f.ComboBox2.Text = council
                f.TXTCREA.Text = number
                CType(f.Controls("RB2"), RadioButton).Checked = True
                f.CMDSALVARDADOS.PerformClick()
            End Sub)
        ' The success notice is the only message box shown, and its text begins with the full
        ' path.
        Assert.Equal({path & " GRAVADADOS COM SUCESSO!"}, Messages)
        Dim lines() As String = IO.File.ReadAllLines(path, Encoding.Default)
        Assert.Equal("00**INCRA", lines(0))
        ' The file has 21 lines up to the one tagged 20, then one line per vertex (5), then 40
        ' lines tagged 51 to 90; an added or dropped line in the writer fails here.
        Assert.Equal(21 + 5 + 40, lines.Length)
        Assert.Equal("19-2", lines(19))
        Assert.StartsWith("201;21-2;22-ABC-M-0002;23-100.004;", lines(22))
        Open(path,
             Sub(f)
                 Assert.Equal({"ABC", "Fazenda Boa Vista", "Jose da Silva", "Campinas", "SP", "Gleba 1", "12345", "CERT-1", "123.456.789-00", "CNS9", "INCRA7"},
                     {f.TXTCODIGO.Text, f.TXTIMOVEL.Text, f.TXTPROPRIETARIO.Text, f.TXTMUNICIPIO.Text, f.TXTESTADO.Text, f.TXTCOMARCA.Text,
                      f.TXTMATRICULA.Text, f.TXTCERTIFICA.Text, f.TXTCPFCNPJ.Text, f.TXTCNS.Text, f.TXTCINCRA.Text})
                 ' WGS-84 and 3 were never typed; they come back from the saved X57 2 and X62 3
                 ' through the file.
                 Assert.Equal({"45", "5000", "A3", "S", "V-Vertice", "WGS-84", "3"},
                     {f.ComboBox4.Text, f.ComboBox5.Text, f.ComboBox6.Text, f.ComboBox3.Text, f.ComboBox1.Text, f.ComboBox7.Text, f.ComboBox12.Text})
                 Assert.Equal({"Maria Souza", "Eng. Agrimensor", council, number, "ART-55"},
                     {f.TXTRESPONSAVEL.Text, f.TXTTITULO.Text, f.ComboBox2.Text, f.TXTCREA.Text, f.TXTART.Text})
                 Assert.Equal({False, True}, {CType(f.Controls("RB1"), RadioButton).Checked, CType(f.Controls("RB2"), RadioButton).Checked})
                 Assert.Equal(5, f.LBPONTOS.Items.Count)
                 ' The list shows the side with a decimal comma and the coordinates with thousands
                 ' dots. Vertex 1 lies due north of vertex 0 (N 7400000 to 7400100), so its
                 ' azimuth reads 360°00'00" rather than 0.
                 Assert.Contains("ABC-M-0002 | 100,004 | 360°00'00""| 300.000,000 |7.400.100,000", CStr(f.LBPONTOS.Items(1)))
             End Sub)
    End Sub

    ' The dialog restarted after a checked action (VXTIPO 4) recomputes the geodetic values.
    <Fact>
    Public Sub SalvarAfterACheckedActionWritesTheGeodeticValuesOfEveryVertex()
        Dim path As String = NewFile()
        Reset(Survey("VXTIPO", 4))
        FileToPick = path
        Run(Sub(f) f.CMDSALVARDADOS.PerformClick())
        Dim lines() As String = IO.File.ReadAllLines(path, Encoding.Default)
        Assert.Contains(";29-1.00009135;30-23°29'52,369"" S;31-46°57'30,842"" W;", lines(21))
        Assert.StartsWith("55-+0°46'51", lines(30))
    End Sub

    ''' <summary>
    ''' A file headed 00** without INCRA is read in the older layout: lines tagged 01 to 20, then 30
    ''' lines per vertex tagged 21 to 50, then lines tagged 51 to 90.
    ''' </summary>
    <Fact>
    Public Sub AbrirReadsTheOlder00LayoutJoiningAWrappedNeighbour()
        Dim l As New List(Of String) From {"00**"}
        For i As Integer = 1 To 20
            ' Index 0 of the array is unused, so line i takes element i. The element for 11 is
            ' meridian 51, and 19 and 20 are 1 and 2, the latter matching the two vertices built
            ' below.
            l.Add(i.ToString("00") & "-" & {"", "XYZ", "Sitio Velho", "Ana", "Lins", "SP", "Gleba 2", "777", "", "", "", "51", "1000", "A2", "", "S", "", "", "", "1", "2"}(i))
        Next
        For v As Integer = 0 To 1
            For c As Integer = 21 To 50
                Select Case c
                    Case 22 : l.Add("22-XYZ-M-000" & v + 1)
                    ' Field 23 packs two numbers in fixed columns: 50.5 padded to 17 characters,
                    ' then 12.5.
                    Case 23 : l.Add("23-" & "50.5".PadRight(17) & "12.5")
                    Case 25 : l.Add("25-" & 400000 + v * 10)
                    Case 26 : l.Add("26-7500000")
                    ' The neighbour name is wrapped onto an unprefixed second line, so the reader
                    ' must join "Santa Rita" to field 28 and still find field 29 next.
                    Case 28 : l.Add("28-Fazenda") : l.Add("Santa Rita")
                    Case Else : l.Add(c & "-")
                End Select
            Next
        Next
        For c As Integer = 51 To 90
            ' 57 set to 1 selects Córrego Alegre, and 73 packs council and number together as
            ' CFTA777, which the reader must split.
            l.Add(c & "-" & If(c = 57, "1", If(c = 73, "CFTA777", "")))
        Next
        Open(NewFile(l),
             Sub(f)
                 Assert.Equal({"XYZ", "Sitio Velho", "Gleba 2", "51", "Córrego Alegre", "CFTA", "777"},
                     {f.TXTCODIGO.Text, f.TXTIMOVEL.Text, f.TXTCOMARCA.Text, f.ComboBox4.Text, f.ComboBox7.Text, f.ComboBox2.Text, f.TXTCREA.Text})
                 Assert.Equal(2, f.LBPONTOS.Items.Count)
                 Assert.EndsWith("|         |         |Fazenda Santa Rita", CStr(f.LBPONTOS.Items(1)))
                 ' Vertex 1 is at E 400010, 10 m east of vertex 0, so its azimuth reads 90°00'00",
                 ' and the side reads 50,50 from the first 17 columns of field 23.
                 Assert.Contains(" 50,50 |  90°00'00""", CStr(f.LBPONTOS.Items(1)))
             End Sub)
        Assert.Empty(Messages)
    End Sub

    ''' <summary>
    ''' The 01 layout has no 00 line, and 73 CRT555 must split into council CRT and number 555.
    ''' </summary>
    <Fact>
    Public Sub AbrirReadsThe01LayoutWithItsCredentialCode()
        Dim l As New List(Of String) From {"01-XYZW", "02-Sitio Novo", "03-Rui", "04-Bauru", "05-SP", "06-Gleba 3", "07-888", "11-39", "12-2000", "13-A0", "19-1", "20-2"}
        For v As Integer = 0 To 1
            l.AddRange({"21-" & v + 1, "22-XYZW-M-000" & v + 1, "23-" & "30".PadRight(17), "24-", "25-" & 500000 + v * 30, "26-8000000", "27-", "28-Rio", "29-", "30-", "31-"})
        Next
        l.AddRange({"41-01/02/2020", "42-900", "43-0.09", "44-120", "51-", "52-", "53-", "54-", "55-", "56-", "57-2", "58-", "59-", "60-2", "61-3 0",
                    "71-Rui", "72-Tecnico", "73-CRT555", "74-ART-9"})
        Open(NewFile(l),
             Sub(f)
                 Assert.Equal({"XYZW", "Sitio Novo", "Bauru", "39", "WGS-84", "CRT", "555", "ART-9"},
                     {f.TXTCODIGO.Text, f.TXTIMOVEL.Text, f.TXTMUNICIPIO.Text, f.ComboBox4.Text, f.ComboBox7.Text, f.ComboBox2.Text, f.TXTCREA.Text, f.TXTART.Text})
                 Assert.Equal({True, False}, {CType(f.Controls("RB1"), RadioButton).Checked, CType(f.Controls("RB2"), RadioButton).Checked})
                 Assert.Equal(2, f.LBPONTOS.Items.Count)
             End Sub,
             "X01", "PREV", "X19", 2)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub CancelInSalvarAndAbrirLeavesTheFileAndTheForm()
        ' VXARQM points at an existing file holding one line, MEMORIAL. FileToPick stays Nothing,
        ' so both file dialogs are cancelled; the file must keep that line and no message may
        ' appear.
        Dim path As String = NewFile({"MEMORIAL"})
        Reset(Survey("VXARQM", path))
        Run(Sub(f)
                f.CMDSALVARDADOS.PerformClick()
                f.CMDABRIRDADOS.PerformClick()
            End Sub)
        Assert.Equal({"MEMORIAL"}, IO.File.ReadAllLines(path))
        Assert.Empty(Messages)
    End Sub

    ' A reader that fails still closes the file, so the next one opens.
    <Fact>
    Public Sub AbrirAFileThatEndsEarlyFailsAndTheNextFileStillOpens()
        Reset()
        FileToPick = NewFile({"00**INCRA", "01-XYZ"})
        Run(Sub(f) Assert.ThrowsAny(Of Exception)(Sub() f.CMDABRIRDADOS.PerformClick()))
        ' Opening a second file still works; its GERAL header produces the refusal message, which
        ' shows the file was opened and read.
        Open(NewFile({"00**GERAL"}), Sub(f) Exit Sub)
        Assert.Equal({"*** ESTE ARQUIVO É DO MEMORIAL GERAL, NÃO PODE SER ABERTO AQUI. ***"}, Messages)
    End Sub

    <Theory>
    <InlineData("00**GERAL", "*** ESTE ARQUIVO É DO MEMORIAL GERAL, NÃO PODE SER ABERTO AQUI. ***")>
    <InlineData("MEMORIAL", "*** FORMATO DE ARQUIVO INVALIDO, NÃO PODE SER ABERTO. ***")>
    Public Sub AbrirRefusesAFileOfAnotherKindAndKeepsTheForm(ByVal firstLine As String, ByVal message As String)
        ' The form is first loaded from Survey, and a refused file must leave code ABC and the
        ' five points in place.
        Open(NewFile({firstLine, "01-QQQ", "02-Outro"}),
             Sub(f)
                 Assert.Equal("ABC", f.TXTCODIGO.Text)
                 Assert.Equal(5, f.LBPONTOS.Items.Count)
             End Sub,
             Survey())
        Assert.Equal({message}, Messages)
    End Sub

End Class

Imports Microsoft.Win32

' The state kept in the registry and the window's layout.
Public Class SettingsTests

    <Fact>
    Public Sub TheSettingsSurviveACloseAndANewStart()
        Reset()
        ' There is no Reset between the two runs, so only what SAIR wrote to the registry can
        ' refill these fields on the second start.
        Run(Sub(f)
                f.TXTIMOVEL.Text = "Sitio Alegre"
                f.TXTRESPONSAVEL.Text = "Maria Souza"
                f.ComboBox4.Text = "51"
                f.ComboBox3.Text = "N"
                f.ComboBox5.Text = "5000"
                f.ComboBox6.Text = "A4H"
                f.ComboBox8.Text = "Courier New"
                f.ComboBox2.Text = "CFT"
                f.TXTCREA.Text = "4321"
                CType(f.Controls("RB2"), RadioButton).Checked = True
                f.CMDSAIR.PerformClick()
            End Sub)
        Run(Sub(f)
                Assert.Equal({"Sitio Alegre", "Maria Souza", "51", "N", "5000", "A4H", "Courier New", "CFT", "4321"},
                             {f.TXTIMOVEL.Text, f.TXTRESPONSAVEL.Text, f.ComboBox4.Text, f.ComboBox3.Text, f.ComboBox5.Text,
                              f.ComboBox6.Text, f.ComboBox8.Text, f.ComboBox2.Text, f.TXTCREA.Text})
                Assert.True(CType(f.Controls("RB2"), RadioButton).Checked)
            End Sub)
    End Sub

    <Fact>
    Public Sub PointsSavedOneValuePerFieldAreReadAndStoredPacked()
        ' Points are stored the older way, one value per field, named by field tag then vertex
        ' index; for example X220 is field 22, the name, of vertex 0.
        Reset("X20", 2, "X210", "1", "X220", "P1", "X230", "0", "X250", "300000", "X260", "7400000",
              "X211", "2", "X221", "P2", "X231", "50", "X251", "300000", "X261", "7400050")
        Run(Sub(f)
                Assert.Equal(2, f.LBPONTOS.Items.Count)
                Assert.Contains("P2 |   50,00 | 360°00'00""| 300.000,000 |7.400.050,000 |", CStr(f.LBPONTOS.Items(1)))
                f.CMDSAIR.PerformClick()
            End Sub)
        ' SAIR then marks the key with X00 * and rewrites vertex 1 as one packed record. The
        ' azimuth 360°00'00" is computed from the coordinates, since N 7400050 lies due north of
        ' 7400000.
        Assert.Equal("*", Value("X00"))
        Assert.StartsWith("2;P2;50;;;360°00'00"";300000;7400050;", CStr(Value("X201")))
    End Sub

    <Fact>
    Public Sub AnUnreadableRegistryIsClearedAndSairKeepsOnlyTheTipo()
        ' X200 holds only three fields, far fewer than Survey's 33, so reading it fails and raises
        ' the registry error message.
        Reset("X00", "*", "X20", 1, "X200", "1;P1;0", "X02", "Sitio")
        Run(Sub(f)
                ' The form opens with its fields empty rather than holding partial data.
                Assert.Equal("", f.TXTMUNICIPIO.Text)
                f.CMDSAIR.PerformClick()
            End Sub)
        Assert.Equal({"*** ERRO NA LEITURA/GRAVAÇÃO DE DADOS DO REGISTRO! *** CLIQUE EM SAIR E EXECUTE O MEMORIAL NOVAMENTE."}, Messages)
        Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(MEMREG)
            ' After SAIR the key holds VXTIPO alone; X02 and the bad record are gone.
            Assert.Equal({"VXTIPO"}, k.GetValueNames())
        End Using
        Assert.Equal(0, Value("VXTIPO"))
    End Sub

    <Fact>
    Public Sub ResizingTheWindowKeepsTheControlsInProportion()
        Reset()
        Run(Sub(f)
                Dim before As Drawing.Rectangle = f.CMDSAIR.Bounds
                ' With a 3/2 enlargement, a button at left 100 must land between 148 and 152; the
                ' 2-pixel margin allows for integer rounding.
                f.Size = New Drawing.Size(f.Width * 3 \ 2, f.Height * 3 \ 2)
                Dim after As Drawing.Rectangle = f.CMDSAIR.Bounds
                Assert.InRange(after.Left, before.Left * 3 \ 2 - 2, before.Left * 3 \ 2 + 2)
                Assert.InRange(after.Top, before.Top * 3 \ 2 - 2, before.Top * 3 \ 2 + 2)
                Assert.InRange(after.Width, before.Width * 3 \ 2 - 2, before.Width * 3 \ 2 + 2)
                Assert.InRange(after.Height, before.Height * 3 \ 2 - 2, before.Height * 3 \ 2 + 2)
            End Sub)
    End Sub

End Class

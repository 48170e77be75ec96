Imports Microsoft.Win32

' The start: the command MEMORIALINCRA, as AutoCAD runs it.
Public Class StartTests

    <Fact>
    Public Sub OnAFreshRegistryTheDialogOpensWithItsDefaultsAndSairStoresTipo0()
        Reset()
        ' Reset recreates the key, so it is deleted again to test a start with no MEMREG key at
        ' all.
        Registry.CurrentUser.DeleteSubKeyTree(MEMREG, False)
        Run(Sub(f)
                ' The item counts pin the default lists, for example eight meridians in ComboBox4
                ' and twenty scales in ComboBox5.
                Assert.Equal({5, 8, 4, 2, 20, 10, 4, 6}, {f.ComboBox1.Items.Count, f.ComboBox4.Items.Count, f.ComboBox2.Items.Count,
                    f.ComboBox3.Items.Count, f.ComboBox5.Items.Count, f.ComboBox6.Items.Count, f.ComboBox7.Items.Count, f.ComboBox8.Items.Count})
                Assert.Equal({"45", "S", "2500", "A1", "SIRGAS2000", "CREA", "Arial", "M"},
                    {f.ComboBox4.Text, f.ComboBox3.Text, f.ComboBox5.Text, f.ComboBox6.Text, f.ComboBox7.Text, f.ComboBox2.Text, f.ComboBox8.Text, f.ComboBox1.Text})
                Assert.Equal({"0", "2", "3", "3", "2"}, {f.ComboBox11.Text, f.ComboBox12.Text, f.ComboBox13.Text, f.ComboBox14.Text, f.ComboBox15.Text})
                Assert.True(CType(f.Controls("RB1"), RadioButton).Checked)
                Assert.NotNull(f.Icon)
                f.CMDSAIR.PerformClick()
            End Sub)
        Assert.False(LeftOpen)
        Assert.Equal(0, Value("VXTIPO"))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Tipo101TurnsTheRtfIntoTextAndStores102WithoutShowingTheDialog()
        ' GetTempFileName creates both files, so the text file already exists, empty, before the
        ' conversion writes it.
        Dim rtf As String = IO.Path.GetTempFileName()
        Dim txt As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(rtf, "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0 MEMORIAL DESCRITIVO\par Imovel: Boa Vista\par}")
        Reset("VXTIPO", 101, "VXARQRTF", rtf, "VXARQTXT", txt)
        ' There is no action: VXTIPO 101 must convert and return without the dialog. If the dialog
        ' appeared, Run would close it after about 60 ticks of 50 ms and set LeftOpen.
        Run()
        Assert.False(LeftOpen)
        Assert.Equal(102, Value("VXTIPO"))
        ' Each \par becomes a line break, and the header and font table leave no text behind.
        Assert.Equal("MEMORIAL DESCRITIVO" & vbCrLf & "Imovel: Boa Vista", IO.File.ReadAllText(txt).TrimEnd())
    End Sub

End Class

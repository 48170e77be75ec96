' Point editing: the vertex list, its boxes and combos.
Public Class PointTests

    ''' <summary>
    ''' Splits vertex i's packed registry record on semicolons. Index 1 is the point name, 9 the
    ''' neighbour and 15 the height.
    ''' </summary>
    Private Shared Function Record(ByVal i As Integer) As String()
        Return CStr(Value("X20" & i)).Split(";"c)
    End Function

    <Fact>
    Public Sub ChoosingAVertexFillsItsBoxesAndEditingThemChangesThatVertex()
        Reset(Survey())
        Run(Sub(f)
                Assert.Equal(5, f.LBPONTOS.Items.Count)
                f.LBPONTOS.SelectedIndex = 2
                ' Choosing index 2 fills the boxes from that vertex: its name, the neighbour
                ' Survey gave it, and an empty height.
                Assert.Equal({"ABC-M-0003", "Estrada 2", ""}, {f.TXTPONTO.Text, f.TXTCONFRONTANTE.Text, f.TXTCOORDZ.Text})
                f.TXTCONFRONTANTE.Text = "Rio Claro"
                f.TXTCOORDZ.Text = "512.5"
                ' Edits show in the list at once: 512.5 appears as 512,500 and the neighbour
                ' appears at the end of the line.
                Assert.EndsWith("|7.400.100,000 | 512,500 |       |       |       |      |      |         |         |Rio Claro", CStr(f.LBPONTOS.Items(2)))
                f.ComboBox1.SelectedIndex = 2
                ' ComboBox1 index 2 changes only the type letter in the name, M to V, and keeps
                ' the code and number.
                Assert.Equal("ABC-V-0003", f.TXTPONTO.Text)
                ' Vertex 4 closes the outline; changing its type with ComboBox1 index 1 must also
                ' change vertex 0, as the asserts after the run show.
                f.LBPONTOS.SelectedIndex = 4
                f.ComboBox1.SelectedIndex = 1
                f.CMDSAIR.PerformClick()
            End Sub)
        ' The edits reach the registry on SAIR, and the height is stored with a decimal point, as
        ' 512.5.
        Assert.Equal({"ABC-V-0003", "Rio Claro", "512.5"}, {Record(2)(1), Record(2)(9), Record(2)(15)})
        ' The first and last vertex are one point of the closed outline.
        Assert.Equal({"ABC-P-0001", "ABC-P-0001"}, {Record(0)(1), Record(4)(1)})
    End Sub

    <Fact>
    Public Sub TheDecimalsCombosReformatTheListAndRecomputeThePerimeter()
        Reset(Survey())
        Run(Sub(f)
                ' By default the side shows two decimals, 100,00, although the record holds
                ' 100.004.
                Assert.Contains("ABC-M-0002 |  100,00 | 360°00'00""| 300.000,000 |", CStr(f.LBPONTOS.Items(1)))
                f.ComboBox12.SelectedIndex = 3
                f.ComboBox11.SelectedIndex = 3
                f.ComboBox13.SelectedIndex = 1
                Assert.Contains("ABC-M-0002 | 100,004 |360°00'00,00""|  300.000,0 |  7.400.100,0 |", CStr(f.LBPONTOS.Items(1)))
                f.ComboBox7.SelectedIndex = 0
                f.CMDSAIR.PerformClick()
            End Sub)
        ' The perimeter is recomputed from the sides: four of 100.004 plus vertex 0's 0 gives
        ' 400.016. ComboBox7 index 0 stores SAD-69 in X56 and 0 in X57.
        Assert.Equal({"400.016", "2", "3", "1", "SAD-69", "0"},
                     {CStr(Value("X84")), CStr(Value("X61")), CStr(Value("X62")), CStr(Value("X63")), CStr(Value("X56")), CStr(Value("X57"))})
    End Sub

    ''' <summary>
    ''' 10.99999999° is 10°59'59.99996", whose seconds round to 60,00 at two decimals and must carry
    ''' into 11°00'00,00". The negative case keeps its sign, and -1 decimals drops the seconds,
    ''' giving 45°30' for 45.5.
    ''' </summary>
    <Theory>
    <InlineData(10.99999999, 2, "11°00'00,00""")>
    <InlineData(-10.99999999, 2, "-11°00'00,00""")>
    <InlineData(45.5, -1, "45°30'")>
    Public Sub AnglesCarrySecondsThatRoundTo60(ByVal degrees As Double, ByVal decimals As Integer, ByVal text As String)
        Using f As New FormMEMORIALINCRA
            Assert.Equal(text, f.FCDEGGMS(degrees, decimals, ""))
        End Using
    End Sub

End Class

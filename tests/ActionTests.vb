' The actions: each records its VXTIPO for the host and closes; the checked ones first check the
' required fields and compute the geodetic and local (SGL) values of every vertex.
Public Class ActionTests

    Private Shared Sub Click(ByVal f As FormMEMORIALINCRA, ByVal name As String)
        CType(f.Controls.Find(name, True)(0), Button).PerformClick()
    End Sub

    ' QUADROS ANALITICOS with the given SGL button checked.
    Private Shared Sub Quadros(ByVal button As String)
        Run(Sub(f)
                CType(f.Controls(button), RadioButton).Checked = True
                f.CMDQUADROANALITICO.PerformClick()
            End Sub)
    End Sub

    ' Degrees, minutes and seconds as the form writes them, e.g. 23°29'52,369" S.
    Private Shared Function Seconds(ByVal dms As String) As Double
        Dim p() As String = dms.Trim(" "c, "S"c, "W"c, """"c, "+"c).Split("°"c, "'"c)
        Return CDbl(p(0)) * 3600 + CDbl(p(1)) * 60 + CDbl(p(2).Replace(",", "."))
    End Function

    <Theory>
    <InlineData("CMDSELECIONARPOLILINHA", 20)>
    <InlineData("CMDIMPORTARPONTOS", 21)>
    <InlineData("CMDCONFRONTANTES", 33)>
    <InlineData("CMDEXPORTAXLS", 31)>
    <InlineData("CMDNOVOSDADOS", 2)>
    <InlineData("CMDNOVOSPONTOS", 3)>
    <InlineData("CMDVIDEOAULA", 14)>
    <InlineData("CMDSAIR", 0)>
    Public Sub AnUncheckedActionStoresItsTipoWithTheSettingsAndCloses(ByVal name As String, ByVal tipo As Integer)
        Reset("VXTIPO", 99)
        Run(Sub(f)
                f.TXTIMOVEL.Text = "Sitio Alegre"
                Click(f, name)
            End Sub)
        Assert.False(LeftOpen)
        Assert.Equal(tipo, Value("VXTIPO"))
        Assert.Equal("Sitio Alegre", Value("X02"))
    End Sub

    <Theory>
    <InlineData("CMDQUADROANALITICO", 4)>
    <InlineData("CMDGERARMEMORIALDOCLSP", 5)>
    <InlineData("CMDGERARMEMORIALRTFLSP", 55)>
    <InlineData("CMDINSERIRFORMATO", 6)>
    <InlineData("CMDPLANILHAODS", 91)>
    <InlineData("CMDPLANILHAXLS", 92)>
    <InlineData("CMDIAG", 7)>
    Public Sub ACheckedActionWithTheFieldsFilledStoresItsTipoAndCloses(ByVal name As String, ByVal tipo As Integer)
        Reset(Survey())
        Run(Sub(f) Click(f, name))
        Assert.False(LeftOpen)
        Assert.Equal(tipo, Value("VXTIPO"))
        ' Only the drawing and table actions compute the geodetic values.
        Assert.Equal(tipo <> 55 AndAlso tipo <> 7, CStr(Value("X200")).Contains("23°29'52,369"" S"))
    End Sub

    <Theory>
    <InlineData("TXTIMOVEL", "*** Informe o Imovel. ***")>
    <InlineData("TXTPROPRIETARIO", "*** Informe o Proprietario. ***")>
    <InlineData("TXTMUNICIPIO", "*** Informe o Municipio. ***")>
    <InlineData("TXTESTADO", "*** Informe o Estado. ***")>
    <InlineData("TXTCOMARCA", "*** Informe a Gleba. ***")>
    <InlineData("TXTMATRICULA", "*** Informe a Matricula. ***")>
    <InlineData("ComboBox4", "*** Selecione um MERIDIANO. ***")>
    <InlineData("ComboBox3", "*** Selecione um HEMISFERIO. ***")>
    <InlineData("ComboBox5", "*** Selecione uma ESCALA. ***")>
    <InlineData("ComboBox6", "*** Selecione um FORMATO. ***")>
    <InlineData("ComboBox7", "*** Selecione um DATUM. ***")>
    Public Sub AnEmptyRequiredFieldStopsTheActionWithItsMessage(ByVal field As String, ByVal message As String)
        Reset(Survey("VXTIPO", 99))
        Run(Sub(f)
                f.Controls.Find(field, True)(0).Text = ""
                f.CMDQUADROANALITICO.PerformClick()
            End Sub)
        Assert.True(LeftOpen)
        Assert.Equal({message}, Messages)
        Assert.Equal(99, Value("VXTIPO"))
    End Sub

    <Fact>
    Public Sub ImportingAltitudesAnsweredNoLeavesTheDialogOpen()
        Reset(Survey("VXTIPO", 99))
        Answer = "No"
        Run(Sub(f) f.CMDIAG.PerformClick())
        Assert.True(LeftOpen)
        Assert.Equal(99, Value("VXTIPO"))
    End Sub

    ' Values worked out independently for the square (GRS80, Krüger series both ways; local
    ' tangent plane at the centroid): latitude and longitude in seconds, scale factor, and the
    ' local coordinates, side and azimuth; the convergence at vertex 1 is 0°46'52.2", 9998.12 m²
    ' and 399.96 m. The form's convergence and scale factor are first-order and spherical.
    <Theory>
    <InlineData("RB1", 1)>
    <InlineData("RB2", 2)>
    Public Sub QuadrosAnaliticosComputesTheGeodeticAndLocalValuesOfEveryVertex(ByVal button As String, ByVal sgl As Integer)
        Reset(Survey("X64", 6))
        Quadros(button)
        Dim lat() As Double = {84592.368544, 84589.118617, 84589.162917, 84592.412845}
        Dim lon() As Double = {169050.841547, 169050.793501, 169047.269701, 169047.317723}
        Dim k() As Double = {1.00009413, 1.00009413, 1.00009364, 1.00009364}
        Dim local(,) As String = {{"149949.328", "249950.691"}, {"149950.691", "250050.672"}, {"150050.672", "250049.309"}, {"150049.309", "249949.328"}}
        Dim azimuth() As Double = {2811.45, 90 * 3600 + 2811.4, 180 * 3600 + 2811.45, 270 * 3600 + 2811.5}
        For i As Integer = 0 To 3
            Dim r() As String = CStr(Value("X20" & i)).Split(";"c)
            Assert.InRange(Seconds(r(11)) - lat(i), -0.0005, 0.0005)
            Assert.InRange(Seconds(r(12)) - lon(i), -0.0005, 0.0005)
            Assert.EndsWith(" S", r(11))
            Assert.Equal(r(12).Replace(" W", " "), r(14).Substring(1))
            Assert.InRange(CDbl(r(10)) - k(i), -0.000004, 0.000004)
            Assert.Equal({local(i, 0), local(i, 1), "99.99"}, {r(21), r(22), r(25)})
            Assert.InRange(Seconds(r(27)) - azimuth(i), -0.6, 0.6)
        Next
        Assert.InRange(Seconds(CStr(Value("X55"))), 2812.2 - 1.5, 2812.2 + 1.5)
        Assert.Equal("ABC-M-0001", Value("X51"))
        Assert.Equal(sgl, Value("X19"))
        Assert.Equal("9998.12", Value("X85"))
        Assert.Equal("0.9998", Value("X86"))
        Assert.Equal("399.96", Value("X87"))
    End Sub

    ' Vertices 1 and 3 swapped make the outline counter-clockwise.
    <Theory>
    <InlineData("RB1")>
    <InlineData("RB2")>
    Public Sub QuadrosAnaliticosGivesThePositiveAreaOfACounterClockwiseOutline(ByVal button As String)
        Dim v() As Object = Survey("X64", 6)
        Dim i1 As Integer = Array.IndexOf(v, "X201"), i3 As Integer = Array.IndexOf(v, "X203")
        Dim t As Object = v(i1 + 1) : v(i1 + 1) = v(i3 + 1) : v(i3 + 1) = t
        Reset(v)
        Quadros(button)
        Assert.Equal({"9998.12", "0.9998"}, {Value("X85"), Value("X86")})
    End Sub

    ' Just south of the equator GEO reads the latitudes back from -0°27'..., which stay southern.
    <Fact>
    Public Sub QuadrosAnaliticosGeoKeepsTheSouthernLatitudeJustBelowTheEquator()
        Reset(Survey().Select(Function(x) If(TypeOf x Is String, CStr(x).Replace(";7400", ";9950"), x)).ToArray())
        Quadros("RB2")
        ' Vertex 1 is 100 m north of vertex 0 on the local plane too.
        Dim north As Func(Of Integer, Double) = Function(i) CDbl(CStr(Value("X20" & i)).Split(";"c)(22))
        Assert.InRange(north(1) - north(0), 99.9, 100.1)
    End Sub

End Class

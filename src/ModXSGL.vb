Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput

Module ModXSGL

    'Tela de Entrada: Conversao Sistema Geodesico Local ==> Sirgas - XsglDFMem.frm ==> Botao OK
    Public XCells13 As Integer 'Longitude Origem
    Public XCells15 As Integer 'Hemisferio (2 = Sul)
    Public XCells19 As Double 'Area em Ha
    Public XCells191 As Double 'Area em M2
    Public XCells111 As Double 'Perimetro
    Public XNCDA As Integer

    Public XCELLNPT As Integer 'Numero de vertices
    Public XCELLNPT1 As Integer 'Numero de vertices menos 1
    ''' <summary>
    ''' Vertex input as text, indexed 0 to XCELLNPT1, with room for at most 100000 vertices.
    ''' </summary>
    Public XCellsI2(99999) As String 'Variavel para armazenar Longitude em Grau
    Public XCellsI4(99999) As String 'Variavel para armazenar Latitude em Grau
    Public XCellsI6(99999) As String 'Variavel para armazenar Altitudes Geometricas 

    'Armazena o resultado das Conversoes das Coordenadas Geodesicas para o Sistema de Coordenadas Locais (SGL)
    Public XCellsI16(99999) As Double 'Variavel para armazenar Leste(x) do SGL
    Public XCellsI17(99999) As Double 'Variavel para armazenar Norte(y) do SGL
    Public XCellsI18(99999) As Double 'Variavel para armazenar Altitude do SGL
    ''' <summary>
    ''' Index i describes the side from vertex i to the next one; the last index holds the side that
    ''' closes back to vertex 0.
    ''' </summary>
    Public XCellsI19(99999) As String 'Variavel para armazenar Angulos Azimutais
    Public XCellsI20(99999) As Double 'Variavel para armazenar Distancias ao Plano Tangente 


    Dim Xo(1) As Double
    Dim Yo(1) As Double
    Dim Zo(1) As Double

    ''' <summary>
    ''' Read at each use, so messages go to the editor of the document that is active now.
    ''' </summary>
    Private ReadOnly Property doc As Document
        Get
            Return Application.DocumentManager.MdiActiveDocument
        End Get
    End Property
    Private ReadOnly Property ed As Editor
        Get
            Return doc.Editor
        End Get
    End Property

    Private XnomeSistema As String

    Public Const XPi = 3.14159265358979
    ''' <summary>
    ''' Degrees per radian, 180/π.
    ''' </summary>
    Public Const pº = 57.29577951308238
    ''' <summary>
    ''' UTM scale factor on the central meridian.
    ''' </summary>
    Public Const Kº = 0.9996
    ''' <summary>
    ''' One arc-second in radians, π/648000.
    ''' </summary>
    Public Const Arc1s As Double = 0.000004848136811095355
    Private Sistema As Byte
    Private xº As Double
    Private yº As Double
    Private Lat As Double
    Private LatG As Double
    Private Xa As Double
    Private Xf As Double
    Private Xb As Double
    Private Xe As Double
    Private Xe2 As Double
    Private Lon As Double
    Private LongG As Double
    Private Lonº As Double
    Private LonºG As Double
    Private Latº As Double

    Private Lat0 As Double
    Private Lon0 As Double

    Private UtmE0 As Double
    Private UtmN0 As Double

    Private FN As Double
    Private UtmN As Double
    Private UtmE As Double

    Private Xn As Double
    Private XQ As Double
    Private YB As Double
    Private YBi As Double

    Private Xh1 As Double
    Private Xh2 As Double
    Private Xh3 As Double
    Private Xh4 As Double

    Private Xh1_i As Double
    Private Xh2_i As Double
    Private Xh3_i As Double
    Private Xh4_i As Double

    Private YBi_i As Double
    Private XQ_i As Double
    Private XQ_ii As Double
    Private XQ_iiant As Double

    Private XQo As Double
    Private YBo As Double

    Private So As Double
    Private SSo As Double
    Private SSo0 As Double
    Private SSo1 As Double
    Private SSo2 As Double
    Private SSo3 As Double
    Private SSo4 As Double

    Private Xn0 As Double

    Private SS As Double
    Private SS0 As Double
    Private SS1 As Double
    Private SS2 As Double
    Private SS3 As Double
    Private SS4 As Double

    Private nn As Double
    Private nn0 As Double
    Private nn1 As Double
    Private nn2 As Double
    Private nn3 As Double
    Private nn4 As Double

    Private SS_i As Double
    Private SS0_i As Double
    Private SS1_i As Double
    Private SS2_i As Double
    Private SS3_i As Double
    Private SS4_i As Double

    Private nn_i As Double
    Private nn0_i As Double
    Private nn1_i As Double
    Private nn2_i As Double
    Private nn3_i As Double
    Private nn4_i As Double

    Private Sist As Byte
    Private SistemaOrigemEdestino As Byte
    Private OrigemDestino As Byte
    Private Hemisfério As Byte
    Private Fuso As Byte
    Private SeCruzam As Boolean

    Private FatorRetilineo As Double
    Private Aux As Double
    Private AltitudeMedia As Double
    Private NomeSGL As String
    Private SglLATo As Double
    Private SglLONo As Double
    Private SglHo As Double

    Private SenLat As Double
    Private CosLat As Double
    Private SenLon As Double
    Private CosLon As Double
    Private SglE As Double
    Private SglN As Double
    Private SglU As Double



 

    ''' <summary>
    ''' Reads vertices as grid easting/northing text and averages them to place the local origin. It
    ''' then converts each vertex to local E/N/U and fills in the sides, azimuths, area and
    ''' perimeter. XCells13, XCells15, XCELLNPT and XNCDA must be set first.
    ''' </summary>
    Public Sub ConvertLatLonAltToSgl1()
        'CONVERTE AS COORDENADAS UTM DOS VERTICES PARA O SISTEMA GEODESICO LOCAL (SGL)

        Dim LinhaDes As Byte, Linha As Integer, ChavePrincipal As Integer, LinPri As Integer
        Dim ChaveAltitude As Integer, LinAlti As Integer
        Dim Longitude As String, Latitude As String, Altitude As String
        Dim LonGrau As Double, LatGrau As Double, AltAux As Double
        Dim LonDec As Double, LatDec As Double, AltDec As Double

        Dim DistanciaAcumuladaArea As Double, DistanciaAcumuladaPerimetro As Double
        Dim Distancia As Double
        Dim AreaAux As Double

        Dim SglLONx As Double, SglLATAx As Double, SglHAx As Double
        Dim SCANSGLx As String

        Dim lon11 As Double, lat11 As Double
        Dim lon22 As Double, lat22 As Double
        Dim Dist0 As Double, Dist1 As Double, DistZ1 As Double, DistZ2 As Double
        Dim LonDec1 As Double, LatDec1 As Double, AltDec1 As Double
        Dim LonDec2 As Double, LatDec2 As Double, AltDec2 As Double
        Dim SglU0 As Double
        Dim AngG As Double
        Dim AngA As String


        Dim N0 As Double, E0 As Double

        Dim Composição(4) As Byte
        Dim LongiElip As Byte
        Dim Hemisf As Byte

        '--------------------------------------------

        'Algoritmo genérico

        Hemisf = XCells15
        ' Central meridian from degrees to radians: -51 gives about -0.8901.
        Lonº = XCells13 / pº

        ' The southern hemisphere uses a false northing of 10,000,000 m.
        If Hemisf = 2 Then
            FN = 10000000
        Else
            FN = 0
        End If

        Sistema = 4 'SIRGAS


        SglLONx = 0 ' Soma das Longitudes
        SglLATAx = 0 ' Soma das Latitudes
        SglHAx = 0 ' Soma das Altitudes

        LinhaDes = 1

        XCELLNPT1 = XCELLNPT - 1

        Dim Lista1(), Lista2() As Object

        Dim regMed As Registro

        '-------------------------------------------
        'ConverteLatLongMedia

        For Linha = 0 To XCELLNPT1

            Longitude = XCellsI2(Linha)
            Latitude = XCellsI4(Linha)
            Altitude = XCellsI6(Linha)
            LonGrau = Val(Longitude)
            LatGrau = Val(Latitude)
            AltAux = Val(Altitude)

            SglLONx += LonGrau
            SglLATAx += LatGrau
            SglHAx += AltAux

        Next

        ' XCELLNPT must be at least 1: a zero count makes these averages NaN, and the closing side
        ' below then writes to index -1.
        Lon0 = SglLONx / XCELLNPT
        Lat0 = SglLATAx / XCELLNPT
        AltAux = SglHAx / XCELLNPT

        ' ConvertUtmToLatLon returns its result in Lon0 and Lat0, so from here on they hold the
        ' centroid in decimal degrees, not grid values.
        Call ConvertUtmToLatLon(Lon0, Lat0, 4)

        'CONVERTE PARA SISTEMA CARTESIANO TRIDIMENCIONAL GEOCENTRICO O PONTO SGL. 

        Call ConvertLatLonAltToXYZ(Lat0, Lon0, AltAux, 4)

        ' Every later XYZ conversion overwrites index 1, so the centroid is copied to index 0
        ' before the vertex loop. CalculaCoordenadasLocaisSGL measures every vertex from index 0.
        Xo(0) = Xo(1)
        Yo(0) = Yo(1)
        Zo(0) = Zo(1)

        'CALCULA OS SENOS E COSSENOS DA LATITUDE E DA LONGITUDE DO PONTO SGL

        SenLat = Math.Sin(Lat0 / pº)
        CosLat = Math.Cos(Lat0 / pº)
        SenLon = Math.Sin(Lon0 / pº)
        CosLon = Math.Cos(Lon0 / pº)

        'ConverteLatLongMedia
        '--------------------

        'PROCESSA CADA PONTO AMARRACAO LOCAL


        AltitudeMedia = AltAux
        ' SenLat to CosLon come from the centroid and are not recomputed here, even though Lat0
        ' and Lon0 are overwritten for each vertex. All vertices therefore share one local frame.
        For Linha = 0 To XCELLNPT1

            Longitude = XCellsI2(Linha)
            Latitude = XCellsI4(Linha)
            Altitude = XCellsI6(Linha)

            LonDec = Val(Longitude)
            LatDec = Val(Latitude)
            AltDec = Val(Altitude)

            ' Puts this vertex into Lat0 and Lon0 in degrees; the next line uses them as the
            ' vertex, not the centroid.
            Call ConvertUtmToLatLon(LonDec, LatDec, 4)

            Call ConvertLatLonAltToXYZ(Lat0, Lon0, AltDec, 4)

            'CALCULA AS COORDENADAS LOCAIS CARTESIANAS E GEODESICA DO PONTO ATRAVÉS DE DELTAS XYZ
            'CalculaCoordenadasLocaisSCN

            Call CalculaCoordenadasLocaisSGL()

            XCellsI16(Linha) = SglE
            XCellsI17(Linha) = SglN
            XCellsI18(Linha) = SglU

            ' Trapezoid sum for the area. Over a closed ring the E differences add to zero, so the
            ' 150000/250000 false origin cancels. The order (0,0),(10,0),(10,10),(0,10) gives 0 +
            ' 0 - 100 + 0 = -100, so counter-clockwise input gives a negative sum, and the area is
            ' its absolute value.
            If Linha > 0 Then

                'CalcularAreaTerreno

                AreaAux = AreaAux + (((SglE - lon11) * (SglN + lat11)) / 2)

                ' Horizontal distance: the geocentric chord with the square of the input height
                ' difference taken out. A 50 m chord with a 30 m height change gives Sqrt(2500 -
                ' 900) = 40 m. If the height change exceeds the chord, Math.Sqrt returns NaN.
                Distancia = Math.Sqrt(((Xo(1) - LonDec1) ^ 2) + ((Yo(1) - LatDec1) ^ 2) + ((Zo(1) - AltDec1) ^ 2) - ((AltDec - DistZ1) ^ 2))

                Distancia = Math.Round(Distancia, 2)
                ' Side i, from vertex i to vertex i + 1, is stored at index i, and the perimeter
                ' adds the rounded value.
                XCellsI20(Linha - 1) = Distancia

                'PERIMETRO ACUMULADO
                DistanciaAcumuladaPerimetro = DistanciaAcumuladaPerimetro + Distancia

                'AZIMUTE
                'Azimute Horizontal

                AngG = AZIMUTEDEC(lon11, lat11, SglE, SglN)
                AngA = GGMMSS(AngG)

                XCellsI19(Linha - 1) = AngA

            Else
                ' The first vertex is kept so the ring can be closed after the loop.
                AreaAux = 0

                lon22 = SglE
                lat22 = SglN
                SglU0 = SglU
                DistZ2 = AltDec
                LonDec2 = Xo(1)
                LatDec2 = Yo(1)
                AltDec2 = Zo(1)

            End If

            ' This vertex becomes the start of the next side.
            lon11 = SglE
            lat11 = SglN
            DistZ1 = AltDec
            LatDec = Lat0
            LonDec = Lon0
            LonDec1 = Xo(1)
            LatDec1 = Yo(1)
            AltDec1 = Zo(1)

        Next

        'VALOR AREA PARA FECHAMENTO

        AngG = AZIMUTEDEC(lon11, lat11, lon22, lat22)
        AngA = GGMMSS(AngG)
        ' After the For loop Linha equals XCELLNPT, so Linha - 1 is the last vertex's slot. It
        ' takes the closing side back to vertex 0.
        XCellsI19(Linha - 1) = AngA
        ' Unlike the sides in the loop, the closing side is not rounded before it is stored and
        ' added to the perimeter.
        Distancia = Math.Sqrt(((LonDec2 - LonDec1) ^ 2) + ((LatDec2 - LatDec1) ^ 2) + ((AltDec2 - AltDec1) ^ 2) - ((DistZ2 - DistZ1) ^ 2))
        XCellsI20(Linha - 1) = Distancia
        AreaAux = AreaAux + (((lon22 - lon11) * (lat22 + lat11)) / 2)
        DistanciaAcumuladaPerimetro = DistanciaAcumuladaPerimetro + Distancia

        ' Square metres divided by 10000 give hectares, so 12345.678 m² shows as 1.2346 ha.
        XCells19 = Math.Round(Math.Abs(AreaAux) / 10000, 4)
        XCells191 = Math.Round(Math.Abs(AreaAux), 2)
        XCells111 = Math.Round(DistanciaAcumuladaPerimetro, 2)

        ed.WriteMessage(vbCrLf & "----------------------------------------")
        ed.WriteMessage(vbCrLf & "AREA=" & XCells19 & "ha * PERIMETRO=" & XCells111.ToString("F5") & "m")
        ed.WriteMessage(vbCrLf & "----------------------------------------")

    End Sub

    ''' <summary>
    ''' Same steps as ConvertLatLonAltToSgl1, but the input is degree-minute-second text parsed by
    ''' FANGDEC. Only the sides inside the loop are rounded; area and perimeter are not.
    ''' </summary>
    Public Sub ConvertLatLonAltToSgl2()
        'CONVERTE AS COORDENADAS GEODESICAS (GRAU, MINUTO E SEGUNDO) DOS VERTICES PARA O SISTEMA GEODESICO LOCAL (SGL)

        Dim LinhaDes As Byte, Linha As Integer, ChavePrincipal As Integer, LinPri As Integer
        Dim ChaveAltitude As Integer, LinAlti As Integer
        Dim Longitude As String, Latitude As String, Altitude As String
        Dim LonDec As Double, LatDec As Double, AltDec As Double, AltAux As Double
        Dim Distancia As Double

        Dim Composição(4) As Byte, LongiElip As Byte
        Dim Hemisf As Byte
        Dim AltitudeBase As Double
        Dim lon11 As Double, lat11 As Double
        Dim lon22 As Double, lat22 As Double
        Dim Dist0 As Double, Dist1 As Double, DistZ1 As Double, DistZ2 As Double
        Dim LonDec1 As Double, LatDec1 As Double, AltDec1 As Double
        Dim LonDec2 As Double, LatDec2 As Double, AltDec2 As Double
        Dim SglU0 As Double
        Dim AngG As Double
        Dim AngA As String

        Dim SglLONx As Double, SglLATAx As Double
        Dim SomaAltitudes As Double
        Dim DistanciaAcumuladaArea As Double, DistanciaAcumuladaPerimetro As Double
        Dim AreaAux As Double

        '--------------------------------------------

        Hemisf = XCells15
        Lonº = XCells13 / pº

        If Hemisf = 2 Then
            FN = 10000000
        Else
            FN = 0
        End If


        Sistema = 4 'SIRGAS


        SglLONx = 0 ' Soma das Longitudes
        SglLATAx = 0 ' Soma das Latitudes


        LinhaDes = 2

        '-------------------------------------------
        'ConverteLatLongMedia

        SomaAltitudes = 0

        XCELLNPT1 = XCELLNPT - 1

        For Linha = 0 To XCELLNPT1

            'Ler Coordenadas em Grau, Minuto e Segundo


            Longitude = XCellsI2(Linha)
            Latitude = XCellsI4(Linha)
            Altitude = XCellsI6(Linha)
            LonDec = FANGDEC(Longitude)
            LatDec = FANGDEC(Latitude)
            AltDec = Val(Altitude)

            SglLONx += LonDec
            SglLATAx += LatDec
            SomaAltitudes += AltDec

        Next

        Lon0 = SglLONx / XCELLNPT
        Lat0 = SglLATAx / XCELLNPT
        AltAux = SomaAltitudes / XCELLNPT

        'CONVERTE PARA SISTEMA CARTESIANO TRIDIMENCIONAL GEOCENTRICO O PONTO SGL. 

        Call ConvertLatLonAltToXYZ(Lat0, Lon0, AltAux, 4)

        Xo(0) = Xo(1)
        Yo(0) = Yo(1)
        Zo(0) = Zo(1)

        'CALCULA OS SENOS E COSSENOS DA LATITUDE E DA LONGITUDE DO PONTO SGL

        SenLat = Math.Sin(Lat0 / pº)
        CosLat = Math.Cos(Lat0 / pº)
        SenLon = Math.Sin(Lon0 / pº)
        CosLon = Math.Cos(Lon0 / pº)

        'ConverteLatLongMedia
        '--------------------

        'PROCESSA CADA PONTO AMARRACAO LOCAL


        AltitudeMedia = AltAux
        For Linha = 0 To XCELLNPT1

            Longitude = XCellsI2(Linha)
            Latitude = XCellsI4(Linha)
            Altitude = XCellsI6(Linha)

            ' Lat0 and Lon0 now hold this vertex. The origin is still held in Xo(0), Yo(0), Zo(0)
            ' and in the cached sines and cosines.
            Lon0 = FANGDEC(Longitude)
            Lat0 = FANGDEC(Latitude)

            AltDec = Val(Altitude)
            Call ConvertLatLonAltToXYZ(Lat0, Lon0, AltDec, 4)

            'CALCULA AS COORDENADAS LOCAIS CARTESIANAS E GEODESICA DO PONTO ATRAVÉS DE DELTAS XYZ
            'CalculaCoordenadasLocaisSCN

            CalculaCoordenadasLocaisSGL()

            XCellsI16(Linha) = SglE
            XCellsI17(Linha) = SglN
            XCellsI18(Linha) = SglU

            If Linha > 0 Then

                'CalcularAreaTerreno

                AreaAux = AreaAux + (((SglE - lon11) * (SglN + lat11)) / 2)

                Distancia = Math.Round(Math.Sqrt(((Xo(1) - LonDec1) ^ 2) + ((Yo(1) - LatDec1) ^ 2) + ((Zo(1) - AltDec1) ^ 2) - ((AltDec - DistZ1) ^ 2)), 2)
                XCellsI20(Linha - 1) = Distancia

                'PERIMETRO ACUMULADO
                DistanciaAcumuladaPerimetro = DistanciaAcumuladaPerimetro + Distancia

                'AZIMUTE
                'Azimute Horizontal

                AngG = AZIMUTEDEC(Val(lon11), Val(lat11), SglE, SglN)
                AngA = GGMMSS(AngG)


                XCellsI19(Linha - 1) = AngA

            Else
                AreaAux = 0

                lon22 = SglE
                lat22 = SglN
                SglU0 = SglU
                DistZ2 = AltDec
                LonDec2 = Xo(1)
                LatDec2 = Yo(1)
                AltDec2 = Zo(1)

            End If


            lon11 = SglE
            lat11 = SglN
            DistZ1 = AltDec
            LatDec = Lat0
            LonDec = Lon0
            LonDec1 = Xo(1)
            LatDec1 = Yo(1)
            AltDec1 = Zo(1)

        Next

        'VALOR AREA PARA FECHAMENTO

        'AZIMUTE
        'Azimute Horizontal

        AngG = AZIMUTEDEC(Val(lon11), Val(lat11), Val(lon22), Val(lat22))
        AngA = GGMMSS(AngG)
        ' Here too Linha - 1 is the last vertex, which takes the closing side.
        XCellsI19(Linha - 1) = AngA


        Distancia = Math.Sqrt(((LonDec2 - LonDec1) ^ 2) + ((LatDec2 - LatDec1) ^ 2) + ((AltDec2 - AltDec1) ^ 2) - ((DistZ2 - DistZ1) ^ 2))
        XCellsI20(Linha - 1) = Distancia
        AreaAux = AreaAux + (((lon22 - lon11) * (lat22 + lat11)) / 2)
        DistanciaAcumuladaPerimetro = DistanciaAcumuladaPerimetro + Distancia
        XCells19 = Math.Abs(AreaAux) / 10000
        XCells191 = Math.Abs(AreaAux)
        XCells111 = DistanciaAcumuladaPerimetro

        ed.WriteMessage(vbCrLf & "----------------------------------------")
        ed.WriteMessage(vbCrLf & "AREA=" & XCells19 & "ha * PERIMETRO=" & XCells111.ToString("F5") & "m")
        ed.WriteMessage(vbCrLf & "----------------------------------------")

    End Sub


    Public Function ConsertaCoo(Coo As String) As String

        Dim I As Short

        For I = 1 To Len(Coo)
            If Mid(Coo, I, 1) = "," Then
                Coo = Left(Coo, I - 1) & "." & Right(Coo, Len(Coo) - I)
            End If
        Next

        Return ""

    End Function

    ''' <summary>
    ''' Sets the ellipsoid constants for Sist 1 to 4, and the projection series derived from them.
    ''' Any other value keeps the constants from the previous call.
    ''' </summary>
    Public Function ArmazenaConstantesDosDati(Sist As Byte) As Object

        '------------------------------------------------------------------------
        '******************************************************************************************************************
        'ESSAS CONSTANTES DEPENDEM DO ELIPSOIDE.
        '******************************************************************************************************************

        If Sist = 1 Then 'Córrego Alegre
            XnomeSistema = "Corrego Alegre "
            Xa = 6378388 'Semi-eixo maior (Equatorial)
            Xb = 6356911.946 'Semi-eixo menor (Polar)
            Xf = 0.00336700336700336700336723 'Achatamento, fator de deformação
        End If

        If Sist = 2 Then 'SAD 69
            XnomeSistema = "SAD 69         "
            Xa = 6378160 'Semi-eixo maior (Equatorial)
            Xb = 6356774.719 'Semi-eixo menor (Polar)
            Xf = 0.00335289186923721741700462 'Achatamento, fator de deformação
        End If

        If Sist = 3 Then 'WGS 84
            XnomeSistema = "WGS 84         "
            Xa = 6378137 'Semi-eixo maior (Equatorial)
            Xb = 6356752.314 'Semi-eixo menor (Polar)
            Xf = 0.00335281066433155135116707 'Achatamento, fator de deformação
        End If

        If Sist = 4 Then 'SIRGAS
            XnomeSistema = "SIRGAS         "
            Xa = 6378137 'Semi-eixo maior (Equatorial)
            Xb = 6356752.314 'Semi-eixo menor (Polar)
            Xf = 0.00335281068119356062422186 'Achatamento, fator de deformação
        End If

        ' Eccentricity squared from flattening: f = 1/298.257 gives e² ≈ 0.0066944.
        Xe2 = Xf * (2 - Xf)
        Xe = Math.Sqrt(Xe2)

        '******************************************************************************************************************

        '******************************************************************************************************************
        'ESSAS CONSTANTES DEPENDEM DO FUSO.
        '******************************************************************************************************************

        'Fatores da Projecao

        Xn = Xf / (2 - Xf)
        ' n = f/(2 - f) is about 0.0016792 for these ellipsoids. YB is the rectifying radius,
        ' about 6367449 m for a = 6378137.
        YB = (Xa / (1 + Xn)) * (1 + ((Xn ^ 2) / 4) + ((Xn ^ 4) / 64))  'Coeficiente de Reducao

        ' Forward Krüger transverse Mercator coefficients, used by ConvertLatLonToUtm.
        Xh1 = (Xn / 2) - (2 / 3) * (Xn ^ 2) + (5 / 16) * (Xn ^ 3) + (41 / 180) * (Xn ^ 4)
        Xh2 = (13 / 48) * (Xn ^ 2) - (3 / 5) * (Xn ^ 3) + (557 / 1440) * (Xn ^ 4)
        Xh3 = (61 / 240) * (Xn ^ 3) - (103 / 140) * (Xn ^ 4)
        Xh4 = (49561 / 161280) * (Xn ^ 4)

        ' Inverse coefficients, used by ConvertUtmToLatLon.
        Xh1_i = (Xn / 2) - (2 / 3) * (Xn ^ 2) + (37 / 96) * (Xn ^ 3) - (1 / 360) * (Xn ^ 4)
        Xh2_i = (1 / 48) * (Xn ^ 2) + (1 / 15) * (Xn ^ 3) - (437 / 1440) * (Xn ^ 4)
        Xh3_i = (17 / 480) * (Xn ^ 3) - (37 / 840) * (Xn ^ 4)
        Xh4_i = (4397 / 161280) * (Xn ^ 4)


        Return ""

    End Function

    ''' <summary>
    ''' Same computation as ConvertUtmToLatLon.
    ''' </summary>
    Public Function ConvertUtmToLatLonX(UtmE0 As Double, UtmN0 As Double, ByRef Sistema As Byte) As Object

        'Cálculo para conversão de Sistema de Coordenada Plana (Transversa de Mercator)
        ' para Sistema de Coordenada Geodésica.

        '- Xa e Xb são respectivamente os semi-eixos equatorial e polar do elipsóide.
        '- Xe e Xe2 são respectivamente a excentricidade e o quadrado da excentricidade.

        Call ArmazenaConstantesDosDati(Sistema)
        '------------------------------------------------------------------------

        '****************************************************************************************

        nn_i = (UtmE0 - 500000) / (YB * Kº)
        SS_i = ((UtmN0 - FN) + (Kº * So)) / (YB * Kº)

        SS1_i = Xh1_i * Math.Sin(2 * SS_i) * Cosh(2 * nn_i)
        SS2_i = Xh2_i * Math.Sin(4 * SS_i) * Cosh(4 * nn_i)
        SS3_i = Xh3_i * Math.Sin(6 * SS_i) * Cosh(6 * nn_i)
        SS4_i = Xh4_i * Math.Sin(8 * SS_i) * Cosh(8 * nn_i)

        SS0_i = SS_i - (SS1_i + SS2_i + SS3_i + SS4_i)

        nn1_i = Xh1_i * Math.Cos(2 * SS_i) * Sinh(2 * nn_i)
        nn2_i = Xh2_i * Math.Cos(4 * SS_i) * Sinh(4 * nn_i)
        nn3_i = Xh3_i * Math.Cos(6 * SS_i) * Sinh(6 * nn_i)
        nn4_i = Xh4_i * Math.Cos(8 * SS_i) * Sinh(8 * nn_i)

        nn0_i = nn_i - (nn1_i + nn2_i + nn3_i + nn4_i)

        YBi_i = Asin(Math.Sin(SS0_i) / Cosh(nn0_i))

        XQ_i = Asinh(Math.Tan(YBi_i))
        XQ_ii = XQ_i + (Xe * Atanh(Xe * Tanh(XQ_i)))
        While (Math.Abs(XQ_ii - XQ_iiant) > 0.000000000001)
            XQ_iiant = XQ_ii
            XQ_ii = XQ_i + (Xe * Atanh(Xe * Tanh(XQ_iiant)))
        End While

        Lon0 = Lonº + Asin(Tanh(nn0_i) / (Math.Cos(YBi_i)))
        Lon0 = Lon0 * pº

        Lat0 = (Math.Atan(Sinh(XQ_ii)))
        Lat0 = Lat0 * pº

        '****************************************************************************************

        Return ""

    End Function

    ''' <summary>
    ''' Grid to geodetic using the inverse series. The result goes to the module fields Lon0 and
    ''' Lat0 in degrees, not to the return value. The caller must set Lonº (radians) and FN first;
    ''' the false easting of 500000 and the scale Kº are fixed.
    ''' </summary>
    Public Function ConvertUtmToLatLon(UtmE0 As Double, UtmN0 As Double, ByRef Sistema As Byte) As Object

        'Cálculo para conversão de Sistema de Coordenada Plana (Transversa de Mercator)
        ' para Sistema de Coordenada Geodésica.

        '- Xa e Xb são respectivamente os semi-eixos equatorial e polar do elipsóide.
        '- Xe e Xe2 são respectivamente a excentricidade e o quadrado da excentricidade.

        Call ArmazenaConstantesDosDati(Sistema)
        '------------------------------------------------------------------------

        '-----------------------------------------------------------------------------------------
        'OBTENCAO DAS COORDENADAS GEODESICAS

        '****************************************************************************************

        nn_i = (UtmE0 - 500000) / (YB * Kº)
        ' So is only ever assigned 0 in this module, because ConvertLatLonToUtm fixes Latº at 0.
        ' Northing is therefore counted from the equator.
        SS_i = ((UtmN0 - FN) + (Kº * So)) / (YB * Kº)

        SS1_i = Xh1_i * Math.Sin(2 * SS_i) * Cosh(2 * nn_i)
        SS2_i = Xh2_i * Math.Sin(4 * SS_i) * Cosh(4 * nn_i)
        SS3_i = Xh3_i * Math.Sin(6 * SS_i) * Cosh(6 * nn_i)
        SS4_i = Xh4_i * Math.Sin(8 * SS_i) * Cosh(8 * nn_i)

        SS0_i = SS_i - (SS1_i + SS2_i + SS3_i + SS4_i)

        nn1_i = Xh1_i * Math.Cos(2 * SS_i) * Sinh(2 * nn_i)
        nn2_i = Xh2_i * Math.Cos(4 * SS_i) * Sinh(4 * nn_i)
        nn3_i = Xh3_i * Math.Cos(6 * SS_i) * Sinh(6 * nn_i)
        nn4_i = Xh4_i * Math.Cos(8 * SS_i) * Sinh(8 * nn_i)

        nn0_i = nn_i - (nn1_i + nn2_i + nn3_i + nn4_i)

        YBi_i = Asin(Math.Sin(SS0_i) / Cosh(nn0_i))

        XQ_i = Asinh(Math.Tan(YBi_i))
        XQ_ii = XQ_i + (Xe * Atanh(Xe * Tanh(XQ_i)))
        ' Fixed-point iteration to a tolerance of 1e-12. XQ_iiant is a module field, so each call
        ' starts from the previous call's value.
        While (Math.Abs(XQ_ii - XQ_iiant) > 0.000000000001)
            XQ_iiant = XQ_ii
            XQ_ii = XQ_i + (Xe * Atanh(Xe * Tanh(XQ_iiant)))
        End While

        Lon0 = Lonº + Asin(Tanh(nn0_i) / (Math.Cos(YBi_i)))
        Lon0 = Lon0 * pº

        Lat0 = (Math.Atan(Sinh(XQ_ii)))
        Lat0 = Lat0 * pº

        '****************************************************************************************

        Return ""

    End Function

    ''' <summary>
    ''' Geodetic degrees to grid. The results go to the module fields UtmN0 and UtmE0, and Lonº and
    ''' FN come from the caller.
    ''' </summary>
    Public Function ConvertLatLonToUtm(LatG As Double, LongG As Double, Sistema As Byte) As Object

        Call ArmazenaConstantesDosDati(Sistema)

        '******************************************************************************************************************
        'ESSAS CONSTANTES DEPENDEM DO GRAU E.
        'OBS: Se duas coordenadas caindo em duas zonas vizinhas que não se cruzam (As zonas são definidas pelo meridiano),
        'as duas coordenadas UTM no mapa terão dois valores N e E, com os respectivos graus E diferentes.
        '******************************************************************************************************************

        'Conversão do dado de entrada em graus para radianos

        LatG = LatG / pº
        Latº = 0

        LongG = LongG / pº
        If (Latº = 0) Then
            So = 0
        Else
            XQo = (Asinh(Math.Tan(Latº)) - Xe * Atanh(Xe * Math.Sin(Latº)))
            YBo = (Math.Atan(Sinh(XQo)))

            SSo0 = Asin(Math.Sin(YBo))
            SSo1 = Xh1 * Math.Sin(2 * SSo0)
            SSo2 = Xh2 * Math.Sin(4 * SSo0)
            SSo3 = Xh3 * Math.Sin(6 * SSo0)
            SSo4 = Xh4 * Math.Sin(8 * SSo0)

            SSo = SSo1 + SSo2 + SSo3 + SSo4

            So = YB * SSo
        End If

        'Cálculo para conversão de Sistema de Coordenada Geodésica para Sistema de Coordenada Plana (Transversa de Mercator).

        'CalculoPara_FatoresDeProjecao

        XQ = (Asinh(Math.Tan(LatG)) - Xe * Atanh(Xe * Math.Sin(LatG)))
        YBi = Math.Atan(Sinh(XQ))

        nn0 = (Atanh(Math.Cos(YBi) * Math.Sin(LongG - Lonº)))

        '------------------------------------------------------------------------
        'OBTENCAO DAS COORDENADAS PLANAS

        SS0 = Asin(Math.Sin(YBi) * Cosh(nn0))

        SS1 = Xh1 * Math.Sin(2 * SS0) * Cosh(2 * nn0)
        SS2 = Xh2 * Math.Sin(4 * SS0) * Cosh(4 * nn0)
        SS3 = Xh3 * Math.Sin(6 * SS0) * Cosh(6 * nn0)
        SS4 = Xh4 * Math.Sin(8 * SS0) * Cosh(8 * nn0)

        SS = SS0 + SS1 + SS2 + SS3 + SS4

        UtmN0 = (Kº * (YB * SS - So)) + FN

        nn1 = Xh1 * Math.Cos(2 * SS0) * Sinh(2 * nn0)
        nn2 = Xh2 * Math.Cos(4 * SS0) * Sinh(4 * nn0)
        nn3 = Xh3 * Math.Cos(6 * SS0) * Sinh(6 * nn0)
        nn4 = Xh4 * Math.Cos(8 * SS0) * Sinh(8 * nn0)

        nn = nn0 + nn1 + nn2 + nn3 + nn4

        UtmE0 = 500000 + (Kº * YB * nn)

        Return ""

    End Function

    ''' <summary>
    ''' Geodetic to geocentric XYZ; the output always goes to index 1 of Xo, Yo and Zo. Latitude 0,
    ''' longitude 0, height 0 give (6378137, 0, 0) on SIRGAS.
    ''' </summary>
    Public Function ConvertLatLonAltToXYZ(LatG As Double, LongG As Double, Altit As Double, Sistema As Byte) As Object
        'CONVERTE DE COORDENADAS GEOGRAFICAS TRIDIMENCIONAIS PARA COORDENADAS CARTESIANAS TRIDIMENCIONAIS

        ArmazenaConstantesDosDati(Sistema)
        '******************************************************************************************************************

        'Conversão do dado de entrada em graus para radianos

        LatG = LatG / pº
        LongG = LongG / pº

        'Cálculo para conversão de Sistema de Coordenada Geodésica para Sistema de Coordenada CARTESIANO TRIDIMENCIONAL GEOCENTRICO.

        Dim Nu As Double
        Nu = Xa / Math.Sqrt(1 - (Xe2 * (Math.Sin(LatG) ^ 2)))
        Xo(1) = (Nu + Altit) * Math.Cos(LatG) * Math.Cos(LongG)
        Yo(1) = (Nu + Altit) * Math.Cos(LatG) * Math.Sin(LongG)
        Zo(1) = (Nu * (1 - Xe2) + Altit) * Math.Sin(LatG)

        Return ""
    End Function

    ''' <summary>
    ''' Rotates the XYZ offset from the origin at index 0 into east, north and up, using the sines
    ''' and cosines of the origin. The origin itself maps to (150000, 250000, AltitudeMedia).
    ''' </summary>
    Public Function CalculaCoordenadasLocaisSGL() As Object

        Dim DeltaXSGL As Double, DeltaYSGL As Double, DeltaZSGL As Double

        'CALCULA OS DELTAS XYZ ( COMPONENTES E,N,U) ENTRE O PONTO ORIGEM PQ0 E O PONTO TRABALHADO PQ1

        DeltaXSGL = Xo(1) - Xo(0)
        DeltaYSGL = Yo(1) - Yo(0)
        DeltaZSGL = Zo(1) - Zo(0)

        SglE = (-DeltaXSGL * SenLon) + (DeltaYSGL * CosLon)
        ' With these offsets, points up to 150 km west and 250 km south of the origin keep
        ' positive coordinates.
        SglE += 150000 ' FALSO EIXO LESTE

        SglN = (-DeltaXSGL * SenLat * CosLon) - (DeltaYSGL * SenLat * SenLon) + (DeltaZSGL * CosLat)
        SglN += 250000 ' FALSO EIXO NORTE

        SglU = (DeltaXSGL * CosLat * CosLon) + (DeltaYSGL * CosLat * SenLon) + (DeltaZSGL * SenLat) + AltitudeMedia

        Return ""

    End Function

    ''' <summary>
    ''' Returns radians in [0, 2π), clockwise from north. From (0,0) to (0,10) gives 0, and to
    ''' (10,0) gives π/2; coincident points give π/2.
    ''' </summary>
    Public Function AZIMUTEDEC(X0 As Double, Y0 As Double, X1 As Double, Y1 As Double) As Double

        AZIMUTEDEC = (XPi / 2) - ArcoTangente(X0, Y0, X1, Y1)

        Do While AZIMUTEDEC < 0 Or AZIMUTEDEC >= 2 * XPi

            If AZIMUTEDEC < 0 Then
                AZIMUTEDEC += 2 * XPi

            ElseIf AZIMUTEDEC >= 2 * XPi Then
                AZIMUTEDEC -= 2 * XPi

            End If

        Loop

    End Function

    ''' <summary>
    ''' Takes radians and formats degrees, minutes and seconds. XNCDA sets the decimals of the
    ''' seconds, 0 to 4, and -1 drops the seconds. Decimal points become commas.
    ''' </summary>
    Public Function GGMMSS(Ang As Double) As String

        Dim Hem As String
        Dim gr As String, mn As String, scd As String

        Dim AuxGr As Double, AuxMn As Double, AuxSg As Double

        If Ang < 0 Then
            Hem = "-"
            Ang = -Ang
        Else
            Hem = ""
        End If

        AuxGr = (Math.Abs(Ang) * pº)
        gr = Int(AuxGr)

        AuxMn = (AuxGr - Int(AuxGr)) * 60
        mn = Format(Int(AuxMn), "00")

        AuxSg = (AuxMn - Int(AuxMn)) * 60
        scd = ""

        If XNCDA = -1 Then
            scd = ""
        End If

        If XNCDA = 0 Then
            scd = Format(Math.Abs(AuxSg), "00")
        End If

        If XNCDA = 1 Then
            scd = Format(Math.Abs(AuxSg), "00.0")
        End If

        If XNCDA = 2 Then
            scd = Format(Math.Abs(AuxSg), "00.00")
        End If

        If XNCDA = 3 Then
            scd = Format(Math.Abs(AuxSg), "00.000")
        End If

        If XNCDA = 4 Then
            scd = Format(Math.Abs(AuxSg), "00.0000")
        End If

        ' Format rounds, so 59.996 s with two decimals prints 60.00. The 60 is carried into the
        ' minutes and, at 60 minutes, into the degrees.
        If Val(scd) = 60 Then
            scd = Replace(scd, "60", "00", 1, 1)

            mn = Format(Int(AuxMn + 1), "00")


            If mn = "60" Then
                mn = "00"
                gr = Int(AuxGr + 1)

            End If
        End If


        If XNCDA > -1 Then
            scd = scd & Chr(34)

        End If

        GGMMSS = Hem & gr & Chr(176) & mn & "'" & scd

        GGMMSS = Replace(GGMMSS, ".", ",")

    End Function


    ''' <summary>
    ''' Takes decimal degrees, not radians, and always prints three decimals of seconds.
    ''' </summary>
    Public Function GGMMSS2(Ang As Double) As String

        GGMMSS2 = ""

        If Ang < 0 Then
            GGMMSS2 = "-"
            Ang = -Ang
        End If

        Ang = Math.Abs(Ang)

        GGMMSS2 = GGMMSS2 & Int(Ang) & Chr(176)
        Ang = (Ang - Int(Ang)) * 60

        GGMMSS2 = GGMMSS2 & Format(Int(Ang), "00") & "'"
        Ang = (Ang - Int(Ang)) * 60

        GGMMSS2 = GGMMSS2 & Format(Math.Round(Ang, 3), "00.000") & Chr(34)
    End Function

    Public Function Sinh(X As Double) As Double
        Sinh = (Math.Exp(X) - Math.Exp(-(X))) / 2
    End Function

    ''' <summary>
    ''' At |X| = 1 the division gives ±Infinity, and Math.Atan returns ±π/2.
    ''' </summary>
    Public Function Asin(X As Double) As Double
        Asin = Math.Atan(X / (Math.Sqrt(-(X * X) + 1)))
    End Function

    Public Function Cosh(X As Double) As Double
        Cosh = (Math.Exp(X) + Math.Exp(-(X))) / 2
    End Function


    Public Function Asinh(X As Double) As Double
        Asinh = Math.Log(X + Math.Sqrt(X * X + 1))
    End Function

    ''' <summary>
    ''' Outside -1 &lt; X &lt; 1 the result is NaN or infinite.
    ''' </summary>
    Public Function Atanh(X As Double) As Double
        Atanh = Math.Log((1 + X) / (1 - X)) / 2
    End Function

    Public Function Tanh(X As Double) As Double
        Tanh = (Math.Exp(X) - Math.Exp(-X)) / (Math.Exp(X) + Math.Exp(-X))
    End Function

    ''' <summary>
    ''' Direction of the vector counter-clockwise from the +X axis, in [0, 2π). A vertical vector
    ''' gets ±π/2 and a zero vector gets 0.
    ''' </summary>
    Public Function ArcoTangente(X0 As Double, Y0 As Double, X1 As Double, Y1 As Double) As Double

        If Math.Abs(X1 - X0) = 0 Then
            ArcoTangente = Math.Sign((Y1 - Y0)) * (XPi / 2)

        Else
            ArcoTangente = Math.Atan((Y1 - Y0) / (X1 - X0))

        End If

        ' Math.Atan only covers -π/2 to π/2, so adding π puts vectors that point towards -X in the
        ' left half-plane.
        If X1 < X0 Then
            ArcoTangente = ArcoTangente + XPi

        End If


        Do While ArcoTangente < 0 Or ArcoTangente >= 2 * XPi

            If ArcoTangente < 0 Then
                ArcoTangente = ArcoTangente + 2 * XPi

            ElseIf ArcoTangente >= 2 * XPi Then
                ArcoTangente = ArcoTangente - 2 * XPi

            End If

        Loop

    End Function

    ''' <summary>
    ''' Parses text such as 45°30'36" into decimal degrees: 45 + 30/60 + 36/3600 = 45.51. The sign
    ''' is taken only from the degree field, and text missing a mark gives 0.
    ''' </summary>
    Public Function FANGDEC(ANG As String) As Double

        Dim Aux As Double
        Dim Aux1 As String, Aux2 As String, Aux3 As String
        Dim I1 As Integer, I2 As Integer, I3 As Integer

        Try

            I1 = ANG.IndexOf("°")
            I2 = ANG.IndexOf("'")
            I3 = ANG.IndexOf(Chr(34))

            Aux1 = Mid(ANG, 1, (I1 - 0))
            ' IndexOf is zero-based and Mid one-based, so I1 + 2 is the first character after the
            ' degree sign.
            Aux2 = Mid(ANG, I1 + 2, I2 - I1 - 1)
            Aux3 = Mid(ANG, I2 + 2, I3 - I2 - 1)
            ' Val only reads a dot as the decimal separator, so a comma in the seconds is turned
            ' into one.
            Aux3 = Aux3.Replace(",", ".")

            Aux = Math.Abs(Val(Aux1)) + (Val(Aux2) / 60) + (Val(Aux3) / 3600)

            ' The sign is read from the text, as Val("-0") is 0.
            If InStr(Aux1, "-") > 0 Then
                Aux *= -1
            End If

        Catch
            Aux = 0
        End Try

        Return Aux

    End Function

#Region "tipos definidos"

    Public Structure LatLon
        Public Lat As Double  'Latitude em radianos
        Public Lon As Double  'Longitude em radianos
    End Structure

    Public Structure Registro
        Public Dist As Integer
        Public LonMed As Double
        Public LatMed As Double
    End Structure

    Public Structure Indice
        Public VerticeInicio As Integer
        Public NumVertices As Integer
    End Structure


    Public Structure Extremos
        Public LonMin As Double
        Public LatMin As Double
        Public LonMax As Double
        Public LatMax As Double

    End Structure

#End Region

End Module
